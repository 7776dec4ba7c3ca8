// Stands in for the scanner library's websocket link (TemperatureServiceHost.TempSensorWebSocket):
// the kiosk's commands to the face scanner and the scanner's replies. No scanner is connected:
// commands go nowhere until a test or try connects one with ScannerConnected; its replies are
// handed in with the Receive... methods, which raise the events the kiosk handles.
using System;
using System.Collections.Generic;

namespace TemperatureServiceHost
{
    public class TempSensorWebSocket
    {
        private volatile bool serverRunning;
        private volatile bool scannerConnected;
        private volatile bool userInfoFlag;
        private volatile bool userInfoError;
        private readonly List<string> sentCommands = new List<string>();

        public TempSensorWebSocket(int port)
        {
            Port = port;
            serverRunning = true;
        }

        public int Port { get; private set; }

        /// <summary>True while a scanner is connected.</summary>
        public bool Running
        {
            get { return serverRunning && scannerConnected; }
        }

        public bool UserInfoFlag { get { return userInfoFlag; } set { userInfoFlag = value; } }
        public bool UserInfoError { get { return userInfoError; } set { userInfoError = value; } }
        public int ErrorReasonCode { get; set; }
        public string ResponseMessage { get; set; }

        /// <summary>The commands sent to the scanner, oldest first.</summary>
        public IList<string> SentCommands
        {
            get { lock (sentCommands) return sentCommands.ToArray(); }
        }

        public event EventHandler TempSensorFailedToStart;
        public event EventHandler<TempDataReceivedEventArgs> TempDataReceived;
        public event EventHandler<TempLogMessageEventArgs> TempLogMessage;
        public event EventHandler<TempLogMessageEventArgs> SwitchTempSerivceModel;
        public event EventHandler<UserListEventArgs> UserListRequestSent;
        public event EventHandler<FaceDataEventArgs> UserInfoRequestSent;

        public bool IsWsServerRunning()
        {
            return serverRunning;
        }

        public void WsServerStop()
        {
            serverRunning = false;
            scannerConnected = false;
        }

        public void getuserlist()
        {
            Send("getuserlist");
        }

        public void getuserinfo(int enrollid, int backupnum)
        {
            Send(string.Format("getuserinfo {0} {1}", enrollid, backupnum));
        }

        public void setuserinfo(int enrollid, string name, int backupnum, int admin, double record, string image64)
        {
            Send(string.Format("setuserinfo {0} {1} {2} {3} {4} {5}", enrollid, name, backupnum, admin, record, image64 == null ? 0 : image64.Length));
        }

        public void deleteuser(int enrollid, int backupnum)
        {
            Send(string.Format("deleteuser {0} {1}", enrollid, backupnum));
        }

        public void reboot()
        {
            Send("reboot");
        }

        public void cleanlog()
        {
            Send("cleanlog");
        }

        /// <summary>Test or try input: a scanner connects to the link.</summary>
        public void ScannerConnected()
        {
            if (!serverRunning)
            {
                Raise(TempSensorFailedToStart, EventArgs.Empty);
                return;
            }
            scannerConnected = true;
            Raise(TempLogMessage, new TempLogMessageEventArgs("Scanner connected"));
        }

        /// <summary>Test or try input: the scanner measured a temperature (and knew the face when userId is set).</summary>
        public void ReceiveTemperature(double celsius, string userId)
        {
            if (!Running)
                return;
            Raise(TempDataReceived, new TempDataReceivedEventArgs
            {
                Celsius = celsius,
                Fahrenheit = TempDataReceivedEventArgs.ToFahrenheit(celsius),
                UserId = userId,
                TimeStamp = DateTime.Now
            });
        }

        /// <summary>Test or try input: the scanner answers getuserlist.</summary>
        public void ReceiveUserList(List<UserRecord> users)
        {
            if (Running)
                Raise(UserListRequestSent, new UserListEventArgs(users));
        }

        /// <summary>Test or try input: the scanner answers getuserinfo.</summary>
        public void ReceiveUserInfo(FaceDataEventArgs user)
        {
            if (Running)
                Raise(UserInfoRequestSent, user);
        }

        /// <summary>Test or try input: the scanner answers setuserinfo.</summary>
        public void ReceiveSetUserInfoResult(bool succeeded, int reasonCode, string message)
        {
            if (!Running)
                return;
            ErrorReasonCode = reasonCode;
            ResponseMessage = message;
            if (succeeded)
                UserInfoFlag = true;
            else
                UserInfoError = true;
        }

        /// <summary>Test or try input: the scanner asks to switch to the HTTP service.</summary>
        public void ReceiveSwitchModel(string message)
        {
            Raise(SwitchTempSerivceModel, new TempLogMessageEventArgs(message));
        }

        private void Send(string command)
        {
            if (!Running)
                return;
            lock (sentCommands)
                sentCommands.Add(command);
            Raise(TempLogMessage, new TempLogMessageEventArgs("Sent: " + command));
        }

        private void Raise<T>(EventHandler<T> handler, T e) where T : EventArgs
        {
            if (handler != null)
                handler(this, e);
        }

        private void Raise(EventHandler handler, EventArgs e)
        {
            if (handler != null)
                handler(this, e);
        }
    }
}
