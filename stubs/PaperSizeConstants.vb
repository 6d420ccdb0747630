' Stand-in for the CAD host's paper-size constants. The host is not rebuilt: one member for each
' number that ToolGlobalPreferences.PaperSize lists, named as there.
Namespace SolidEdgeConstants_VALRETIA
    Public Enum PaperSizeConstants
        IsoA5Tall = 26
        IsoA5Wide = 27
        IsoA4Tall = 28
        IsoA4Wide = 29
        IsoA3Tall = 30
        IsoA3Wide = 31
        IsoA2Tall = 32
        IsoA2Wide = 33
        IsoA1Tall = 34
        IsoA1Wide = 35
        IsoA0Tall = 36
        IsoA0Wide = 37
        IsoB5Tall = 38
        IsoB5Wide = 39
        IsoB4Tall = 40
        IsoB4Wide = 41
        IsoC5Tall = 42
        IsoC5Wide = 43
        IsoDLTall = 44
        IsoDLWide = 45
        IsoQuatroTall = 46
        IsoQuatroWide = 47
    End Enum
End Namespace
