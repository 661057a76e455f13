/*
 * Option codes for a native call; one member, value 0x1.
 */
namespace SymbianDevice
{
  enum Option_types : uint
  {
   DMAPI_OPTION_SET_MANUFACTURER = 0x00000001
  }
}
