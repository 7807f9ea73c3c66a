namespace RCP
{
    // enum z rodzajami zdarzen wystepujacymi w systemie
    public enum actiontypes
    {
        // stara wersja rcp
        oldrcp = 0,
        // start pracy
        start = 1,
        // stop pracy
        stop = 2,
        // tryb: praca zdalna
        remote = 3,
        // tryb: przerwa
        pause = 4,
        // wlaczenie rcp
        poweron = 5,
        // zmiana danych pracownika/ zmiana typu dnia roboczego
        datachange = 6
    }
}
