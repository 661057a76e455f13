/*
 * A class with no state and only an empty public constructor.
 */
namespace PriviZo.Functions.AddressBook.vCard21
{
	/// <summary>
	/// 解析文件的工具
	/// </summary>
    public class vCard21Tool
    {
        public vCard21Tool()
        { }

    }
}
