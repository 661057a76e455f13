/*
 * Mirrors Core Foundation types as .NET enums and structs for native interop, so their numeric
 * values and field layouts must match the native definitions they are passed to.
 */
using System.Runtime.InteropServices;

namespace PriviZo.Mobile.iPhone.USB
{
	internal enum CFURLPathStyle
	{
		kCFURLPOSIXPathStyle = 0,
		kCFURLHFSPathStyle = 1,
		kCFURLWindowsPathStyle = 2
	}

	internal enum CFPropertyListMutabilityOptions
	{
		kCFPropertyListImmutable = 0,
		kCFPropertyListMutableContainers = 1,
		kCFPropertyListMutableContainersAndLeaves = 2
	}

	/// <summary>
	/// Size = 16 fixes the struct at 16 bytes: the int at offset 0, the four bytes at offsets 4 to
	/// 7, and the double at offset 8.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 16)]
	internal struct CFGregorianDate
	{
		public int year;        /* Absolute year, i.e. 1995, 2001, etc. */
		public byte month;    /* 1 - 12 */
		public byte day;      /* 1 - 31 */
		public byte hour;     /* 0 - 23 */
		public byte minute;   /* 0 - 59 */
		public double second;   /* 0 - 59.999... */
	};

	/// <summary>
	/// Specify how a property list should be formatted when converted into XML or other types of data. 
	/// </summary>
	public enum CFPropertyListFormat
	{
		kCFPropertyListOpenStepFormat = 1,
		kCFPropertyListXMLFormat_v1_0 = 100,
		kCFPropertyListBinaryFormat_v1_0 = 200
	}

	/// <summary>
	/// Holds two 32-bit ints, location then length, and changing a field's type or order changes
	/// what native code reads.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	internal struct CFRange
	{
		public int location;
		public int length;
	}

	/// <summary>
	/// Declared with a uint base type, so these values pass as unsigned 32-bit numbers.
	/// </summary>
	internal enum CFStringEncoding : uint
	{
		kCFStringEncodingASCII = 0x0600,
		kCFStringEncodingUnicode = 0x0100,
		kCFStringEncodingUTF8 = 0x08000100
	}
}
