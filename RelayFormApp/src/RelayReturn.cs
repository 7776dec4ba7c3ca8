namespace RelayFormApp
{
    /// <summary>
    /// A relay board's answer: the reply text (or the error met), each relay's state as "on" or
    /// "off" where the board reported it, and whether the call failed.
    /// </summary>
    public class RelayReturn
    {
        public string Resp { get; set; }
        public string Relay1 { get; set; }
        public string Relay2 { get; set; }
        public string Relay3 { get; set; }
        public string Relay4 { get; set; }
        public string Relay5 { get; set; }
        public string Relay6 { get; set; }
        public string Relay7 { get; set; }
        public string Relay8 { get; set; }
        public bool Error { get; set; }
    }
}
