// Stands in for the client side of the link between the kiosk and its companion apps
// (EioboardAppUtilityClientService): it reaches the host named HostName (see
// EioboardAppUtilityService.AppUtilityServiceHostManager); a host that is not open throws
// EndpointNotFoundException, as when the companion app is not running.
using System;
using System.ServiceModel;
using EioboardAppUtilityService;

namespace EioboardAppUtilityClientService
{
    public class AppUtilityServiceClientManager
    {
        public AppUtilityServiceClientManager()
        {
            AppUtilityServiceClient = new AppUtilityServiceClient(this);
        }

        public string HostName { get; set; }

        public AppUtilityServiceClient AppUtilityServiceClient { get; private set; }

        public event EventHandler<ActivateAppEventArgs> ActivateAppReceived;

        /// <summary>Subscribes to the host, so the apps it is asked to activate are reported here.</summary>
        public void SetInstanceContext(InstanceContext instanceContext)
        {
            AppUtilityServiceHostManager.Find(HostName).Subscribe(AppUtilityServiceClient.Callback);
        }

        internal void OnActivateApp(ActivateAppEventArgs e)
        {
            var handler = ActivateAppReceived;
            if (handler != null)
                handler(this, e);
        }
    }

    public class AppUtilityServiceClient
    {
        private readonly AppUtilityServiceClientManager manager;

        internal AppUtilityServiceClient(AppUtilityServiceClientManager manager)
        {
            this.manager = manager;
            Callback = manager.OnActivateApp;
        }

        internal Action<ActivateAppEventArgs> Callback { get; private set; }

        public void ActivateApp(string appId)
        {
            AppUtilityServiceHostManager.Find(manager.HostName).ActivateApp(appId);
        }

        public void SendData(string data)
        {
            AppUtilityServiceHostManager.Find(manager.HostName).SendData(data);
        }

        public void Unsubscribe()
        {
            AppUtilityServiceHostManager.Find(manager.HostName).Unsubscribe(Callback);
        }
    }
}
