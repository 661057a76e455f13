/*
 * Declares a public class with no members, so it holds no state and no behavior.
 */
using System.Net.Sockets;
using PriviZo.Mobile.iPhone.USB;

namespace PriviZo.Mobile.iPhone
{
    public class PublicModule
    {

    }
}
