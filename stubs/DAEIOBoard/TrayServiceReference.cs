// Stands in for the WCF client (DAEIOBoard.TrayServiceReference) to the kiosk's tray helper, which drives the TWAIN
// ID-card scanner. The helper can't be had: this plain client keeps its state and does nothing; no callback is raised.
using System;
using System.ServiceModel;
using System.ServiceModel.Description;

namespace DAEIOBoard.TrayServiceReference
{
    [ServiceContract]
    public interface IEBService
    {
        [OperationContract] void RegisterCallback();
        [OperationContract] void IDCardScannerStartDevice();
        [OperationContract] void IDCardScannerStopDevice();
        [OperationContract] void ExitTrayApplication();
    }

    public interface IEBServiceCallback
    {
        void ErrorOccured(string message, string details);
        void MessageLogged(string message);
        void ActivateApplication();
        void ExitApplication();
        void IDCardScannerScanningComplete(string strTopImage, string strBottomImage, string barcode1D, string barcode2D);
#if TWAIN
        void IDCardScannerDeviceState(TwainDotNet.DeviceState e);
#endif
        void SourceNamesReady(string[] devicesList);
    }

    public class EBServiceClient : IEBService
    {
        public EBServiceClient(InstanceContext callbackInstance, string endpointConfigurationName, string remoteAddress)
        {
            Endpoint = new ServiceEndpoint(ContractDescription.GetContract(typeof(IEBService)), new NetNamedPipeBinding(), new EndpointAddress(remoteAddress));
        }

        public CommunicationState State { get; private set; } = CommunicationState.Created;

        public ServiceEndpoint Endpoint { get; }

        public void RegisterCallback() => State = CommunicationState.Opened;

        public void IDCardScannerStartDevice() { }

        public void IDCardScannerStopDevice() { }

        public void ExitTrayApplication() => State = CommunicationState.Closed;

        public void Abort() => State = CommunicationState.Closed;
    }
}
