namespace HelperLibrary
{
    /// <summary>
    /// Page orientation of a printed list.
    /// </summary>
    public enum PrintPageOrientation
    {
        Portrait = 0,
        Landscape = 1,
    }
}
