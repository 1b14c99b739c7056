' Program-wide constants: strategy code texts, exception type texts and input limits.

''' <summary>
''' The members are Shared, so they can be read through any variable of this type, even one that
''' holds Nothing. A strategy code is the index into StratShortText, StratLongText and the colour
''' table: 0 none, 1 stand, 2 double else hit, 3 double else stand, 4 hit, 5 surrender else hit,
''' 6 surrender else stand, 7 to 11 split (then no other play, stand, double, hit, surrender),
''' 12 to 16 forced-table codes that forbid stand, double, hit, surrender or split.
''' </summary>
<Serializable()> Public Class BJCAGlobalsClass

    Public Const NumStrats As Integer = 17
    Public Const MaxDecks As Integer = 8

    Public Shared ReadOnly StratShortText() As String = {"--", "S", "D", "DS", "H", "R", "RS", _
        "P", "PS", "PD", "PH", "PR", _
        "xS", "xD", "xH", "xR", "xP"}

    Public Shared ReadOnly StratLongText() As String = {"None", "Stand", "Double/Hit", "Double/Stand", "Hit", _
        "Surrender/Hit", "Surrender/Stand", _
        "Split", "Split/Stand", "Split/Double", "Split/Hit", "Split/Surrender", _
        "No Stand", "No Double", "No Hit", "No Surrender", "No Split"}

    ' Most cards of each rank a hand of 21 or less can hold, by box index (0 = ace ... 9 = ten).
    Public Shared ReadOnly MaxHandNumCards() As Integer = {21, 10, 7, 5, 4, 3, 3, 2, 2, 2}

    ' Exception type texts, by ExceptionType (1-10 exceptions, 11-13 n-card exceptions).
    Public Shared ReadOnly ExText() As String = {"", _
        "TD to CD", "TC to CD", "Forced to CD", "TD to Forced", "TC to Forced", "TD to TC", _
        "TD to CD post-split", "TC to CD post-split", "Forced to CD post-split", "CD pre-split to CD post-split", _
        "TD n-card", "TC n-card", "Forced n-card"}

End Class
