' BJCA: the rules, the setup of the hand tables and the hand utilities.
Partial Public Class BJCA

#Region " Variables "

    Public RDAPS As Boolean                 'Redouble allowed after a split
    Public DDRPS As Boolean                 'Double-down rescue allowed after a split
    Public ForcednCD As Integer             'Number of cards up to which the forced strategy is CD
    Public ForcedTablePreSplit As Boolean   'Forced tables apply before a split
    Public ForcedTablePostSplit As Boolean  'Forced tables apply after a split

    ' PlayerHands index of each hand, keyed by its cards (see HandKey)
    Private PlayerHandsIndex As Dictionary(Of Long, Integer)

#End Region

    Public Sub New()
        Opt = New BJCAStrategyClass
        Opt.Name = "CD"
        Opt.ComputeStrat = True
        Opt.NCardsCD = 21           'every hand is played by its own cards
        TD = New BJCAStrategyClass
        TD.Name = "TD"
        TC = New BJCAStrategyClass
        TC.Name = "TC"
        TC.NCardsCD = 2             'two-card hands by their cards, the rest by their total
        Forced = New BJCAStrategyClass
        Forced.Name = "Forced"
        C = New BJCAGlobalsClass
        DealerProbs = New BJCADealerProbsDictionary
        ExceptionsList = New BJCAExceptionListClass
        NCardExceptionsList = New BJCANCardExceptionListClass
        ForcedRulesList = New BJCAForcedRulesListClass
        ForcedTableRulesList = New BJCAForcedRulesListClass
    End Sub

#Region " Rules and setup "

    ''' <summary>
    ''' Copies the rule set into the engine's rule fields.
    ''' </summary>
    Private Sub GetRules(ByVal rules As BJCARulesClass)
        DeckType = rules.DeckType
        InfiniteDeck = rules.InfiniteDeck
        StandOnSoft = rules.StandOnSoft
        CheckAce = rules.CheckAce
        CheckTen = rules.CheckTen
        ENHC = rules.ENHC
        BBO = rules.BBO
        OBBO = rules.OBBO
        AOBBO = rules.AOBBO
        BJPays = rules.BJPays

        DoubleType = rules.DoubleType
        DAN = rules.DAN
        DAS = rules.DAS
        DSoftAllHard = rules.DSoftAllHard
        DSoft19Hard = rules.DSoft19Hard
        RDA = rules.RDA
        RDDepth = rules.RDDepth
        RDAPS = rules.RDAPS
        DDR = rules.DDR
        DDRType = rules.DDRType
        DDRPS = rules.DDRPS

        SPL = rules.SPL
        SplitAllowed = CType(rules.SplitAllowed.Clone(), Boolean())
        SMA = rules.SMA
        HSA = rules.HSA
        DSA = rules.DSA
        SSA = rules.SSA
        CDP = rules.CDP
        CDPN = rules.CDPN
        BJSplitAces = rules.BJSplitAces
        BJSplitTens = rules.BJSplitTens

        SurrType = rules.SurrType
        SAN = rules.SAN
        SAS = rules.SAS
        SurrPays = rules.SurrPays
        SurrDBJPays = rules.SurrDBJPays

        ' Player 21 autowin counts only when the dealer takes the bets before a blackjack.
        P21AutoWin = rules.P21AutoWin And (BBO Or OBBO Or AOBBO)
        MacauType = rules.MacauType
        PDTies = CType(rules.PDTies.Clone(), Double())
        UCAllowed = CType(rules.UCAllowed.Clone(), Boolean())

        BonusRuleOn = rules.BonusRuleOn
        BonusRulesList = rules.BonusRulesList
        BJBonuses = rules.BJBonuses
    End Sub

    ''' <summary>
    ''' Sets up the shoes, the card probabilities, every player hand the shoe can give (PlayerHands,
    ''' index 0 being the empty hand), every dealer final hand, and sizes the strategy objects.
    ''' GetRules must have run.
    ''' </summary>
    Private Sub Initialize(ByVal rules As BJCARulesClass)
        Dim i, c, n, total, s As Integer
        Dim hands As New List(Of BJCAPlayerHandClass)
        Dim hand As BJCAHandClass
        Dim cStrat As BJCAStrategyClass

        OriginalShoe = New BJCAShoeClass
        OriginalShoe.Reset(rules.Shoe)
        CurrentShoe = New BJCAShoeClass
        CurrentShoe.Reset(OriginalShoe)
        CurrentPHand = New BJCAHandClass

        ' Draw probabilities: BJHandNumerator(card, number of that card already out, 1) over
        ' BJHandDivisor(number of cards already out, 1). An infinite deck never runs short.
        ReDim BJHandNumerator(10, 100, 1)
        ReDim BJHandDivisor(100, 1)
        For n = 0 To 100
            For c = 1 To 10
                If InfiniteDeck Then
                    BJHandNumerator(c, n, 1) = OriginalShoe.Cards(c)
                Else
                    BJHandNumerator(c, n, 1) = Math.Max(OriginalShoe.Cards(c) - n, 0)
                End If
                BJHandNumerator(c, n, 0) = BJHandNumerator(c, n, 1)
            Next
            If InfiniteDeck Then
                BJHandDivisor(n, 1) = OriginalShoe.CardsLeft
            Else
                BJHandDivisor(n, 1) = Math.Max(OriginalShoe.CardsLeft - n, 1)
            End If
            BJHandDivisor(n, 0) = BJHandDivisor(n, 1)
        Next
        If InfiniteDeck Then
            CardProb = AddressOf CardProbInfinite
        Else
            CardProb = AddressOf CardProbShoe
        End If

        ' Player hands: the empty hand, then every hand of one more card, while the hard total
        ' stays at 21 or less and the shoe holds the cards.
        PlayerHandsIndex = New Dictionary(Of Long, Integer)
        hands.Add(New BJCAPlayerHandClass)
        PlayerHandsIndex.Add(HandKey(hands(0).Hand), 0)
        i = 0
        Do While i < hands.Count
            For c = 1 To 10
                If HandCanTake(hands(i).Hand, c) Then
                    hand = New BJCAHandClass
                    hand.Copy(hands(i).Hand)
                    hand.Deal(c)
                    If Not PlayerHandsIndex.ContainsKey(HandKey(hand)) Then
                        PlayerHandsIndex.Add(HandKey(hand), hands.Count)
                        hands.Add(New BJCAPlayerHandClass)
                        hands(hands.Count - 1).Hand = hand
                    End If
                End If
            Next
            i += 1
        Loop
        PlayerHands = hands.ToArray()
        NumPHands = PlayerHands.Length - 1

        ReDim PlayerHandTotal(21, 1)
        ReDim SplitIndex(10, 10)
        ReDim SplitTotalIndex(21, 1)
        BJIndex = 0
        Dim lastInChain(21, 1) As Integer
        For i = 0 To NumPHands
            hand = PlayerHands(i).Hand
            For c = 1 To 10
                ' HitHand is the hand after drawing c, 0 when that busts or cannot be dealt
                PlayerHands(i).HitHand(c) = 0
                If HandCanTake(hand, c) Then
                    hand.Deal(c)
                    PlayerHands(i).HitHand(c) = PlayerHandsIndex(HandKey(hand))
                    hand.Undeal(c)
                End If
            Next
            ' PairIndex gives each rank in the hand its slot 1..6 in SplitEVs and SplitData
            n = 0
            For c = 1 To 10
                If hand.Cards(c) > 0 Then
                    n += 1
                    PlayerHands(i).PairIndex(c) = n
                End If
            Next
            If hand.NumCards > 1 Then
                ' Hands of one total and softness are chained through NextHand (0 ends a chain)
                s = IIf(hand.Soft, 0, 1)
                If PlayerHandTotal(hand.Total, s) = 0 Then
                    PlayerHandTotal(hand.Total, s) = i
                Else
                    PlayerHands(lastInChain(hand.Total, s)).NextHand = i
                End If
                lastInChain(hand.Total, s) = i
                If hand.IsBJ Then BJIndex = i
                If hand.NumCards = 2 And hand.Cards(2) = 2 Then SplitTotalIndex(4, 1) = i
                If hand.NumCards = 2 And hand.Cards(1) = 2 Then SplitTotalIndex(12, 0) = i
            End If
        Next

        ' SplitIndex(pair card, upcard) is the pair hand to split, 0 when no split is computed
        If SPL > 0 Then
            For c = 1 To 10
                If SplitAllowed(c) Then
                    hand = New BJCAHandClass
                    hand.Deal(c)
                    hand.Deal(c)
                    If PlayerHandsIndex.ContainsKey(HandKey(hand)) Then
                        n = PlayerHandsIndex(HandKey(hand))
                        For s = 1 To 10
                            If UCAllowed(s) Then
                                hand.Deal(s)
                                If HandInShoe(hand, OriginalShoe) Then SplitIndex(c, s) = n
                                hand.Undeal(s)
                            End If
                        Next
                    End If
                End If
            Next
        End If

        InitializeDealerHands()

        ' The strategy objects keep their fields (Name, ComputeStrat, NCardsCD...); only their
        ' tables are made new.
        For Each cStrat In New BJCAStrategyClass() {Opt, TD, TC, Forced}
            ReDim cStrat.HandEVs(NumPHands)
            For i = 0 To NumPHands
                cStrat.HandEVs(i) = New BJCAStrategyHandEVsClass
            Next
            ReDim cStrat.StratTD(21, 1)
            For total = 4 To 21
                cStrat.StratTD(total, 1) = New BJCATDStratClass
                If total >= 12 Then cStrat.StratTD(total, 0) = New BJCATDStratClass
            Next
            ReDim cStrat.SplitStateEVs(10, 10)
            cStrat.GameEVs = New BJCAGameEVsClass
        Next

        ReDim SplitProbs(10, 10)
        ReDim SplitRoundProbs(10, 10)
        NSuitedBonusHands = 0
        NSuitedHands = 0
        ReDim SuitedBonusHands(0)
        ReDim SuitedHandsList(0)

        If ColorTable Is Nothing Then ColorTable = New BJCAColorTableClass
        ExceptionsList = New BJCAExceptionListClass
        NCardExceptionsList = New BJCANCardExceptionListClass
    End Sub

    ''' <summary>
    ''' Every final dealer hand (totals 17 to 21) of the original shoe. Multiplier(upcard) counts
    ''' the orders of its cards that start with upcard and that the dealer draws to the end.
    ''' </summary>
    Private Sub InitializeDealerHands()
        Dim dealer As New List(Of BJCADealerHandClass)
        Dim index As New Dictionary(Of Long, Integer)
        Dim hand As New BJCAHandClass
        Dim upcard, i As Integer
        Dim last(21) As Integer

        dealer.Add(New BJCADealerHandClass)
        For upcard = 1 To 10
            If HandCanTake(hand, upcard) Then
                hand.Deal(upcard)
                AddDealerHands(hand, upcard, dealer, index)
                hand.Undeal(upcard)
            End If
        Next
        DealerHands = dealer.ToArray()
        ReDim DealerHandTotal(21)
        For i = 1 To DealerHands.Length - 1
            If DealerHandTotal(DealerHands(i).Hand.Total) = 0 Then
                DealerHandTotal(DealerHands(i).Hand.Total) = i
            Else
                DealerHands(last(DealerHands(i).Hand.Total)).NextHandTotal = i
            End If
            last(DealerHands(i).Hand.Total) = i
        Next
    End Sub

    Private Sub AddDealerHands(ByVal hand As BJCAHandClass, ByVal upcard As Integer, ByVal dealer As List(Of BJCADealerHandClass), ByVal index As Dictionary(Of Long, Integer))
        Dim c As Integer
        If hand.Total >= 17 And (Not hand.Soft Or hand.Total >= StandOnSoft) Then
            If Not index.ContainsKey(HandKey(hand)) Then
                index.Add(HandKey(hand), dealer.Count)
                dealer.Add(New BJCADealerHandClass)
                dealer(dealer.Count - 1).Hand.Copy(hand)
            End If
            dealer(index(HandKey(hand))).Multiplier(upcard) += 1
        Else
            For c = 1 To 10
                If HandCanTake(hand, c) Then
                    hand.Deal(c)
                    AddDealerHands(hand, upcard, dealer, index)
                    hand.Undeal(c)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets each hand's allowed plays by upcard (PAllowed, D/R Pre/Postallowed; R is 0 or the
    ''' surrender type, 1 late or 2 early), copies them into the four strategies, and marks the
    ''' hands whose double (DoubleNeeded) and surrender (SurrenderNeeded) EVs are needed. With
    ''' postsplit the hands are taken as hands after a split.
    ''' </summary>
    Private Sub ApplyRulesStrat(ByVal rules As BJCARulesClass, ByVal postsplit As Boolean)
        Dim i, uc, p, surr As Integer
        Dim hand As BJCAHandClass
        Dim dTable As Boolean
        Dim cStrat As BJCAStrategyClass

        Select Case SurrType
            Case "Late" : surr = 1
            Case "Early" : surr = 2
            Case Else : surr = 0
        End Select

        ReDim DoubleNeeded(NumPHands, 10)
        ReDim SurrenderNeeded(NumPHands, 10)
        For i = 1 To NumPHands
            hand = PlayerHands(i).Hand
            If hand.NumCards > 1 Then
                dTable = rules.DoubleTable(hand.Total, IIf(hand.Soft, 0, 1))
                For uc = 1 To 10
                    If UCAllowed(uc) Then
                        PlayerHands(i).PAllowed(uc) = False
                        If hand.NumCards = 2 Then
                            For p = 1 To 10
                                If hand.Cards(p) = 2 AndAlso SplitIndex(p, uc) = i Then PlayerHands(i).PAllowed(uc) = True
                            Next
                        End If
                        PlayerHands(i).DPreallowed(uc) = dTable And (hand.NumCards = 2 Or DAN) And Not hand.IsBJ
                        PlayerHands(i).DPostallowed(uc) = DAS And dTable And (hand.NumCards = 2 Or DAN)
                        If (hand.NumCards = 2 Or SAN) And Not hand.IsBJ Then PlayerHands(i).RPreallowed(uc) = surr Else PlayerHands(i).RPreallowed(uc) = 0
                        If SAS And (hand.NumCards = 2 Or SAN) Then PlayerHands(i).RPostallowed(uc) = surr Else PlayerHands(i).RPostallowed(uc) = 0
                        If postsplit Then
                            PlayerHands(i).DPreallowed(uc) = PlayerHands(i).DPostallowed(uc)
                            PlayerHands(i).RPreallowed(uc) = PlayerHands(i).RPostallowed(uc)
                            PlayerHands(i).PAllowed(uc) = PlayerHands(i).PAllowed(uc) And SPL > 1
                        End If
                    End If
                Next
            End If
        Next

        ' The double EV is needed for each allowed double and, with redoubling or rescue, for the
        ' hands a double can lead to (their DStrat); rescue also needs their surrender EV.
        Dim depth(NumPHands, 10) As Integer
        For i = 1 To NumPHands
            If PlayerHands(i).Hand.NumCards > 1 Then
                For uc = 1 To 10
                    If UCAllowed(uc) Then
                        If PlayerHands(i).DPreallowed(uc) Then
                            DoubleNeeded(i, uc) = True
                            If RDA Or DDR Then MarkDoubledHands(i, uc, 1, RDA, depth)
                        End If
                        If PlayerHands(i).DPostallowed(uc) And (RDAPS Or DDRPS) Then MarkDoubledHands(i, uc, 1, RDAPS, depth)
                        If PlayerHands(i).RPreallowed(uc) > 0 Then SurrenderNeeded(i, uc) = True
                    End If
                Next
            End If
        Next

        For Each cStrat In New BJCAStrategyClass() {Opt, TD, TC, Forced}
            For i = 0 To NumPHands
                For uc = 1 To 10
                    If UCAllowed(uc) And PlayerHands(i).Hand.NumCards > 1 Then
                        cStrat.HandEVs(i).SPreallowed(uc) = True
                        cStrat.HandEVs(i).HPreallowed(uc) = True
                        cStrat.HandEVs(i).DPreallowed(uc) = PlayerHands(i).DPreallowed(uc)
                        cStrat.HandEVs(i).RPreallowed(uc) = PlayerHands(i).RPreallowed(uc)
                        cStrat.HandEVs(i).PAllowed(uc) = PlayerHands(i).PAllowed(uc)
                        cStrat.HandEVs(i).SPostallowed(uc) = True
                        cStrat.HandEVs(i).HPostallowed(uc) = True
                        cStrat.HandEVs(i).DPostallowed(uc) = PlayerHands(i).DPostallowed(uc)
                        cStrat.HandEVs(i).RPostallowed(uc) = PlayerHands(i).RPostallowed(uc)
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Marks the hands reached by doubling hand index (depth doubles deep) as needing their double
    ''' strategy and surrender EVs; with redoubling allowed, to RDDepth redoubles.
    ''' </summary>
    Private Sub MarkDoubledHands(ByVal index As Integer, ByVal upcard As Integer, ByVal depth As Integer, ByVal redouble As Boolean, ByRef depths(,) As Integer)
        Dim c, h As Integer
        For c = 1 To 10
            h = PlayerHands(index).HitHand(c)
            If h > 0 AndAlso (depths(h, upcard) = 0 Or depth < depths(h, upcard)) Then
                depths(h, upcard) = depth
                DoubleNeeded(h, upcard) = True
                If DDR Or DDRPS Then SurrenderNeeded(h, upcard) = True
                If redouble And depth <= RDDepth Then MarkDoubledHands(h, upcard, depth + 1, redouble, depths)
            End If
        Next
    End Sub

    ''' <summary>
    ''' For an infinite deck, makes OriginalShoe and CurrentShoe scale times shoe, the rules' shoe
    ''' (scale 1 gives it back). The split steps test split hands against these counts, so they run
    ''' on a shoe that no split hand can empty; an infinite deck's draw chances read only the
    ''' proportions. Both shoes must be full.
    ''' </summary>
    Private Sub ScaleInfiniteShoe(ByVal shoe As BJCAShoeClass, ByVal scale As Integer)
        Dim c, s As Integer
        If Not InfiniteDeck Then Return
        OriginalShoe.Reset(shoe)
        For c = 1 To 10
            OriginalShoe.Cards(c) *= scale
            For s = 0 To 3
                OriginalShoe.Suits(c, s) *= scale
            Next
        Next
        OriginalShoe.CardsLeft *= scale
        CurrentShoe.Reset(OriginalShoe)
    End Sub

#End Region

#Region " Hand utilities "

    ' A key for a hand's cards: five bits a rank.
    Private Function HandKey(ByVal hand As BJCAHandClass) As Long
        Dim c As Integer
        Dim key As Long = 0
        For c = 1 To 10
            key = key * 32 + Math.Min(Math.Max(hand.Cards(c), 0), 31)
        Next
        Return key
    End Function

    ' True when card can be added to hand: hard total 21 or less and the original shoe holds it.
    Private Function HandCanTake(ByVal hand As BJCAHandClass, ByVal card As Integer) As Boolean
        Dim hardTotal As Integer = hand.Total
        If hand.Soft Then hardTotal -= 10
        If hardTotal + card > 21 Then Return False
        If InfiniteDeck Then Return OriginalShoe.Cards(card) > 0
        Return hand.Cards(card) < OriginalShoe.Cards(card)
    End Function

    ' True when shoe holds every card of hand (an infinite deck: every rank of it).
    Private Function HandInShoe(ByVal hand As BJCAHandClass, ByVal shoe As BJCAShoeClass) As Boolean
        Dim c As Integer
        For c = 1 To 10
            If hand.Cards(c) > 0 Then
                If InfiniteDeck Then
                    If OriginalShoe.Cards(c) <= 0 Then Return False
                ElseIf hand.Cards(c) > shoe.Cards(c) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Index in PlayerHands of the hand with the same cards, 0 when there is none.
    ''' </summary>
    Public Function FindPlayerHand(ByVal hand As BJCAHandClass) As Integer
        Dim index As Integer
        If PlayerHandsIndex.TryGetValue(HandKey(hand), index) Then
            If PlayerHands(index).Hand.SameAs(hand) Then Return index
        End If
        Return 0
    End Function

    ' A player card: into CurrentPHand, out of CurrentShoe.
    Private Sub DealPCard(ByVal card As Integer)
        CurrentPHand.Deal(card)
        CurrentShoe.Deal(card, 1)
    End Sub

    Private Sub UndealPCard(ByVal card As Integer)
        CurrentPHand.Undeal(card)
        CurrentShoe.Undeal(card, 1)
    End Sub

    ' A dealer card: out of CurrentShoe.
    Private Sub DealDCard(ByVal card As Integer)
        CurrentShoe.Deal(card, 1)
    End Sub

    Private Sub UndealDCard(ByVal card As Integer)
        CurrentShoe.Undeal(card, 1)
    End Sub

    ''' <summary>
    ''' Probability of drawing the cards of hand in one given order from the original shoe less
    ''' the cards of removed and k more cards, times scale.
    ''' </summary>
    Private Function GetHandProb(ByVal removed As BJCAHandClass, ByVal hand As BJCAHandClass, ByVal k As Integer, ByVal scale As Double) As Double
        Dim c, j, n As Integer
        Dim prob As Double = scale
        n = removed.NumCards + k
        For c = 1 To 10
            For j = 0 To hand.Cards(c) - 1
                prob = prob * BJHandNumerator(c, Math.Min(removed.Cards(c) + j, 100), 1) / BJHandDivisor(Math.Min(n, 100), 1)
                If prob = 0 Then Return 0
                n += 1
            Next
        Next
        Return prob
    End Function

    ''' <summary>
    ''' Stand EV, push probability (ties that pay 0) and the EV against a dealer blackjack
    ''' (BJStandEV) of a player total, from evs.DealerProbs(upcard, 0..4). probBJ is the part of
    ''' the dealer's 21 that is a blackjack, which beats the player's 21.
    ''' </summary>
    Private Function GetHandEV(ByVal total As Integer, ByVal evs As BJCAHandEVsClass, ByVal upcard As Integer, ByVal probBJ As Double) As BJCAHandEVsClass
        Dim i As Integer
        Dim p, ev, push As Double
        Dim result As New BJCAHandEVsClass

        If total > 21 Then
            result.StandEV(upcard) = -1
            result.BJStandEV(upcard) = -1
            Return result
        End If
        ev = 1
        For i = 0 To 4
            p = evs.DealerProbs(upcard, i)
            ev -= p            'not a dealer bust
            If total > 17 + i Or (total = 21 And P21AutoWin) Then
                ev += p
            ElseIf total < 17 + i Then
                ev -= p
            Else
                ev += PDTies(17 + i) * p
                If PDTies(17 + i) = 0 Then push += p
            End If
        Next
        If total = 21 And P21AutoWin Then
            result.BJStandEV(upcard) = 1
        Else
            ' The dealer's blackjacks counted as ties at 21 are losses
            ev -= probBJ * (1 + PDTies(21))
            If PDTies(21) = 0 Then push -= probBJ
            result.BJStandEV(upcard) = -1
        End If
        result.StandEV(upcard) = ev
        result.StandPushEV(upcard) = push
        Return result
    End Function

    ''' <summary>
    ''' True when CurrentShoe holds every card of hand.
    ''' </summary>
    Private Function HandPossible(ByVal hand As BJCAHandClass) As Boolean
        Return HandInShoe(hand, CurrentShoe)
    End Function

    ''' <summary>
    ''' True when n more of card can be drawn from CurrentShoe.
    ''' </summary>
    Private Function MultiCardPossible(ByVal card As Integer, ByVal n As Integer) As Boolean
        If InfiniteDeck Then Return OriginalShoe.Cards(card) > 0
        Return CurrentShoe.Cards(card) >= n
    End Function

    ''' <summary>
    ''' The value given that no pair card is drawn, from the value uchValue of the state before
    ''' the draw, the value chValue given a pair card, and the chance p of a pair card.
    ''' </summary>
    Private Function ConditionalValue(ByVal uchValue As Double, ByVal chValue As Double, ByVal p As Double) As Double
        If p >= 1 Then Return 0
        Return (uchValue - p * chValue) / (1 - p)
    End Function

    ' CardProb for a finite shoe: the chance of card from CurrentShoe, given no dealer blackjack
    ' when the dealer checks upcard 1 or 10.
    Private Function CardProbShoe(ByVal card As Integer, ByVal upcard As Integer) As Double
        Dim n, bjCard, nBJ As Integer
        Dim total As Double = CurrentShoe.CardsLeft
        n = CurrentShoe.Cards(card)
        If n <= 0 Or total <= 0 Then Return 0
        If upcard = 1 And CheckAce Then
            bjCard = 10
        ElseIf upcard = 10 And CheckTen Then
            bjCard = 1
        Else
            Return n / total
        End If
        nBJ = CurrentShoe.Cards(bjCard)
        If nBJ <= 0 Or total <= 1 Or nBJ >= total Then Return n / total
        If card = bjCard Then nBJ -= 1
        Return n / total * (1 - nBJ / (total - 1)) / (1 - CurrentShoe.Cards(bjCard) / total)
    End Function

    ' CardProb for an infinite deck: the proportion of card, whatever has been dealt.
    Private Function CardProbInfinite(ByVal card As Integer, ByVal upcard As Integer) As Double
        Return OriginalShoe.Cards(card) / OriginalShoe.CardsLeft
    End Function

#End Region

End Class
