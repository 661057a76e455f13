/*
 * Declares the CoreFoundation.dll entry points used to build and read property lists, data blobs,
 * URLs and strings, all with the C calling convention. Objects returned by the Create functions
 * are owned by the caller and are released with CFRelease.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace PriviZo.Mobile.iPhone.USB
{
	class CoreFoundation
	{
        /// <summary>
        /// CoreFoundation treats a null allocator as its default allocator.
        /// </summary>
        internal static IntPtr kCFAllocatorDefault = IntPtr.Zero;

		//CF Property List

		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		[return: MarshalAs (UnmanagedType.I1)]
		internal static extern bool CFPropertyListIsValid (IntPtr theData, CFPropertyListFormat format);

		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		[Obsolete ("This function is obsolete and will be deprecated soon. Use CFPropertyListCreateWithData instead.")]
		internal static extern IntPtr CFPropertyListCreateFromXMLData (IntPtr allocator, IntPtr xmlData, CFPropertyListMutabilityOptions mutabilityOption, ref IntPtr errorString);

		/// <summary>
		/// format receives the detected property list format, and errorString receives an error
		/// object on failure.
		/// </summary>
		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern IntPtr CFPropertyListCreateWithData (IntPtr allocator, IntPtr data, CFPropertyListMutabilityOptions options, ref CFPropertyListFormat format, ref IntPtr errorString);

		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		[Obsolete ("This function is obsolete and will be deprecated soon. Use CFPropertyListCreateData instead.")]
		internal static extern IntPtr CFPropertyListCreateXMLData (IntPtr allocator, IntPtr theData);

		/// <summary>
		/// Passing IntPtr.Zero for errorPtr discards the error details.
		/// </summary>
		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern IntPtr CFPropertyListCreateData (IntPtr allocator, IntPtr propertyList, CFPropertyListFormat format, UInt32 options, IntPtr errorPtr);

		//CF Data

		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern IntPtr CFDataGetBytePtr (IntPtr theData);

		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern int CFDataGetLength (IntPtr theData);

		/// <summary>
		/// Copies range.length bytes starting at range.location into buffer, which must already be
		/// at least that long; for example, location 0 with length 16 needs a 16-byte buffer.
		/// </summary>
		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern void CFDataGetBytes (IntPtr theData, CFRange range, Byte[] buffer);

		/// <summary>
		/// The data object refers to the given bytes without copying them, so they must stay in
		/// place for as long as the object is used.
		/// </summary>
		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern IntPtr CFDataCreateWithBytesNoCopy (IntPtr allocator, Byte[] bytes, int length, IntPtr bytesDeallocator);


        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern bool CFURLCreateDataAndPropertiesFromResource(IntPtr allocator, IntPtr urlRef, ref IntPtr resourceData, ref IntPtr properties, IntPtr desiredProperties, ref int errorCode);

        /// <summary>
        /// stringRef is a CFString path, and pathStyle says which separator convention that path
        /// uses.
        /// </summary>
        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern IntPtr CFURLCreateWithFileSystemPath(IntPtr allocator, IntPtr stringRef, CFURLPathStyle pathStyle, bool isDirectory);

        //CF String

        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern void CFRelease(IntPtr cf); 

        /// <summary>
        /// The managed string is marshaled as an ANSI C string, which is the default CharSet here,
        /// so encoding should describe that byte form.
        /// </summary>
        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern IntPtr CFStringCreateWithCString(IntPtr allocator, string data, CFStringEncoding encoding);

        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern IntPtr CFStringCreateWithBytes(IntPtr allocator, byte[] data, ulong numBytes, CFStringEncoding encoding, bool isExternalRepresentation);

        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern IntPtr CFStringCreateWithBytesNoCopy(IntPtr allocator, byte[] data, ulong numBytes, CFStringEncoding encoding, bool isExternalRepresentation, IntPtr contentsDeallocator);

        /// <summary>
        /// When the substring is absent, the returned range has location kCFNotFound and length 0.
        /// </summary>
        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern CFRange CFStringFind(IntPtr theString, IntPtr stringToFind, ushort compareOptions);

        /// <summary>
        /// Returns a constant string, which the caller never releases.
        /// </summary>
        [DllImport("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern IntPtr __CFStringMakeConstantString (byte[] s);

		/// <summary>
		/// numChars counts UTF-16 code units, not bytes: "AB" takes a 4-byte array with numChars 2.
		/// </summary>
		[DllImport ("CoreFoundation.dll", CallingConvention = CallingConvention.Cdecl)]
		internal static extern IntPtr CFStringCreateWithCharacters (IntPtr alloc, byte[] chars, int numChars);



	}
}
