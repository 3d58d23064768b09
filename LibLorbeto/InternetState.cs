namespace LibLorbeto
{
    /// <summary>
    /// States clsInternet.Progress reports. The older callers name the same two states Finished
    /// and ErrorState.
    /// </summary>
    public enum InternetState
    {
        SKTCLOSED,
        SKTERR,
        ErrorState = SKTERR,
        Finished = SKTCLOSED
    }
}
