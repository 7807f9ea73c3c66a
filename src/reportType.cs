namespace RCP
{
    /// <summary>
    /// Values rise with severity, from info at 0 to error at 2.
    /// </summary>
    public enum reportType
    {
        // napisy informacyjne
        info = 0,
        // napisy ostrzegawcze
        warning = 1,
        // napisy krytyczne
        error = 2
    }
}
