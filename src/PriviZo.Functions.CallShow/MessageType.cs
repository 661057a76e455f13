/*
 * Lists message type codes 1 to 4, 10 to 13 and 100, with -1 marking an unrecognised type.
 */
namespace PriviZo.Functions.CallShow

{
    public enum MessageType
    {
        TypeValue_001 = 1,
        TypeValue_002 = 2,
        TypeValue_003 = 3,
        TypeValue_004 = 4,
        TypeValue_010 = 10,
        TypeValue_011 = 11,
        TypeValue_012 = 12,
        TypeValue_013 = 13,
        TypeValue_100 = 100,
        TypeValue_UnKnow = -1
    }
}
