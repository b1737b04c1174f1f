namespace IOB_WIN
{
    /// <summary>
    /// Modo selezionato sul CNC OSAI (mode_select di GETINFO1DATA)
    /// </summary>
    public enum selModeOsai
    {
        Manual = 4,
        SemiAutomatic = 3,
        RefPoint = 7,
        GraphingSimulation = 8,
        RemoteRun = 10,
        RewindFullAutomatic = 11,
        RewindSingleStep = 12,
        SingleBlock = 13
    }

    /// <summary>
    /// Stato CNC OSAI (status di GETINFO1DATA)
    /// </summary>
    public enum stOsai
    {
        Running = 2
    }
}
