' BJCA: the split computation, the suited hands, the forced rules and the n-card strategy.
Partial Public Class BJCA

#Region " Splits "

    ''' <summary>
    ''' Post-split play (1 stand, 2 double, 4 hit, 5 surrender) of pHand, a hand split from
    ''' paircard, against upcard, from a strategy code: the play the code names where cStrat allows
    ''' it after the split, else the code's fallback. A split code gives the play it names for when
    ''' the hand is not split. Split aces hit, double and surrender only with HSA, DSA and SSA.
    ''' </summary>
    Private Function GetPostSplitStrat(ByVal strat As Integer, ByVal paircard As Integer, ByVal upcard As Integer, ByRef cStrat As BJCAStrategyClass, ByVal pHand As BJCAPlayerHandClass) As Integer
        Dim index, play As Integer
        Dim canD, canR, canH As Boolean

        index = FindPlayerHand(pHand.Hand)
        canD = DAS And (paircard <> 1 Or DSA) And cStrat.HandEVs(index).DPostallowed(upcard)
        canR = SAS And (paircard <> 1 Or SSA) And cStrat.HandEVs(index).RPostallowed(upcard) > 0
        canH = (paircard <> 1 Or HSA) And cStrat.HandEVs(index).HPostallowed(upcard)

        Select Case strat
            Case JBJCAStratEVs.JDbl, JBJCAStratEVs.JSplitDbl
                If canD Then play = 2 Else play = 4
            Case JBJCAStratEVs.JRD
                If canD Then play = 2 Else play = 1
            Case JBJCAStratEVs.JHit, JBJCAStratEVs.JSplitHit
                play = 4
            Case JBJCAStratEVs.JRHit, JBJCAStratEVs.JSplitSurr
                If canR Then play = 5 Else play = 4
            Case JBJCAStratEVs.JRStand, JBJCAStratEVs.JRSur
                If canR Then play = 5 Else play = 1
            Case Else
                play = 1
        End Select
        If play = 4 And Not canH Then
            play = 1
        ElseIf play = 1 And Not cStrat.HandEVs(index).SPostallowed(upcard) And canH Then
            play = 4
        End If
        Return play
    End Function

    ''' <summary>
    ''' Split preparation: the split hand states and rounds for SPL, the card probabilities of the
    ''' states (SplitProbs) and of the rounds (SplitRoundProbs), the split blackjacks, and fresh
    ''' split accumulators for the strategies to compute. CurrentShoe must be the full shoe and
    ''' CurrentPHand empty.
    ''' </summary>
    Private Sub InitializeSplits()
        Dim n, P, H, r, k As Integer
        ' Split hand state n: NP more pair cards out of the shoe, NN other cards drawn that are
        ' known not to be the pair card. A state with NN > 0 comes from state UCH (one NN less) and
        ' state CH (one NN less, one NP more). Round 1 (one split) uses state 0, round 2 adds 1, 3
        ' and 4, round 3 adds 2, 7, 9 and 10; 5, 6 and 8 only feed the others.
        Dim statesNP() As Integer = {0, 1, 2, 0, 1, 3, 4, 2, 3, 1, 2}
        Dim statesNN() As Integer = {0, 0, 0, 1, 1, 0, 0, 1, 1, 2, 2}
        Dim firstRound() As Integer = {1, 2, 3, 2, 2, 0, 0, 3, 0, 3, 3}
        ' The hands of each round shape, as ComputeSplitEVs weighs them: round, shape, then for
        ' each kind of hand its state, 0 = unconditioned (EVx) or 1 = first card not the pair card
        ' (EVN), and the number of such hands.
        Dim shapes()() As Integer = { _
            New Integer() {1, 1, 0, 0, 2}, _
            New Integer() {2, 1, 0, 1, 1, 3, 1, 1}, New Integer() {2, 2, 1, 0, 3}, New Integer() {2, 3, 0, 1, 1, 4, 0, 2}, _
            New Integer() {3, 1, 0, 1, 1, 3, 1, 1}, New Integer() {3, 2, 1, 1, 1, 4, 1, 1, 9, 1, 1}, _
            New Integer() {3, 3, 0, 1, 1, 4, 1, 1, 9, 1, 1}, New Integer() {3, 4, 2, 0, 4}, _
            New Integer() {3, 5, 1, 1, 1, 7, 0, 3}, New Integer() {3, 6, 0, 1, 1, 7, 0, 3}, _
            New Integer() {3, 7, 1, 1, 1, 4, 1, 1, 10, 0, 2}, New Integer() {3, 8, 0, 1, 1, 4, 1, 1, 10, 0, 2}}

        Select Case SPL
            Case 1
                NSplitHands = 0
            Case 2
                NSplitHands = 4
            Case Else
                NSplitHands = 10
        End Select
        ReDim NPxHands(NSplitHands)
        ReDim SplitCalcHands(NSplitHands + 1)
        NSplitCalcs = 0
        For n = 0 To NSplitHands
            NPxHands(n) = New BJCANPxClass
            NPxHands(n).NP = statesNP(n)
            NPxHands(n).NN = statesNN(n)
            NPxHands(n).Name = CStr(statesNP(n)) & "P" & CStr(statesNN(n)) & "N"
            For r = 1 To 3
                NPxHands(n).Used(r) = firstRound(n) > 0 And firstRound(n) <= r
            Next
            If statesNN(n) = 0 Then
                NSplitCalcs = NSplitCalcs + 1
                SplitCalcHands(NSplitCalcs) = n
            Else
                For k = 0 To n - 1
                    If statesNN(k) = statesNN(n) - 1 And statesNP(k) = statesNP(n) Then NPxHands(n).UCH = k
                    If statesNN(k) = statesNN(n) - 1 And statesNP(k) = statesNP(n) + 1 Then NPxHands(n).CH = k
                Next
            End If
        Next

        ReDim NRounds(3)
        NRounds(1) = 1 : NRounds(2) = 3 : NRounds(3) = 8
        SplitRounds = New BJCASplitRoundsClass
        For Each shape As Integer() In shapes
            For k = 2 To shape.Length - 1 Step 3
                SplitRounds.Hands(shape(0), shape(1), shape(k), shape(k + 1)) = shape(k + 2)
            Next
        Next

        ReDim SplitProbs(10, 10)
        ReDim SplitRoundProbs(10, 10)
        For P = 1 To 10
            For H = 1 To 10
                If SplitIndex(P, H) > 0 Then SplitRoundProbs(P, H) = New BJCASplitRoundProbsClass
            Next
        Next
        ComputeSplitHandProbs()
        ComputeSplitRoundProbs()
        ' An ace and a ten after a split paid as a blackjack (BJSplitAces, BJSplitTens): their
        ' stand EVs are kept, as done, by the split passes.
        ComputeSplitBlackjack()

        For Each cStrat As BJCAStrategyClass In New BJCAStrategyClass() {Opt, TD, TC, Forced}
            If cStrat.ComputeStrat Then InitializeStrategySplitStates(cStrat)
        Next
    End Sub

    ''' <summary>
    ''' Split EV of the pair of paircard against upcard under cStrat: puts the shoe in the split
    ''' state (one pair card in the hand, the other and the upcard out of the shoe), computes the
    ''' split hand EVs and the EVs of 1 to SPL splits, and stores them in HandEVs(SplitIndex).SPLEV
    ''' and SplitEV (aces resplit only with SMA). CurrentPHand must be empty and the shoe full.
    ''' </summary>
    Private Sub ComputeSplit(ByRef cStrat As BJCAStrategyClass, ByVal paircard As Integer, ByVal upcard As Integer)
        Dim J, n, c, K, pIndex As Integer

        ' The accumulators add up, so each computation starts from a fresh object.
        cStrat.SplitStateEVs(paircard, upcard) = New BJCASplitStateStrategyClass
        ' The two-card split hands may hold split data from before this strategy was computed.
        For c = 1 To 10
            K = PlayerHands(PlayerHands(0).HitHand(paircard)).HitHand(c)
            If K > 0 Then
                pIndex = PlayerHands(K).PairIndex(paircard)
                For n = 1 To NSplitCalcs
                    If Not PlayerHands(K).SplitEVs(pIndex, SplitCalcHands(n)) Is Nothing And cStrat.HandEVs(K).SplitData(pIndex, SplitCalcHands(n)) Is Nothing Then
                        cStrat.HandEVs(K).SplitData(pIndex, SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                    End If
                Next
            End If
        Next

        DealPCard(paircard)
        CurrentShoe.Deal(paircard, 1)
        DealDCard(upcard)
        ComputeSplitHandsEV(cStrat, paircard, upcard)
        ComputeSplitEVs(cStrat, paircard, upcard)
        UndealDCard(upcard)
        CurrentShoe.Undeal(paircard, 1)
        UndealPCard(paircard)

        J = SplitIndex(paircard, upcard)
        For n = 1 To SPL
            If paircard = 1 And Not SMA Then
                cStrat.HandEVs(J).SPLEV(upcard, n) = cStrat.SplitStateEVs(paircard, upcard).SPL(1)
            Else
                cStrat.HandEVs(J).SPLEV(upcard, n) = cStrat.SplitStateEVs(paircard, upcard).SPL(n)
            End If
        Next
        cStrat.HandEVs(J).SplitEV(upcard) = cStrat.HandEVs(J).SPLEV(upcard, SPL)
    End Sub

    ''' <summary>
    ''' Hit EV (in StandEV) of split hand handIndex, in split state splitHand of paircard against
    ''' upcard, whose first drawn card was card. Each hand drawn to is played by its post-split
    ''' play. At depth 1, against an ace or ten the dealer does not check under BBO, OBBO or AOBBO,
    ''' BBOEV, OBBOEV and CEV hold the values ComputeSplitHandsEV keeps for a hand that hits.
    ''' CurrentPHand holds the hand and the shoe is in the split state with the upcard out.
    ''' </summary>
    Private Function ComputeSplitHitHandEV(ByRef cStrat As BJCAStrategyClass, ByVal paircard As Integer, ByVal upcard As Integer, ByVal splitHand As Integer, ByVal handIndex As Integer, ByVal card As Integer, ByVal depth As Integer) As BJCASplitHandEVsClass
        Dim Result As New BJCASplitHandEVsClass
        Dim newCard, hitIndex, dCard, dIndex As Integer
        Dim p, pd, ev, hitEV, pBJ As Double

        hitEV = 0
        For newCard = 1 To 10
            p = CardProb(newCard, upcard)
            If p > 0 Then
                hitIndex = PlayerHands(handIndex).HitHand(newCard)
                If hitIndex = 0 Then
                    hitEV = hitEV - p
                Else
                    DealPCard(newCard)
                    MakeSplitData(cStrat, hitIndex, paircard, splitHand)
                    Select Case GetSplitHandPlay(cStrat, paircard, upcard, hitIndex)
                        Case 2
                            ev = 0
                            For dCard = 1 To 10
                                pd = CardProb(dCard, upcard)
                                If pd > 0 Then
                                    dIndex = PlayerHands(hitIndex).HitHand(dCard)
                                    If dIndex = 0 Then
                                        ev = ev - pd
                                    Else
                                        DealPCard(dCard)
                                        If RDAPS Or DDRPS Then
                                            ev = ev + pd * ComputeSplitDoubleCardEV(dIndex, upcard, 1).DStratEV(upcard)
                                        Else
                                            MakeSplitData(cStrat, dIndex, paircard, splitHand)
                                            ev = ev + pd * GetSplitStandEV(paircard, upcard, splitHand, dIndex)
                                        End If
                                        UndealPCard(dCard)
                                    End If
                                End If
                            Next dCard
                            ev = 2 * ev
                        Case 4
                            ev = ComputeSplitHitHandEV(cStrat, paircard, upcard, splitHand, hitIndex, card, depth + 1).StandEV(upcard)
                            cStrat.HandEVs(hitIndex).SplitData(PlayerHands(hitIndex).PairIndex(paircard), splitHand).HitEV(upcard) = ev
                        Case 5
                            ev = ComputeSurrenderHand(CurrentShoe.Hand, cStrat.HandEVs(hitIndex).RPostallowed(upcard), upcard).SurrEV(upcard)
                        Case Else
                            ev = GetSplitStandEV(paircard, upcard, splitHand, hitIndex)
                    End Select
                    UndealPCard(newCard)
                    hitEV = hitEV + p * ev
                End If
            End If
        Next newCard

        Result.StandEV(upcard) = hitEV
        If depth = 1 And (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not CheckAce Or upcard = 10 And Not CheckTen) Then
            ' A hand that hits is never resolved before the dealer's blackjack shows.
            pBJ = SplitProbs(paircard, upcard).PBJ(splitHand, card)
            Result.BBOEV(upcard) = hitEV + pBJ
            Result.OBBOEV(upcard) = hitEV
            If pBJ < 1 Then Result.CEV(upcard) = (hitEV + pBJ) / (1 - pBJ)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Post-split analogue of ComputeDoubleCardEV: the value (DStratEV) of hand index, reached by
    ''' the card of a double after a split, by its DStrat: redouble (RDAPS, up to RDDepth), rescue
    ''' (DDRPS) or stand in the split state. BJStandEV = 1 marks a value a dealer blackjack does not
    ''' take. The card is in CurrentPHand and the upcard out of the shoe.
    ''' </summary>
    Private Function ComputeSplitDoubleCardEV(ByVal index As Integer, ByVal upcard As Integer, ByVal depth As Integer) As BJCAHandEVsClass
        Dim totalEV As New BJCAHandEVsClass
        Dim standEVs As BJCAHandEVsClass
        Dim newCard, hitIndex, dstrat As Integer
        Dim p As Double

        dstrat = PlayerHands(index).HandEVs.DStrat(upcard)
        If dstrat = 2 And (Not RDAPS Or depth > RDDepth) Then dstrat = 1
        If dstrat = 5 And Not DDRPS Then dstrat = 1
        Select Case dstrat
            Case 5
                If DDRType = 2 Then
                    totalEV.DStratEV(upcard) = SurrPays
                    totalEV.BJStandEV(upcard) = 1
                Else
                    totalEV.DStratEV(upcard) = PlayerHands(index).HandEVs.SurrEV(upcard)
                End If
            Case 2
                For newCard = 1 To 10
                    p = CardProb(newCard, upcard)
                    If p > 0 Then
                        hitIndex = PlayerHands(index).HitHand(newCard)
                        If hitIndex > 0 Then
                            DealPCard(newCard)
                            totalEV.DStratEV(upcard) = totalEV.DStratEV(upcard) + 2 * p * ComputeSplitDoubleCardEV(hitIndex, upcard, depth + 1).DStratEV(upcard)
                            UndealPCard(newCard)
                        Else
                            totalEV.DStratEV(upcard) = totalEV.DStratEV(upcard) - 2 * p
                        End If
                    End If
                Next newCard
            Case Else
                CurrentShoe.Undeal(upcard, 1)
                CurrentShoe.Hand.Total = PlayerHands(index).Hand.Total
                standEVs = ComputeStandHand(CurrentShoe.Hand, upcard, upcard, False)
                CurrentShoe.Deal(upcard, 1)
                totalEV.DStratEV(upcard) = standEVs.StandEV(upcard)
                If PlayerHands(index).Hand.Total = 21 And P21AutoWin Then totalEV.BJStandEV(upcard) = 1
        End Select
        Return totalEV
    End Function

    ' Creates the split EVs of hand index for the pair card and split state, and the split data of
    ' Opt and cStrat, where they are missing.
    Private Sub MakeSplitData(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal paircard As Integer, ByVal splitHand As Integer)
        Dim pIndex As Integer = PlayerHands(index).PairIndex(paircard)
        If PlayerHands(index).SplitEVs(pIndex, splitHand) Is Nothing Then
            PlayerHands(index).SplitEVs(pIndex, splitHand) = New BJCAHandEVsClass
            Opt.HandEVs(index).SplitData(pIndex, splitHand) = New BJCAHandStrategyEVsClass
        End If
        If cStrat.HandEVs(index).SplitData(pIndex, splitHand) Is Nothing Then
            cStrat.HandEVs(index).SplitData(pIndex, splitHand) = New BJCAHandStrategyEVsClass
        End If
    End Sub

    ' The post-split play of split hand index as ComputeSplitHandsEV chooses it (a forced post-split
    ' play, the hand's own code when NCardsCD > 1, else the code of its total), recorded in
    ' ForcedPostStrat when not forced.
    Private Function GetSplitHandPlay(ByRef cStrat As BJCAStrategyClass, ByVal paircard As Integer, ByVal upcard As Integer, ByVal index As Integer) As Integer
        Dim play As Integer
        If cStrat.HandEVs(index).PostForced(upcard) Then
            Return GetPostSplitStrat(cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard), paircard, upcard, cStrat, PlayerHands(index))
        ElseIf cStrat.NCardsCD > 1 Then
            play = GetPostSplitStrat(cStrat.HandEVs(index).EVs.Strat(upcard), paircard, upcard, cStrat, PlayerHands(index))
        Else
            play = GetPostSplitStrat(cStrat.StratTD(PlayerHands(index).Hand.Total, CInt(PlayerHands(index).Hand.Soft) + 1).Strat(upcard), paircard, upcard, cStrat, PlayerHands(index))
        End If
        cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = play
        Return play
    End Function

    ' Stand EV (bonus included) of split hand index, in CurrentPHand, in split state splitHand of
    ' paircard against upcard (out of the shoe), kept in its SplitEVs as ComputeSplitHandsEV keeps
    ' it (recomputed under P21AutoWin or bonus rules).
    Private Function GetSplitStandEV(ByVal paircard As Integer, ByVal upcard As Integer, ByVal splitHand As Integer, ByVal index As Integer) As Double
        Dim sEVs As BJCAHandEVsClass = PlayerHands(index).SplitEVs(PlayerHands(index).PairIndex(paircard), splitHand)
        Dim CHEVs As BJCAHandEVsClass
        Dim NPHand As BJCAPlayerHandClass
        Dim TValue As Double

        If Not sEVs.StandDone(upcard) Or P21AutoWin Or BonusRuleOn Then
            CurrentShoe.Undeal(upcard, 1)
            CurrentShoe.Hand.Total = CurrentPHand.Total
            CHEVs = ComputeStandHand(CurrentShoe.Hand, upcard, upcard, False)
            sEVs.StandEV(upcard) = CHEVs.StandEV(upcard)
            sEVs.BJStandEV(upcard) = CHEVs.BJStandEV(upcard)
            sEVs.BonusEV(upcard) = 0
            If BonusRuleOn Then
                NPHand = New BJCAPlayerHandClass
                NPHand.Hand.Copy(PlayerHands(index).Hand)
                NPHand.HandEVs.StandEV(upcard) = CHEVs.StandEV(upcard)
                NPHand.HandEVs.BJStandEV(upcard) = CHEVs.BJStandEV(upcard)
                TValue = 0
                If upcard = 1 And Not CheckAce Then
                    TValue = BJHandNumerator(10, CurrentShoe.Hand.Cards(10), 1) / BJHandDivisor(CurrentShoe.Hand.NumCards + 1, 1)
                ElseIf upcard = 10 And Not CheckTen Then
                    TValue = BJHandNumerator(1, CurrentShoe.Hand.Cards(1), 1) / BJHandDivisor(CurrentShoe.Hand.NumCards + 1, 1)
                End If
                CHEVs = ApplyBonusRulesNonSuitedHand(NPHand, upcard, TValue, True, False)
                sEVs.StandEV(upcard) = CHEVs.StandEV(upcard)
                sEVs.BonusEV(upcard) = CHEVs.BonusEV(upcard)
                sEVs.BJStandEV(upcard) = CHEVs.BJStandEV(upcard)
            End If
            CurrentShoe.Deal(upcard, 1)
            sEVs.StandDone(upcard) = True
        End If
        Return sEVs.StandEV(upcard) + sEVs.BonusEV(upcard)
    End Function

#End Region

#Region " Suited hands "

    ''' <summary>
    ''' Lists the hands a suited bonus pays on (SuitedBonusHands, also put in SuitedHandsList): the
    ''' blackjack under a suited blackjack bonus, and each hand of two or more cards a switched-on
    ''' pre-split suited bonus rule matches, with its suited stand EVs by the last such rule.
    ''' </summary>
    Private Sub EnumSuitedBonusHandList()
        Dim i, j, rule, uc, s As Integer
        Dim bjprob As Double
        Dim res As BJCASuitedBonusEVClass

        NSuitedBonusHands = 0
        NSuitedHands = 0
        ReDim SuitedBonusHands(NumPHands)
        ReDim SuitedHandsList(NumPHands)
        ApplyBJSuitedBonuses()

        If BonusRuleOn Then
            For i = 1 To NumPHands
                If PlayerHands(i).Hand.NumCards > 1 And Not PlayerHands(i).Hand.IsBJ Then
                    rule = -1
                    For j = 0 To BonusRulesList.NumRules - 1
                        If BonusRulesList.L(j).RuleOn And BonusRulesList.L(j).Suited And BonusRulesList.L(j).PreSplit AndAlso BonusRuleMatchesHand(BonusRulesList.L(j), PlayerHands(i).Hand) Then rule = j
                    Next j
                    If rule >= 0 Then
                        NSuitedBonusHands = NSuitedBonusHands + 1
                        SuitedBonusHands(NSuitedBonusHands) = i
                        NSuitedHands = NSuitedHands + 1
                        SuitedHandsList(NSuitedHands) = i
                        PlayerHands(i).SuitedBonusEVs = New BJCASuitedBonusEVClass
                        For uc = 1 To 10
                            If UCAllowed(uc) Then
                                ' The dealer's blackjack chance against an ace or ten, as in
                                ' ApplyBonusRulesPreSuited.
                                bjprob = 1
                                If uc = 1 Then
                                    bjprob = BJHandNumerator(10, PlayerHands(i).Hand.Cards(10), 1) / BJHandDivisor(PlayerHands(i).Hand.NumCards + 1, 1)
                                ElseIf uc = 10 Then
                                    bjprob = BJHandNumerator(1, PlayerHands(i).Hand.Cards(1), 1) / BJHandDivisor(PlayerHands(i).Hand.NumCards + 1, 1)
                                End If
                                res = ApplyBonusRuleSuitedHand(rule, PlayerHands(i), uc, bjprob)
                                For s = 0 To 3
                                    PlayerHands(i).SuitedBonusEVs.SuitedStandEV(uc, s) = res.SuitedStandEV(uc, s)
                                    PlayerHands(i).SuitedBonusEVs.SuitedStandBJEV(uc, s) = res.SuitedStandBJEV(uc, s)
                                    PlayerHands(i).SuitedBonusEVs.SuitedBonusEV(uc, s) = res.SuitedBonusEV(uc, s)
                                Next s
                            End If
                        Next uc
                    End If
                End If
            Next i
        End If
    End Sub

    ' True when a bonus rule's hand test matches hand, as in ApplyBonusRulesNonSuitedHand.
    Private Function BonusRuleMatchesHand(ByVal rule As BJCABonusRulesClass, ByVal hand As BJCAHandClass) As Boolean
        If rule.UseSpecificHand Then
            Return (rule.ExactMatch And hand.SameAs(rule.Hand)) Or (Not rule.ExactMatch And hand.Includes(rule.Hand))
        End If
        Return (hand.Total = rule.Hand.Total Or rule.Hand.Total = 0) AndAlso (Not rule.HardSoftOnly Or rule.Hand.Soft = hand.Soft) _
            AndAlso (rule.Hand.NumCards = 0 Or rule.Hand.NumCards = hand.NumCards Or (rule.OrLess And hand.NumCards <= rule.Hand.NumCards) Or (rule.OrMore And hand.NumCards >= rule.Hand.NumCards))
    End Function

    ''' <summary>
    ''' Adds to SuitedHandsList the hands of two or more cards that can draw to a suited bonus hand,
    ''' their suited stand EVs being their plain ones.
    ''' </summary>
    Private Sub EnumSuitedHandList()
        Dim i, k, b, uc, s As Integer

        For k = 1 To NSuitedBonusHands
            b = SuitedBonusHands(k)
            For i = 1 To NumPHands
                If PlayerHands(i).SuitedBonusEVs Is Nothing AndAlso PlayerHands(i).Hand.NumCards > 1 AndAlso PlayerHands(i).Hand.NumCards < PlayerHands(b).Hand.NumCards AndAlso PlayerHands(b).Hand.Includes(PlayerHands(i).Hand) Then
                    NSuitedHands = NSuitedHands + 1
                    SuitedHandsList(NSuitedHands) = i
                    PlayerHands(i).SuitedBonusEVs = New BJCASuitedBonusEVClass
                    For uc = 1 To 10
                        For s = 0 To 3
                            PlayerHands(i).SuitedBonusEVs.SuitedStandEV(uc, s) = PlayerHands(i).HandEVs.StandEV(uc)
                            PlayerHands(i).SuitedBonusEVs.SuitedStandBJEV(uc, s) = PlayerHands(i).HandEVs.BJStandEV(uc)
                            PlayerHands(i).SuitedBonusEVs.SuitedBonusEV(uc, s) = PlayerHands(i).HandEVs.BonusEV(uc)
                        Next s
                    Next uc
                End If
            Next i
        Next k
    End Sub

    ''' <summary>
    ''' For each hand of SuitedHandsList (hands of more cards first) and allowed upcard: the hit EV
    ''' and the play of the hand suited in each suit, then its net EVs over suited and plain hands
    ''' (SuitedNetEV, SuitedNetBJEV), the plain hands played by cStrat.
    ''' </summary>
    Private Sub ComputeSuitedHandNetEVs(ByRef cStrat As BJCAStrategyClass)
        Dim n, k, i, uc, s, c, h As Integer
        Dim p, q, hitEV, nextEV, prob, net, netBJ As Double
        Dim sEVs, res As BJCASuitedBonusEVClass

        For n = 21 To 2 Step -1
            For k = 1 To NSuitedHands
                i = SuitedHandsList(k)
                If PlayerHands(i).Hand.NumCards = n Then
                    sEVs = PlayerHands(i).SuitedBonusEVs
                    For uc = 1 To 10
                        If UCAllowed(uc) And CardProb(uc, 0) > 0 Then
                            For s = 0 To 3
                                If PlayerHands(i).HandEVs.SuitedPossible(uc, s) And Not PlayerHands(i).Hand.IsBJ Then
                                    ' The hand's cards, all of suit s, and the upcard leave the shoe.
                                    If Not InfiniteDeck Then
                                        For c = 1 To 10
                                            If PlayerHands(i).Hand.Cards(c) > 0 Then CurrentShoe.DealSuited(c, s, PlayerHands(i).Hand.Cards(c))
                                        Next c
                                    End If
                                    DealDCard(uc)
                                    hitEV = 0
                                    For c = 1 To 10
                                        p = CardProb(c, uc)
                                        If p > 0 Then
                                            h = PlayerHands(i).HitHand(c)
                                            If h = 0 Then
                                                hitEV = hitEV - p
                                            Else
                                                ' A card of suit s keeps the hand suited.
                                                q = 0
                                                If CurrentShoe.Cards(c) > 0 Then q = CurrentShoe.Suits(c, s) / CurrentShoe.Cards(c)
                                                nextEV = cStrat.HandEVs(h).EVs.StratEV(uc)
                                                If Not PlayerHands(h).SuitedBonusEVs Is Nothing Then
                                                    nextEV = (1 - q) * nextEV + q * PlayerHands(h).SuitedBonusEVs.SuitedStratEV(uc, s)
                                                End If
                                                hitEV = hitEV + p * nextEV
                                            End If
                                        End If
                                    Next c
                                    UndealDCard(uc)
                                    CurrentShoe.Reset(OriginalShoe)
                                    sEVs.SuitedHitEV(uc, s) = hitEV
                                End If
                                res = ComputeSuitedStratHand(cStrat, i, uc, s, PlayerHands(i).Hand.IsBJ)
                                sEVs.SuitedStrat(uc, s) = res.SuitedStrat(uc, s)
                                sEVs.SuitedStratEV(uc, s) = res.SuitedStratEV(uc, s)
                                sEVs.SuitedStratBJEV(uc, s) = res.SuitedStratBJEV(uc, s)
                            Next s

                            prob = PlayerHands(i).HandEVs.Prob(uc)
                            If prob > 0 Then
                                net = (prob - PlayerHands(i).HandEVs.SumSuited(uc)) * cStrat.HandEVs(i).EVs.StratEV(uc)
                                netBJ = (prob - PlayerHands(i).HandEVs.SumSuited(uc)) * PlayerHands(i).HandEVs.BJStandEV(uc)
                                For s = 0 To 3
                                    net = net + PlayerHands(i).HandEVs.ProbSuited(uc, s) * sEVs.SuitedStratEV(uc, s)
                                    netBJ = netBJ + PlayerHands(i).HandEVs.ProbSuited(uc, s) * sEVs.SuitedStratBJEV(uc, s)
                                Next s
                                sEVs.SuitedNetEV(uc) = net / prob
                                sEVs.SuitedNetBJEV(uc) = netBJ / prob
                            End If
                        End If
                    Next uc
                End If
            Next k
        Next n
    End Sub

    ''' <summary>
    ''' Best play of hand index suited in suit against upcard, among the plays cStrat allows before
    ''' a split, with its suited stand, bonus and hit EVs (a blackjack stands): SuitedStrat,
    ''' SuitedStratEV and SuitedStratBJEV (the EV against a dealer blackjack).
    ''' </summary>
    Private Function ComputeSuitedStratHand(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal upcard As Integer, ByVal suit As Integer, ByVal isBJ As Boolean) As BJCASuitedBonusEVClass
        Dim Result As New BJCASuitedBonusEVClass
        Dim sEVs As BJCASuitedBonusEVClass = PlayerHands(index).SuitedBonusEVs
        Dim strat As Integer = 1
        Dim bestEV As Double = sEVs.SuitedStandEV(upcard, suit) + sEVs.SuitedBonusEV(upcard, suit)
        Dim hitFirst As Boolean = False

        If Not isBJ Then
            If cStrat.HandEVs(index).HPreallowed(upcard) AndAlso (Not cStrat.HandEVs(index).SPreallowed(upcard) OrElse sEVs.SuitedHitEV(upcard, suit) > bestEV) Then
                hitFirst = True
                strat = 4
                bestEV = sEVs.SuitedHitEV(upcard, suit)
            End If
            If cStrat.HandEVs(index).DPreallowed(upcard) AndAlso PlayerHands(index).HandEVs.DEV(upcard) > bestEV Then
                If hitFirst Then strat = 2 Else strat = 3
                bestEV = PlayerHands(index).HandEVs.DEV(upcard)
            End If
            If cStrat.HandEVs(index).RPreallowed(upcard) > 0 AndAlso PlayerHands(index).HandEVs.SurrEV(upcard) > bestEV Then
                If hitFirst Then strat = 5 Else strat = 6
                bestEV = PlayerHands(index).HandEVs.SurrEV(upcard)
            End If
        End If
        Result.SuitedStrat(upcard, suit) = strat
        Result.SuitedStratEV(upcard, suit) = bestEV
        If strat = 1 Then
            Result.SuitedStratBJEV(upcard, suit) = sEVs.SuitedStandBJEV(upcard, suit)
        Else
            Result.SuitedStratBJEV(upcard, suit) = PlayerHands(index).HandEVs.BJStandEV(upcard)
        End If
        Return Result
    End Function

#End Region

#Region " Forced rules and the n-card strategy "

    ''' <summary>
    ''' Makes the Forced strategy ready to compute: NCardsCD from ForcednCD, the forced flags and
    ''' options reset, then, for each hand and allowed upcard, the codes of the matching rules of
    ''' ForcedTableRulesList (before and after a split as ForcedTablePreSplit and
    ''' ForcedTablePostSplit say; its rules of totals only for hands of more than ForcednCD cards)
    ''' and of ForcedRulesList, a later rule overriding an earlier one, applied through
    ''' ApplyForcedRuleHandUpcard. Split codes are taken only by pairs that split.
    ''' </summary>
    Public Sub ApplyForcedRules()
        Dim i, u, r, pair As Integer

        Forced.NCardsCD = ForcednCD
        ResetForcedRulesHands(Forced)
        For i = 1 To NumPHands
            If PlayerHands(i).Hand.NumCards > 1 Then
                pair = 0
                For r = 1 To 10
                    If PlayerHands(i).Hand.NumCards = 2 And PlayerHands(i).Hand.Cards(r) = 2 Then pair = r
                Next r
                For u = 1 To 10
                    If UCAllowed(u) Then
                        For r = 0 To ForcedTableRulesList.NumRules - 1
                            ' A table of totals holds for hands of more than ForcednCD cards.
                            If ForcedTableRulesList.L(r).UseSpecificHand Or PlayerHands(i).Hand.NumCards > ForcednCD Then
                                MarkForcedRule(ForcedTableRulesList.L(r), i, u, pair, ForcedTablePreSplit, ForcedTablePostSplit)
                            End If
                        Next r
                        For r = 0 To ForcedRulesList.NumRules - 1
                            MarkForcedRule(ForcedRulesList.L(r), i, u, pair, ForcedRulesList.L(r).PreSplit, ForcedRulesList.L(r).PostSplit)
                        Next r
                        ApplyForcedRuleHandUpcard(Forced, i, u)
                    End If
                Next u
            End If
        Next i
    End Sub

    ' Forces the code of rule on hand index against upcard, before and/or after a split, when the
    ' rule is on and matches the hand (pair: rank of a two-card pair, else 0) and the upcard.
    Private Sub MarkForcedRule(ByVal rule As BJCAForcedRulesClass, ByVal index As Integer, ByVal upcard As Integer, ByVal pair As Integer, ByVal preSplit As Boolean, ByVal postSplit As Boolean)
        Dim hand As BJCAHandClass = PlayerHands(index).Hand
        Dim match As Boolean

        If Not rule.RuleOn Or (rule.Upcard <> 0 And rule.Upcard <> upcard) Then Exit Sub
        If rule.Strat >= JBJCAStratEVs.JSplit And rule.Strat <= JBJCAStratEVs.JSplitSurr Then
            If pair = 0 Then Exit Sub
            If SplitIndex(pair, upcard) <> index Then Exit Sub
        End If
        If rule.UseSpecificHand Then
            If rule.ExactMatch Then match = hand.SameAs(rule.Hand) Else match = hand.Includes(rule.Hand)
        Else
            match = (rule.Hand.Total = 0 Or (rule.Hand.Total = hand.Total And rule.Hand.Soft = hand.Soft)) And _
                (rule.Hand.NumCards = 0 Or rule.Hand.NumCards = hand.NumCards Or (rule.OrMore And hand.NumCards >= rule.Hand.NumCards) Or (rule.OrLess And hand.NumCards <= rule.Hand.NumCards))
        End If
        If match Then
            If preSplit Then
                Forced.HandEVs(index).PreForced(upcard) = True
                Forced.HandEVs(index).EVs.Strat(upcard) = rule.Strat
            End If
            If postSplit Then
                Forced.HandEVs(index).PostForced(upcard) = True
                Forced.HandEVs(index).EVs.ForcedPostStrat(upcard) = rule.Strat
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the forced flags and post-split codes of cStrat and gives its hands back the plays the
    ''' rules allow (those of Opt, which is never forced).
    ''' </summary>
    Private Sub ResetForcedRulesHands(ByRef cStrat As BJCAStrategyClass)
        Dim i, u As Integer
        For i = 0 To NumPHands
            For u = 1 To 10
                cStrat.HandEVs(i).PreForced(u) = False
                cStrat.HandEVs(i).PostForced(u) = False
                cStrat.HandEVs(i).EVs.ForcedPostStrat(u) = 0
                cStrat.HandEVs(i).SPreallowed(u) = Opt.HandEVs(i).SPreallowed(u)
                cStrat.HandEVs(i).HPreallowed(u) = Opt.HandEVs(i).HPreallowed(u)
                cStrat.HandEVs(i).DPreallowed(u) = Opt.HandEVs(i).DPreallowed(u)
                cStrat.HandEVs(i).RPreallowed(u) = Opt.HandEVs(i).RPreallowed(u)
                cStrat.HandEVs(i).PAllowed(u) = Opt.HandEVs(i).PAllowed(u)
                cStrat.HandEVs(i).SPostallowed(u) = Opt.HandEVs(i).SPostallowed(u)
                cStrat.HandEVs(i).HPostallowed(u) = Opt.HandEVs(i).HPostallowed(u)
                cStrat.HandEVs(i).DPostallowed(u) = Opt.HandEVs(i).DPostallowed(u)
                cStrat.HandEVs(i).RPostallowed(u) = Opt.HandEVs(i).RPostallowed(u)
            Next u
        Next i
    End Sub

    ''' <summary>
    ''' The n-card strategy: for each total (hard 5 to 21, soft 13 to 21) and allowed upcard, the
    ''' play of the total over the hands of more than ForcednCD cards and, where the best play of
    ''' the hands of one card count differs, that play. Both go into ForcedTableRulesList as rules
    ''' (before and after a split as ForcedTablePreSplit and ForcedTablePostSplit say); the first
    ''' card count that differs shows in Forced.StratTD (NCardStrat, NCardDeviation). The plays come
    ''' from TD's hands when TD is computed, else from Opt's.
    ''' </summary>
    Public Sub ComputeNCardStrat()
        Dim total, soft, u, n, nFirst, baseStrat, strat As Integer
        Dim cStrat As BJCAStrategyClass
        Dim nc As BJCATDStratClass
        Dim same As Boolean
        Dim rule As New BJCAForcedRulesClass
        Dim name As String

        If TD.ComputeStrat Then cStrat = TD Else cStrat = Opt
        Forced.NCardsCD = ForcednCD
        nFirst = Math.Max(2, ForcednCD + 1)
        ForcedTableRulesList.Empty()
        rule.RuleOn = True
        rule.PreSplit = ForcedTablePreSplit
        rule.PostSplit = ForcedTablePostSplit

        For total = 5 To 21
            For soft = 0 To 1
                If soft = 1 Or total > 12 Then
                    For u = 1 To 10
                        Forced.StratTD(total, soft).NCardStrat(u) = 0
                        Forced.StratTD(total, soft).NCardDeviation(u) = ""
                        If UCAllowed(u) Then
                            ' The play of the total: the first card count with hands, and more.
                            baseStrat = 0
                            For n = nFirst To 21
                                nc = ComputeNCardStratEVs(cStrat, total, soft, u, n, True, False, TD.ComputeStrat)
                                If nc.NetProb(u) > 0 Then
                                    baseStrat = nc.Strat(u)
                                    Exit For
                                End If
                            Next n
                            If baseStrat > 0 Then
                                If soft = 0 Then name = "S" Else name = "H"
                                name = name & CStr(total) & " vs " & CStr(u) & " "
                                rule.Hand.Empty()
                                rule.Hand.Total = total
                                rule.Hand.Soft = (soft = 0)
                                If ForcednCD > 1 Then
                                    rule.Hand.NumCards = nFirst
                                    rule.OrMore = True
                                Else
                                    rule.Hand.NumCards = 0
                                    rule.OrMore = False
                                End If
                                rule.Upcard = u
                                rule.Strat = baseStrat
                                rule.Name = name & C.StratShortText(baseStrat)
                                ForcedTableRulesList.AddForcedRule(rule)

                                rule.OrMore = False
                                For n = nFirst To 21
                                    nc = ComputeNCardStratEVs(cStrat, total, soft, u, n, False, False, TD.ComputeStrat)
                                    strat = nc.Strat(u)
                                    If nc.NetProb(u) > 0 And strat <> 0 Then
                                        ' A play the card count cannot take falls back as the code
                                        ' of the total does (as in ComputeNCardExceptions).
                                        Select Case baseStrat
                                            Case 2
                                                If nc.NetDProb(u) = 0 Then same = (strat = 4) Else same = (strat = 2)
                                            Case 3
                                                If nc.NetDProb(u) = 0 Then same = (strat = 1) Else same = (strat = 2)
                                            Case 5
                                                If nc.NetSurrProb(u) = 0 Then same = (strat = 4) Else same = (strat = 5)
                                            Case 6
                                                If nc.NetSurrProb(u) = 0 Then same = (strat = 1) Else same = (strat = 5)
                                            Case Else
                                                same = (strat = baseStrat)
                                        End Select
                                        If Not same Then
                                            rule.Hand.NumCards = n
                                            rule.Strat = strat
                                            rule.Name = CStr(n) & "-Card " & name & C.StratShortText(strat)
                                            ForcedTableRulesList.AddForcedRule(rule)
                                            If Forced.StratTD(total, soft).NCardStrat(u) = 0 Then
                                                Forced.StratTD(total, soft).NCardStrat(u) = strat
                                                Forced.StratTD(total, soft).NCardDeviation(u) = " " & CStr(n) & ":"
                                            End If
                                        End If
                                    End If
                                Next n
                            End If
                        End If
                    Next u
                End If
            Next soft
        Next total

        ' The pairs the strategy splits keep their split, over the rule of their total.
        rule.UseSpecificHand = True
        rule.ExactMatch = True
        For n = 1 To 10
            For u = 1 To 10
                If SplitIndex(n, u) > 0 Then
                    strat = cStrat.HandEVs(SplitIndex(n, u)).EVs.Strat(u)
                    If strat >= JBJCAStratEVs.JSplit And strat <= JBJCAStratEVs.JSplitSurr Then
                        rule.Hand.Copy(PlayerHands(SplitIndex(n, u)).Hand)
                        rule.Upcard = u
                        rule.Strat = strat
                        rule.Name = GetHandString(rule.Hand) & " vs " & CStr(u) & " " & C.StratShortText(strat)
                        ForcedTableRulesList.AddForcedRule(rule)
                    End If
                End If
            Next u
        Next n
        Forced.NCardOn = True
    End Sub

#End Region

End Class
