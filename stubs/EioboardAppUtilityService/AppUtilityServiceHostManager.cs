// Stands in for the host side of the link between the kiosk and its companion apps
// (EioboardAppUtilityService). A host opens under its name; a client of that name (from
// EioboardAppUtilityClientService) that asks it to activate an app or sends it data reaches it,
// and it hands what it gets to its handlers (through the synchronization context that was current
// when it opened, where there was one, as WCF's host does) and to the clients subscribed to it.
// The link reaches hosts opened in this process; a name with no open host is not found, as when
// the companion app is not running.
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Threading;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("EioboardAppUtilityClientService")]

namespace EioboardAppUtilityService
{
    public class ActivateAppEventArgs : EventArgs
    {
        public ActivateAppEventArgs(string appId)
        {
            AppId = appId;
        }

        public string AppId { get; private set; }
    }

    public class DataReceivedEventArgs : EventArgs
    {
        public DataReceivedEventArgs(string data)
        {
            Data = data;
        }

        public string Data { get; private set; }
    }

    public class AppUtilityServiceHostManager
    {
        private static readonly Dictionary<string, AppUtilityServiceHostManager> openHosts =
            new Dictionary<string, AppUtilityServiceHostManager>(StringComparer.OrdinalIgnoreCase);

        private readonly List<Action<ActivateAppEventArgs>> subscribers = new List<Action<ActivateAppEventArgs>>();
        private SynchronizationContext context;

        public string HostName { get; set; }

        public event EventHandler<ActivateAppEventArgs> ActivateAppReceived;
        public event EventHandler<DataReceivedEventArgs> DataReceived;

        public void Open()
        {
            lock (openHosts)
            {
                if (openHosts.ContainsKey(HostName))
                    throw new AddressAlreadyInUseException(string.Format("A host named {0} is already open.", HostName));
                context = SynchronizationContext.Current;
                openHosts.Add(HostName, this);
            }
        }

        public void Close()
        {
            lock (openHosts)
            {
                AppUtilityServiceHostManager open;
                if (openHosts.TryGetValue(HostName, out open) && open == this)
                    openHosts.Remove(HostName);
            }
        }

        internal static AppUtilityServiceHostManager Find(string hostName)
        {
            lock (openHosts)
            {
                AppUtilityServiceHostManager host;
                if (hostName == null || !openHosts.TryGetValue(hostName, out host))
                    throw new EndpointNotFoundException(string.Format("No host named {0} is open.", hostName));
                return host;
            }
        }

        internal void Subscribe(Action<ActivateAppEventArgs> callback)
        {
            lock (subscribers)
                if (!subscribers.Contains(callback))
                    subscribers.Add(callback);
        }

        internal void Unsubscribe(Action<ActivateAppEventArgs> callback)
        {
            lock (subscribers)
                subscribers.Remove(callback);
        }

        internal void ActivateApp(string appId)
        {
            var e = new ActivateAppEventArgs(appId);
            var handler = ActivateAppReceived;
            if (handler != null)
                Raise(() => handler(this, e));
            Action<ActivateAppEventArgs>[] callbacks;
            lock (subscribers)
                callbacks = subscribers.ToArray();
            foreach (var callback in callbacks)
                callback(e);
        }

        internal void SendData(string data)
        {
            var handler = DataReceived;
            if (handler != null)
                Raise(() => handler(this, new DataReceivedEventArgs(data)));
        }

        private void Raise(Action raise)
        {
            if (context != null)
                context.Send(state => raise(), null);
            else
                raise();
        }
    }
}
