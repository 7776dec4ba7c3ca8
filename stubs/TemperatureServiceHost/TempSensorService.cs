// Stands in for the scanner library's HTTP service (TemperatureServiceHost.TempSensorService):
// the kiosk hosts it with WebServiceHost, a scanner posts its readings to it as JSON
// (POST /temperature {"Celsius":36.6} or {"Fahrenheit":97.9}, with "UserId" when it knew the face),
// and each one is handed to the kiosk's handlers as TempDataReceived.
using System;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.ServiceModel.Web;

namespace TemperatureServiceHost
{
    [DataContract]
    public class TemperatureReading
    {
        [DataMember] public double? Celsius { get; set; }
        [DataMember] public double? Fahrenheit { get; set; }
        [DataMember] public string UserId { get; set; }
    }

    [ServiceContract]
    public interface ITempSensorService
    {
        [OperationContract]
        [WebInvoke(Method = "POST", UriTemplate = "temperature", RequestFormat = WebMessageFormat.Json,
            ResponseFormat = WebMessageFormat.Json, BodyStyle = WebMessageBodyStyle.Bare)]
        string PostTemperature(TemperatureReading reading);
    }

    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public class TempSensorService : ITempSensorService
    {
        public bool IsInDebug { get; set; }
        public int SignInsBeforeLogClear { get; set; }
        public int RequestedScanCount { get; set; }

        public event EventHandler<TempDataReceivedEventArgs> TempDataReceived;
        public event EventHandler<TempLogMessageEventArgs> TempLogMessage;
        public event EventHandler<TempLogMessageEventArgs> TempCommunicationLogMessage;

        public string PostTemperature(TemperatureReading reading)
        {
            if (reading == null || (!reading.Celsius.HasValue && !reading.Fahrenheit.HasValue))
            {
                Raise(TempLogMessage, new TempLogMessageEventArgs("Temperature post without a reading"));
                return "NoReading";
            }
            var data = new TempDataReceivedEventArgs
            {
                Celsius = reading.Celsius ?? TempDataReceivedEventArgs.ToCelsius(reading.Fahrenheit.Value),
                Fahrenheit = reading.Fahrenheit ?? TempDataReceivedEventArgs.ToFahrenheit(reading.Celsius.Value),
                UserId = reading.UserId,
                TimeStamp = DateTime.Now
            };
            Raise(TempCommunicationLogMessage, new TempLogMessageEventArgs(string.Format(
                "Temperature received: {0} C, {1} F, user {2}", data.Celsius, data.Fahrenheit, data.UserId)));
            Raise(TempDataReceived, data);
            return "OK";
        }

        private void Raise<T>(EventHandler<T> handler, T e) where T : EventArgs
        {
            if (handler != null)
                handler(this, e);
        }
    }
}
