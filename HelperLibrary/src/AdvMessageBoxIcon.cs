namespace HelperLibrary
{
    /// <summary>
    /// The picture an <see cref="AdvMessageBox"/> or <see cref="AdvConfirmBox"/> shows. Several
    /// names mean the same picture (Stop, Hand, ErrorIcon, Error_Icon and ErrorMessage are Error;
    /// Exclamation and WarningIcon are Warning; Info is Information).
    /// </summary>
    public enum AdvMessageBoxIcon
    {
        None = 0,
        Error = 1,
        Warning = 2,
        Information = 3,
        Question = 4,

        Stop = Error,
        Hand = Error,
        ErrorIcon = Error,
        Error_Icon = Error,
        ErrorMessage = Error,
        Exclamation = Warning,
        WarningIcon = Warning,
        Info = Information,
    }
}
