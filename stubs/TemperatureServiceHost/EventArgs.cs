// Stands in for the temperature and face scanner library TemperatureServiceHost: the readings and
// messages it hands the kiosk, written from the kiosk's callers.
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace TemperatureServiceHost
{
    /// <summary>One reading of the scanner: a temperature and, when it knew the face, the user's enrolment id.</summary>
    public class TempDataReceivedEventArgs : EventArgs
    {
        public double Celsius { get; set; }
        public double Fahrenheit { get; set; }
        public string UserId { get; set; }
        public DateTime TimeStamp { get; set; }

        public static double ToFahrenheit(double celsius)
        {
            return Math.Round(celsius * 9.0 / 5.0 + 32.0, 1);
        }

        public static double ToCelsius(double fahrenheit)
        {
            return Math.Round((fahrenheit - 32.0) * 5.0 / 9.0, 1);
        }
    }

    public class TempLogMessageEventArgs : EventArgs
    {
        public TempLogMessageEventArgs(string message)
        {
            Message = message;
        }

        public string Message { get; private set; }
    }

    /// <summary>A reading as the kiosk forwards it.</summary>
    public class ProcessedTemperatureData
    {
        public double Celsius { get; set; }
        public double Fahrenheit { get; set; }
        public string UserId { get; set; }
    }

    /// <summary>A user enrolled on the scanner.</summary>
    public class UserRecord
    {
        public int enrollid { get; set; }
        public string name { get; set; }
    }

    public class UserListEventArgs : EventArgs
    {
        public UserListEventArgs(List<UserRecord> userIds)
        {
            UserIds = userIds;
        }

        public List<UserRecord> UserIds { get; private set; }
    }

    /// <summary>A user's record on the scanner with the face picture it holds (JPEG bytes).</summary>
    public class FaceDataEventArgs : EventArgs
    {
        public string UserId { get; set; }
        public string Name { get; set; }
        public byte[] Image { get; set; }
    }

    /// <summary>Named by an Imports alias in the admin screen; nothing of it is used.</summary>
    public class TemperatureServiceObj
    {
    }
}
