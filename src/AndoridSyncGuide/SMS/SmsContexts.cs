/*
 * A list of SmsContext objects, with a private int-keyed dictionary that starts empty.
 */
using System.Collections.Generic;

namespace AndoridSyncGuide.SMS
{
    public class SmsContexts : List<SmsContext>
    {
        private Dictionary<int, SmsContext> dic = null;
        public SmsContexts()
        {
            dic = new Dictionary<int,SmsContext>();
        }

    }
}
