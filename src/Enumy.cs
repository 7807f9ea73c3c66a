namespace RCP
{
    // enum z rodzajami dni roboczych w systemie
    internal enum daytypes
    {
        // nieokreslony
        nonexisting = 0,
        // normalny dzien pracy zespolonej
        normalwork = 1,
        // urlop wypoczynkowy
        vacation = 2,
        // urlop na żądanie
        request = 3,
        // zwolnienie lekarskie
        health = 4,
        // odp
        absence = 5,
        // bezplatny
        unpaidvacation = 6,
        // brak danych
        nodata = 7,
        // swieto
        holiday = 8
    }
    
    /// <summary>
    /// The alert variants at 3 to 5 mirror the plain styles at 0 to 2, offset by 3. Keep the two
    /// groups aligned if a style is added.
    /// </summary>
    public enum MessageStyle {
        error = 0,
        warning = 1,
        defaultstyle = 2,
        alerterror = 3,
        alertwarning = 4,
        alertdefault = 5       
    }    
}
