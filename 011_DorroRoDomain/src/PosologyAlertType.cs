namespace DorroRo.Domain
{
    /// <summary>
    /// Engine code; values the callers do not name pass through unchanged.
    /// </summary>
    public enum PosologyAlertType
    {
        NumberDoseHighLimit = 0,
        NumberDoseLowLimit = 1,
        DosageHighLimit = 2,
        DurationHighLimit = 3,
        DurationLowLimit = 4,
        DurationAbsoluteHighLimit = 5,
        DurationAbsoluteLowLimit = 6,
        TreatmentHighLimit = 7
    }
}
