' Tests of the engine's whole analysis (ComputeAll) and of the rules its game EV rests on, infinite deck.

Public Class EngineTests

    ' Reference figures are percentages rounded to 4 decimals; the tolerance is 0.0005 points.
    Private Const Tolerance As Double = 0.000005

    ''' <summary>
    ''' The reference rules: infinite deck, dealer checks under ace and ten, blackjack pays 3:2,
    ''' double any two cards, one split (split aces one card), S17 with DAS.
    ''' </summary>
    Private Shared Function InfiniteRules() As BJCARulesClass
        Dim rules As New BJCARulesClass
        rules.DeckType = "Infinite"
        rules.InfiniteDeck = True
        Return rules
    End Function

    Private Shared Function OptGameEV(ByVal rules As BJCARulesClass) As Double
        Dim results As New BJCA
        results.ComputeAll(rules)
        Return results.Opt.GameEVs.NetGameEV
    End Function

    ' For an infinite deck the best total-dependent play is the best play of each hand, so TD's
    ' game EV equals the optimal one.
    <Fact>
    Public Sub WholeAnalysisGivesReferenceGameEV()
        Dim results As New BJCA
        results.TD.ComputeStrat = True
        results.ComputeAll(InfiniteRules())
        Assert.InRange(results.Opt.GameEVs.NetGameEV, -0.005704 - Tolerance, -0.005704 + Tolerance)
        Assert.InRange(results.TD.GameEVs.NetGameEV, -0.005704 - Tolerance, -0.005704 + Tolerance)
        ' Net EV is the upcard EVs weighted by the upcard probabilities.
        Dim net As Double = 0
        For u As Integer = 1 To 10
            net += results.Opt.GameEVs.CardProbs(u) * results.Opt.GameEVs.UpcardEVs(u)
        Next
        Assert.Equal(results.Opt.GameEVs.NetGameEV, net, 12)
    End Sub

    <Fact>
    Public Sub DealerHittingSoft17CostsThePlayer()
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.StandOnSoft = 18
        Assert.InRange(OptGameEV(rules), -0.007892 - Tolerance, -0.007892 + Tolerance)
    End Sub

    <Fact>
    Public Sub NoDoubleAfterSplit()
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.DAS = False
        Assert.InRange(OptGameEV(rules), -0.006902 - Tolerance, -0.006902 + Tolerance)
    End Sub

    <Fact>
    Public Sub LateSurrender()
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.SurrType = "Late"
        Assert.InRange(OptGameEV(rules), -0.004849 - Tolerance, -0.004849 + Tolerance)
    End Sub

    ' Composition does not matter on an infinite deck, so composition-dependent post-split play
    ' (CDP) must give the optimal game EV, which TD (played without CDP) also reaches.
    <Fact>
    Public Sub PostSplitCompositionPlayChangesNothingOnInfiniteDeck()
        Dim results As New BJCA
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.CDP = True
        results.TD.ComputeStrat = True
        results.ComputeAll(rules)
        Assert.Equal(results.TD.GameEVs.NetGameEV, results.Opt.GameEVs.NetGameEV, 10)
    End Sub

    ' With no peek and only the original bet lost to a dealer blackjack (OBBO), the game is worth
    ' what it is with the peek; CDP's split EVs against an ace or ten must carry the bets returned.
    <Fact>
    Public Sub NoPeekOriginalBetsOnlyWithPostSplitCompositionPlay()
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.CheckAce = False
        rules.CheckTen = False
        rules.OBBO = True
        rules.CDP = True
        Assert.InRange(OptGameEV(rules), -0.005704 - Tolerance, -0.005704 + Tolerance)
    End Sub

    ' With a peek under one upcard only, the no-peek split passes of the other upcard leave that
    ' peek in force, so under BBO the game is worth what it is with both peeks.
    <Fact>
    Public Sub PeekUnderOneUpcardOnlyOutlastsTheOthersNoPeekSplits()
        For Each aceChecked As Boolean In New Boolean() {True, False}
            Dim rules As BJCARulesClass = InfiniteRules()
            rules.CheckAce = aceChecked
            rules.CheckTen = Not aceChecked
            rules.BBO = True
            rules.CDP = True
            Assert.InRange(OptGameEV(rules), -0.005704 - Tolerance, -0.005704 + Tolerance)
        Next
    End Sub

    ' Without surrender after a split, a pair TD splits where its total surrenders is played
    ' like Opt's split (hit after the split), so an infinite deck gives no exception.
    <Fact>
    Public Sub LateSurrenderWithoutSurrenderAfterSplitGivesNoExceptions()
        Dim results As New BJCA
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.SurrType = "Late"
        results.TD.ComputeStrat = True
        results.ComputeAll(rules)
        Assert.Equal(0, results.ExceptionsList.NumExceptions)
    End Sub

    <Fact>
    Public Sub BlackjackPaysSixToFive()
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.BJPays = 1.2
        Assert.InRange(OptGameEV(rules), -0.019233 - Tolerance, -0.019233 + Tolerance)
    End Sub

    ' Against a 5 the dealer has no blackjack, so a suited blackjack (8 in 676 of the hands on an
    ' infinite deck) paying 2.5 instead of 1.5 adds exactly its probability to both strategies.
    <Fact>
    Public Sub SuitedBlackjackBonusReachesTheGameEVs()
        Dim plain As New BJCA
        Dim suited As New BJCA
        Dim rules As BJCARulesClass = InfiniteRules()
        plain.TD.ComputeStrat = True
        plain.ComputeAll(rules)
        rules.BJBonuses.Suited = True
        rules.BJBonuses.PayoffSuited = 2.5
        suited.TD.ComputeStrat = True
        suited.ComputeAll(rules)
        Assert.Equal(8 / 676, suited.Opt.GameEVs.UpcardEVs(5) - plain.Opt.GameEVs.UpcardEVs(5), 12)
        Assert.Equal(8 / 676, suited.TD.GameEVs.UpcardEVs(5) - plain.TD.GameEVs.UpcardEVs(5), 12)
        Assert.True(suited.TD.GameEVs.NetGameEV > plain.TD.GameEVs.NetGameEV + 0.01)
    End Sub

    ' A quarter of the tens being the ten, suited blackjacks with it pay 5 instead of 1.5; with the
    ' ten of spades only the spade ones do. Blackjacks with the ten keep 1.5 when its box is 0.
    <Fact>
    Public Sub SpecificTenSuitedBonusesPayTheSuitedBlackjacksWithTheTen()
        Dim rules As BJCARulesClass = InfiniteRules()
        Dim plain As Double = UpcardFiveEV(rules)
        rules.BJBonuses.Suited = True
        rules.BJBonuses.SpecificTen = True
        rules.BJBonuses.SpecificTenFraction = 0.25
        rules.BJBonuses.PayoffGeneral = 5
        Assert.Equal(8 / 676 * 0.25 * 3.5, UpcardFiveEV(rules) - plain, 12)
        rules.BJBonuses.PayoffGeneral = 0
        rules.BJBonuses.PostSplit = True
        rules.BJBonuses.PayoffUCGeneral = 5
        Assert.Equal(2 / 676 * 0.25 * 3.5, UpcardFiveEV(rules) - plain, 12)
    End Sub

    Private Shared Function UpcardFiveEV(ByVal rules As BJCARulesClass) As Double
        Dim engine As New BJCA
        engine.ComputeAll(rules)
        Return engine.Opt.GameEVs.UpcardEVs(5)
    End Function

    ' A player's 21 wins outright only where the dealer takes the bets before a blackjack.
    <Fact>
    Public Sub Player21AutowinCountsOnlyUnderBBOOBBOOrAOBBO()
        Dim rules As BJCARulesClass = InfiniteRules()
        rules.CheckAce = False
        rules.CheckTen = False
        Dim obo As Double = OptGameEV(rules)
        rules.P21AutoWin = True
        Assert.Equal(obo, OptGameEV(rules), 12)
        rules.AOBBO = True
        Dim aobbo As Double = OptGameEV(rules)
        rules.P21AutoWin = False
        Assert.True(aobbo > OptGameEV(rules) + 0.005)
    End Sub

End Class
