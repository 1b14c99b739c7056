' Forced strategy rules: one rule, a list of rules, and the forced-tables file object.

''' <summary>
''' A rule forces strategy code Strat on the hands it matches against Upcard (1 to 10, 0 = any).
''' With UseSpecificHand the hand's cards must equal Hand (ExactMatch) or include them; otherwise
''' the hand is matched by Hand.Total, Hand.Soft and Hand.NumCards, where OrMore and OrLess widen
''' the card count. PreSplit and PostSplit choose before or after a split.
''' </summary>
<Serializable()> Public Class BJCAForcedRulesClass

    Public Name As String = ""
    Public RuleOn As Boolean
    Public UseSpecificHand As Boolean
    Public Hand As New BJCAHandClass
    Public ExactMatch As Boolean
    Public OrMore As Boolean
    Public OrLess As Boolean
    Public PreSplit As Boolean
    Public PostSplit As Boolean
    Public Upcard As Integer
    Public Strat As Integer

    Public Sub Empty()
        Name = ""
        RuleOn = False
        UseSpecificHand = False
        Hand.Empty()
        ExactMatch = False
        OrMore = False
        OrLess = False
        ' A rule applies to some hands, so an empty one starts before splits.
        PreSplit = True
        PostSplit = False
        Upcard = 0
        Strat = 0
    End Sub

End Class

''' <summary>
''' Rules L(0 to NumRules - 1). AddForcedRule stores a copy, because callers reuse one rule object.
''' </summary>
<Serializable()> Public Class BJCAForcedRulesListClass

    Public NumRules As Integer
    Public L() As BJCAForcedRulesClass = {}

    Public Sub AddForcedRule(ByVal rule As BJCAForcedRulesClass)
        ReDim Preserve L(NumRules)
        L(NumRules) = CType(CloneObject(rule), BJCAForcedRulesClass)
        NumRules += 1
    End Sub

    Public Sub DeleteForcedRule(ByVal index As Integer)
        For i As Integer = index To NumRules - 2
            L(i) = L(i + 1)
        Next
        NumRules -= 1
        ReDim Preserve L(NumRules - 1)
    End Sub

    ''' <summary>
    ''' Swaps rule index with the one before it.
    ''' </summary>
    Public Sub MoveForcedRuleUp(ByVal index As Integer)
        Dim rule As BJCAForcedRulesClass = L(index - 1)
        L(index - 1) = L(index)
        L(index) = rule
    End Sub

    ''' <summary>
    ''' Swaps rule index with the one after it.
    ''' </summary>
    Public Sub MoveForcedRuleDown(ByVal index As Integer)
        Dim rule As BJCAForcedRulesClass = L(index + 1)
        L(index + 1) = L(index)
        L(index) = rule
    End Sub

    Public Sub Empty()
        NumRules = 0
        L = New BJCAForcedRulesClass() {}
    End Sub

End Class

''' <summary>
''' The forced rules and tables together, as the forms keep them and as a forced-tables file
''' holds them: the table cells as rules, the n-card setting (0, or 2 to 21 cards) and whether
''' the tables apply before and after a split.
''' </summary>
<Serializable()> Public Class BJCAForcedRulesTableClass

    Public ForcedRulesList As New BJCAForcedRulesListClass
    Public ForcedTableRulesList As New BJCAForcedRulesListClass
    Public ForcednCD As Integer
    Public ForcedTablePreSplit As Boolean
    Public ForcedTablePostSplit As Boolean

End Class
