// Stands in for the .NET Remoting types shared between the kiosk and the punch software (Remote):
// the kiosk publishes a cTransfer on a TCP channel; the punch software calls CallSlave on it with
// a kAction, which is handed to the kiosk's ev_SlaveCall handler, whose kResponse goes back.
using System;

namespace Remote
{
    [Serializable]
    public class kAction
    {
        public string s_Command;
    }

    [Serializable]
    public class kResponse
    {
        public string s_Result;
    }

    public class cTransfer : MarshalByRefObject
    {
        public delegate kResponse del_SlaveCall(kAction k_Action);

        public event del_SlaveCall ev_SlaveCall;

        /// <summary>Called by the other side: hands the action to the handler and returns its answer.</summary>
        public kResponse CallSlave(kAction k_Action)
        {
            del_SlaveCall handler = ev_SlaveCall;
            return handler == null ? null : handler(k_Action);
        }

        /// <summary>The published object lives as long as the channel, not for the default lease.</summary>
        public override object InitializeLifetimeService()
        {
            return null;
        }
    }
}
