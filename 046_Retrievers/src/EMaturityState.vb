''' <summary>
''' Four maturity stages, numbered from zero upward in the order listed.
''' </summary>
Public Enum EMaturityState
    REGEN = 0
    IMMATURE
    MATURE
    OVERMATURE
End Enum
