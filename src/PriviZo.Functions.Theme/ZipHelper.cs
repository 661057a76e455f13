/*
 * Declares an internal helper class that has no members.
 */
namespace PriviZo.Functions.Theme
{
    internal class ZipHelper
    {
    }
}
