/*
 * Exception for a socket that could not be created; it carries a fixed message and keeps the
 * original error as InnerException.
 */
using System;

// basic file operations


using System.Net.Sockets;



namespace AndoridSyncGuide
{
    public class CreateSocketException : Exception
    {
        public CreateSocketException(Exception inner)
            : base("Create socket faild.", inner)
        { }

    }
}
