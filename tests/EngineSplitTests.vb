' Tests of the engine's splits and forced rules, infinite deck, through ComputeAll.

Public Class EngineSplitTests

    ''' <summary>
    ''' The reference rules (infinite deck, dealer checks under ace and ten, blackjack pays 3:2,
    ''' double any two cards, one split, split aces one card, S17), with or without DAS, against the
    ''' given upcards only.
    ''' </summary>
    Private Shared Function InfiniteRules(ByVal das As Boolean, ByVal ParamArray upcards() As Integer) As BJCARulesClass
        Dim rules As New BJCARulesClass
        rules.DeckType = "Infinite"
        rules.InfiniteDeck = True
        rules.DAS = das
        For u As Integer = 1 To 10
            rules.UCAllowed(u) = Array.IndexOf(upcards, u) >= 0
        Next
        Return rules
    End Function

    Private Shared Function FindHand(ByVal results As BJCA, ByVal ParamArray cards() As Integer) As Integer
        Dim hand As New BJCAHandClass
        For Each card In cards
            hand.Deal(card)
        Next
        Return results.FindPlayerHand(hand)
    End Function

    ' Best EV of a hand from stand, hit and (when allowed) double.
    Private Shared Function BestEV(ByVal results As BJCA, ByVal index As Integer, ByVal upcard As Integer, ByVal withDouble As Boolean) As Double
        Dim ev As Double = Math.Max(results.PlayerHands(index).HandEVs.StandEV(upcard), results.Opt.HandEVs(index).EVs.HitEV(upcard))
        If withDouble Then ev = Math.Max(ev, results.PlayerHands(index).HandEVs.DEV(upcard))
        Return ev
    End Function

    ' With one split of an infinite deck, splitting gives two hands of the pair card and one more
    ' card each, played at their best: doubling only with DAS, the pair itself not split again,
    ' split aces standing on one card, and an ace and a ten being 21, not a blackjack.
    <Fact>
    Public Sub SplitEVsFollowDoubleAfterSplitAndOneCardToSplitAces()
        For Each das As Boolean In New Boolean() {True, False}
            Dim results As New BJCA
            results.ComputeAll(InfiniteRules(das, 1, 6, 10))
            For p As Integer = 1 To 10
                Dim pair As Integer = FindHand(results, p, p)
                For Each u As Integer In New Integer() {1, 6, 10}
                    Dim expected As Double = 0
                    For c As Integer = 1 To 10
                        Dim hand As Integer = FindHand(results, p, c)
                        If results.PlayerHands(hand).Hand.IsBJ Then hand = FindHand(results, 1, 5, 5)
                        Dim ev As Double
                        If p = 1 Then
                            ev = results.PlayerHands(hand).HandEVs.StandEV(u)
                        Else
                            ev = BestEV(results, hand, u, das)
                        End If
                        expected += 2 * results.CardProb(c, 0) * ev
                    Next
                    Assert.Equal(expected, results.Opt.HandEVs(pair).SplitEV(u), 9)
                Next
            Next
        Next
    End Sub

    ' Standing on hard 16 against a ten (8,8 included, so not split) is worse than the best play.
    <Fact>
    Public Sub ForcedStandOnHard16AgainstTenLowersForcedGameEV()
        Dim rule As New BJCAForcedRulesClass
        rule.RuleOn = True
        rule.PreSplit = True
        rule.PostSplit = True
        rule.Hand.Total = 16
        rule.Upcard = 10
        rule.Strat = 1
        Dim results As New BJCA
        results.Forced.ComputeStrat = True
        results.ForcedRulesList.AddForcedRule(rule)
        results.ComputeAll(InfiniteRules(True, 10))
        Assert.Equal(1, results.Forced.HandEVs(FindHand(results, 8, 8)).EVs.Strat(10))
        Assert.Equal(1, results.Forced.HandEVs(FindHand(results, 10, 4, 2)).EVs.Strat(10))
        Assert.True(results.Forced.GameEVs.NetGameEV < results.Opt.GameEVs.NetGameEV - 0.0001)
    End Sub

End Class
