' Tests of the engine's setup: dealer probabilities, the hand table and the card probabilities.

Public Class EngineSetupTests

    Private Shared Function Analyse(ByVal rules As BJCARulesClass) As BJCA
        Dim results As New BJCA
        results.ComputeAll(rules)
        Return results
    End Function

    Private Shared Function InfiniteRules() As BJCARulesClass
        Dim rules As New BJCARulesClass
        rules.DeckType = "Infinite"
        rules.InfiniteDeck = True
        rules.SPL = 0
        Return rules
    End Function

    Private Shared Function FindHand(ByVal results As BJCA, ByVal ParamArray cards() As Integer) As Integer
        Dim hand As New BJCAHandClass
        For Each card In cards
            hand.Deal(card)
        Next
        Return results.FindPlayerHand(hand)
    End Function

    ' Dealer final totals 17..21 and bust against upcard 6, from a player's 10,2.
    Private Shared Sub AssertDealerProbs(ByVal results As BJCA, ByVal expected() As Double)
        Dim evs As BJCAHandEVsClass = results.PlayerHands(FindHand(results, 10, 2)).HandEVs
        Dim bust As Double = 1
        For slot As Integer = 0 To 4
            Assert.Equal(expected(slot), evs.DealerProbs(6, slot), 6)
            bust -= evs.DealerProbs(6, slot)
        Next
        Assert.Equal(expected(5), bust, 5)
    End Sub

    <Fact>
    Public Sub DealerProbabilitiesUpcard6S17InfiniteDeck()
        AssertDealerProbs(Analyse(InfiniteRules()), New Double() {0.165438, 0.106267, 0.106267, 0.101715, 0.097163, 0.42315})
    End Sub

    ' One deck, 6,5 against a ten the dealer has checked: the drawn cards come from the deck less
    ' 6, 5 and the ten, given no ace in the hole (figures from an independent computation).
    <Fact>
    Public Sub OneDeckHitAndDoubleGivenNoDealerBlackjack()
        Dim rules As New BJCARulesClass
        rules.SPL = 0
        Dim results As BJCA = Analyse(rules)
        Dim i As Integer = FindHand(results, 6, 5)
        Assert.Equal(-0.5495, results.PlayerHands(i).HandEVs.StandEV(10), 6)
        Assert.Equal(0.113832, results.Opt.HandEVs(i).EVs.HitEV(10), 6)
        Assert.Equal(0.170737, results.PlayerHands(i).HandEVs.DEV(10), 6)
    End Sub

End Class
