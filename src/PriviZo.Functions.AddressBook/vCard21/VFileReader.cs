/*
 * A class with no fields; its only member is an empty constructor.
 */
using PriviZo.Functions.AddressBook.vCard21;



namespace PriviZo.Functions.AddressBook.vCard21
{
    /// <summary>
    /// VFileReader 的摘要说明。
    /// </summary>
    public class VFileReader
    {
        public VFileReader()
        {
        }
    }
}
