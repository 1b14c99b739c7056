' Bonus rules: one bonus rule (also the blackjack bonuses of the rule set) and a list of rules.

''' <summary>
''' A bonus rule pays extra on the hands it matches. With UseSpecificHand the hand's cards must
''' equal Hand (ExactMatch) or include them; otherwise the hand is matched by Hand.Total,
''' Hand.NumCards (widened by OrMore and OrLess) and, with HardSoftOnly, Hand.Soft. Payoffs are
''' General (any suits), Suited, and SpecificSuit (all of suit SuitToWin, 0 to 3); the BJ payoffs
''' apply to a blackjack and the UC payoffs when Upcard matches. The rule set's BJBonuses uses the
''' same class for the blackjack-bonus tab: Suited, SpecificSuit and SpecificTen with its
''' SpecificTenFraction.
''' </summary>
<Serializable()> Public Class BJCABonusRulesClass

    Public Name As String = ""
    Public RuleOn As Boolean
    Public PreSplit As Boolean
    Public PostSplit As Boolean
    Public UseSpecificHand As Boolean
    Public ExactMatch As Boolean
    Public Hand As New BJCAHandClass
    Public HardSoftOnly As Boolean
    Public OrLess As Boolean
    Public OrMore As Boolean
    Public Upcard As Integer
    Public BJAUp As Boolean
    Public BJTUp As Boolean
    Public MustWin As Boolean
    Public HandContinues As Boolean

    Public Suited As Boolean
    Public SpecificSuit As Boolean
    Public SuitToWin As Integer
    Public SpecificTen As Boolean
    Public SpecificTenFraction As Double

    Public PayoffGeneral As Double
    Public PayoffGeneralBJ As Double
    Public PayoffUCGeneral As Double
    Public PayoffSuited As Double
    Public PayoffSuitedBJ As Double
    Public PayoffUCSuited As Double
    Public PayoffSpecificSuit As Double
    Public PayoffSpecificSuitBJ As Double
    Public PayoffUCSpecificSuit As Double

End Class

''' <summary>
''' Rules L(0 to NumRules - 1).
''' </summary>
<Serializable()> Public Class BJCABonusRulesListClass

    Public NumRules As Integer
    Public L() As BJCABonusRulesClass = {}

End Class
