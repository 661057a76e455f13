/*
 * Sends a signed count of +1 or -1 to the device's ScreenNotify command. Notify ignores the reply
 * and returns true whenever the call does not throw.
 */
using System;

namespace WindowsMobile
{

    public class ScreenNotify
    {

        public static bool AddNotify()
        {
            return Notify(1);
        }

        public static bool ReduceNotify()
        {
            return Notify(-1);
        }

        private static bool Notify(int addNumber)
        {
        
            ByteWriter writer = new ByteWriter();
            writer.Write(addNumber);

            Device.Instance.Command.Invoke(Function.ScreenNotify,
                writer.Buffer);

            return true;
        }
    }
}
