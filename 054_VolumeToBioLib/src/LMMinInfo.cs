// Termination status of LMMin, numbered as its info codes (2: XTOL, 3: FTOL and XTOL).
namespace VolumeToBioLib
{
    public enum LMMinInfo
    {
        Undefined = -1,
        InproperInput = 0,
        FTOL = 1,
        GTOLCosine = 4,
        MaxCalls = 5,
        FTOLTooSmall = 6,
        XTOLTooSmall = 7,
        GTOLTooSmall = 8,
        UserBreak = 9
    }
}
