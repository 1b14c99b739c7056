' Computes, for one pair rank and one dealer upcard, the value of each post-split state under
' cStrat and writes it to cStrat.SplitStateEVs(paircard, upcard), per split-calculation row and
' per drawn card. Each rank that can be drawn is dealt onto CurrentPHand, and each row removes its
' own number of extra pair cards from CurrentShoe. The action comes from GetPostSplitStrat and is
' valued through ComputeStandHand, ComputeSplitDoubleCardEV, ComputeSplitHitHandEV or
' ComputeSurrenderHand, with stand values cached on PlayerHands(...).SplitEVs. When BBO, OBBO or
' AOBBO is on and an ace or ten upcard is not checked, per-card PRes, PResEV, BBO, OBBO and CEV
' arrays are filled alongside. A second pass folds the per-card values into x and N summaries with
' SplitProbs weights and ConditionalValue, building later rows from their UCH and CH rows. Each
' Deal on CurrentShoe and each DealPCard here is paired with a matching Undeal or UndealPCard
' before its loop step ends.
Partial Public Class BJCA

    ''' <summary>
    ''' Results are not returned; they are written into cStrat (SplitStateEVs,
    ''' HandEVs(...).SplitData, ForcedPostStrat), into PlayerHands(...).SplitEVs and, on the CD
    ''' path, into SplitProbs.PxCards. paircard and upcard are ranks 1 to 10, and the CheckAce and
    ''' CheckTen tests show that 1 is the ace.
    ''' </summary>
    Private Sub ComputeSplitHandsEV(ByRef cStrat As BJCAStrategyClass, ByVal paircard As Integer, ByVal upcard As Integer)

        'Computes the compostate EVs
        Dim CHEVs As New BJCAHandEVsClass
        Dim CardCount As Integer
        Dim CardCalc As Integer
        ' PCardProb is a draw's probability given the upcard, and RPCHDBJ is the same probability
        ' read with both check flags forced on. PCHDBJ is the post-draw chance of the hole card
        ' that completes a dealer blackjack. PCHPCard and CHPolEV sum probability and payoff over
        ' draws priced with that hole card removed, and ResAdjEV is one draw's share of CHDBJEV.
        ' Outside the no-peek ace or ten case all of them stay at zero, so the adjustments they
        ' feed come out zero.
        Dim PCardProb, PCHPCard, ResAdjEV, CHPolEV, PCHDBJ, RPCHDBJ, CHDBJEV As Double
        Dim CompStateEV As Double
        Dim CompStateNoHitEV As Double
        ' Index into PlayerHands for CurrentPHand after the first post-split card; the same index
        ' selects the entry in cStrat.HandEVs and in the Opt, TD, TC and Forced HandEVs.
        Dim PHand As Integer
        Dim CalcNP As Integer
        ' Receives ComputeSplitHitHandEV's result in case 4, where StandEV, BBOEV, OBBOEV and CEV
        ' are read from it.
        Dim SplitHandEVs As New BJCASplitHandEVsClass
        ' Reused scratch hand. In the stand case its HandEVs are emptied before each fresh
        ' evaluation, and its Hand is copied from PlayerHands(PHand) only when BonusRuleOn is set.
        Dim NPHand As New BJCAPlayerHandClass
        ' Passed to ApplyBonusRulesNonSuitedHand; it is nonzero only for an unchecked ace or ten
        ' upcard.
        Dim TValue As Double
        ' Index of the hand reached by drawing CalcNP onto PlayerHands(PHand), as returned by
        ' HitHand. One-card draws cache their stand values on that hand's SplitEVs.
        Dim TransSplit As Integer
        ' Action code from GetPostSplitStrat. Per the Select below, 1 stands, 2 takes one card and
        ' doubles, 4 goes through ComputeSplitHitHandEV and 5 surrenders.
        Dim CurrentStrat As Integer

        ' Outer pass over the first card after the split. Each rank with CardProb(rank, 0) > 0
        ' fills column CardCount of the per-card arrays; zero-probability ranks are skipped and
        ' their column is left untouched.
        For CardCount = 1 To 10

            If CardProb(CardCount, 0) > 0 Then

                ' The rank stays on CurrentPHand until the UndealPCard at the end of this step, so
                ' every split-calculation row below sees the same post-split hand.
                Call DealPCard(CardCount)
                PHand = FindPlayerHand(CurrentPHand)

                ' SplitCalcHands(CardCalc) selects the NPxHands entry and the row of the EVCards,
                ' PResCards, BBOCards, OBBOCards and CEVCards arrays. It is also the second key of
                ' SplitEVs and SplitData.
                For CardCalc = 1 To NSplitCalcs
                    ' Lazy allocation keyed by hand, the pair's PairIndex and row. The SplitEVs
                    ' entry and Opt's SplitData are created together, while TD, TC and Forced get
                    ' an entry only when their ComputeStrat is set, so reads of those three must
                    ' follow the same flags. An entry that already exists keeps its cached
                    ' StandDone values.
                    If PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)) Is Nothing Then
                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandEVsClass
                        Opt.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass

                        If TD.ComputeStrat Then

                            TD.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass

                        End If

                        If TC.ComputeStrat Then
                            TC.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass
                        End If

                        If Forced.ComputeStrat Then
                            Forced.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass
                        End If

                    End If

                    ' A row whose NP is nonzero but which MultiCardPossible rejects for paircard
                    ' is stored on this hand's SplitEVs as a finished stand worth zero. EVCards
                    ' for this row and card is not written on this path.
                    If NPxHands(SplitCalcHands(CardCalc)).NP <> 0 And Not (MultiCardPossible(paircard, NPxHands(SplitCalcHands(CardCalc)).NP)) Then
                        CompStateEV = 0
                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StandEV(upcard) = CompStateEV
                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StandDone(upcard) = True
                    Else


                        ' The CD strategy with CDPN or CDP reuses the StratEV already stored for
                        ' this hand and leaves the shoe alone, except against a peek-less ace or
                        ' ten under BBO, OBBO or AOBBO: the resolution values there come only
                        ' from the pass below, which plays the hand's own code after the split.
                        If cStrat.Name = "CD" And (CDPN Or CDP) And Not ((BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen))) Then
                            cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) = cStrat.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StratEV(upcard)
                        Else

                            ' NP cards of the pair's rank stay out of the shoe for the whole
                            ' evaluation of this row, so every probability and stand value below
                            ' sees the reduced shoe. The matching Undeal follows the Select.
                            Call CurrentShoe.Deal(paircard, NPxHands(SplitCalcHands(CardCalc)).NP)

                            ' When PostForced is set for this upcard, the code comes from
                            ' ForcedPostStrat. Otherwise the hand's own Strat is used when
                            ' NCardsCD is above 1, and the StratTD table keyed by total and
                            ' softness is used when it is not. In each case the code is passed
                            ' through GetPostSplitStrat together with the pair, the upcard, the
                            ' strategy and the hand.
                            If cStrat.HandEVs(PHand).PostForced(upcard) Then
                                CurrentStrat = GetPostSplitStrat(cStrat.HandEVs(PHand).EVs.ForcedPostStrat(upcard), paircard, upcard, cStrat, PlayerHands(PHand))
                            Else
                                If cStrat.NCardsCD > 1 Then
                                    CurrentStrat = GetPostSplitStrat(cStrat.HandEVs(PHand).EVs.Strat(upcard), paircard, upcard, cStrat, PlayerHands(PHand))
                                Else
                                    ' StratTD is indexed by total and a soft flag, where
                                    ' CInt(True) is -1 in VB. So a soft hand reads column 0 and a
                                    ' hard hand reads column 1.
                                    CurrentStrat = GetPostSplitStrat(cStrat.StratTD(PlayerHands(PHand).Hand.Total, CInt(PlayerHands(PHand).Hand.Soft) + 1).Strat(upcard), paircard, upcard, cStrat, PlayerHands(PHand))
                                End If
                            End If

                            ' Unless forcing is on, the chosen code is written back into
                            ' ForcedPostStrat, so that entry holds the last code chosen without
                            ' forcing.
                            If Not cStrat.HandEVs(PHand).PostForced(upcard) Then
                                cStrat.HandEVs(PHand).EVs.ForcedPostStrat(upcard) = CurrentStrat

                            End If



                            ' Codes 1, 2, 4 and 5 are handled. A code that matches no case writes
                            ' nothing for this row and card, and the pair cards are still returned
                            ' to the shoe after the Select.
                            Select Case CurrentStrat

                                'Stand 
                                Case 1
                                    ' A cached stand value is reused only when StandDone is set
                                    ' and neither P21AutoWin nor BonusRuleOn is on; with either
                                    ' flag on, the value is recomputed each time. The reuse adds
                                    ' StandEV and BonusEV, the same sum the fresh path stores.
                                    If PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StandDone(upcard) And Not (P21AutoWin) And Not (BonusRuleOn) Then
                                        CompStateEV = PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StandEV(upcard)
                                        CompStateEV = CompStateEV + PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).BonusEV(upcard)
                                        cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) = CompStateEV
                                    Else
                                        ' The upcard goes back into the shoe for the
                                        ' ComputeStandHand call and is dealt out again after it,
                                        ' and the shoe hand's Total is set to the player's total.
                                        ' Total is not restored afterwards.
                                        Call CurrentShoe.Undeal(upcard, 1)
                                        CurrentShoe.Hand.Total = CurrentPHand.Total

                                        CHEVs = ComputeStandHand(CurrentShoe.Hand, upcard, upcard, False)

                                        ' Emptying first means no BonusEV from an earlier pass
                                        ' survives when BonusRuleOn is off, even though
                                        ' CompStateEV below adds BonusEV in both cases.
                                        NPHand.HandEVs.Empty()
                                        NPHand.HandEVs.StandEV(upcard) = CHEVs.StandEV(upcard)
                                        NPHand.HandEVs.BJStandEV(upcard) = CHEVs.BJStandEV(upcard)

                                        If BonusRuleOn Then
                                            NPHand.Hand.Copy(PlayerHands(PHand).Hand)

                                            ' TValue is set only for a no-peek ace or ten upcard.
                                            ' For an ace it uses the tens in the shoe hand, and
                                            ' for a ten it uses the aces, each as BJHandNumerator
                                            ' over BJHandDivisor with the shoe hand's card count
                                            ' plus one.
                                            If upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen) Then

                                                If upcard = 1 And Not (CheckAce) Then
                                                    TValue = BJHandNumerator(10, (CurrentShoe.Hand.Cards(10)), 1) / BJHandDivisor(CurrentShoe.Hand.NumCards + 1, 1)

                                                ElseIf upcard = 10 And Not (CheckTen) Then
                                                    TValue = BJHandNumerator(1, (CurrentShoe.Hand.Cards(1)), 1) / BJHandDivisor(CurrentShoe.Hand.NumCards + 1, 1)

                                                Else
                                                    TValue = 0
                                                End If
                                            Else
                                                TValue = 0
                                            End If

                                            ' The bonus-rule result replaces CHEVs, and its
                                            ' StandEV, BonusEV and BJStandEV overwrite the plain
                                            ' stand values held on NPHand.
                                            CHEVs.Empty()
                                            CHEVs = ApplyBonusRulesNonSuitedHand(NPHand, upcard, TValue, True, False)

                                            NPHand.HandEVs.StandEV(upcard) = CHEVs.StandEV(upcard)
                                            NPHand.HandEVs.BonusEV(upcard) = CHEVs.BonusEV(upcard)
                                            NPHand.HandEVs.BJStandEV(upcard) = CHEVs.BJStandEV(upcard)
                                        End If

                                        Call CurrentShoe.Deal(upcard, 1)

                                        ' The state value is StandEV plus BonusEV. All three
                                        ' parts, plus StandDone, are cached on
                                        ' PlayerHands(PHand).SplitEVs for this pair and row, so
                                        ' later passes can take the reuse branch above.
                                        CompStateEV = NPHand.HandEVs.StandEV(upcard) + NPHand.HandEVs.BonusEV(upcard)
                                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StandEV(upcard) = NPHand.HandEVs.StandEV(upcard)
                                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).BonusEV(upcard) = NPHand.HandEVs.BonusEV(upcard)
                                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).BJStandEV(upcard) = NPHand.HandEVs.BJStandEV(upcard)
                                        PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).StandDone(upcard) = True
                                        cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) = CompStateEV
                                    End If
                                    ' For a no-peek ace or ten, PResCards becomes 1 and
                                    ' PResEVCards takes the cached BJStandEV, unless BJStandEV is
                                    ' -1; in that case both become 0. Both paths above leave the
                                    ' cache current before this read.
                                    If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then
                                        If PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).BJStandEV(upcard) <> -1 Then
                                            cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount) = 1
                                            cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount) = PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).BJStandEV(upcard)
                                        Else
                                            cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount) = 0
                                        End If
                                        ' A zero state value zeros all three companion arrays.
                                        ' Otherwise BBOCards adds PBJ * (1 - PRes) to EV,
                                        ' OBBOCards copies EV, and CEVCards solves EV = PBJ * L +
                                        ' (1 - PBJ) * CEV with L = -(1 - PRes) + PResEV. Example:
                                        ' EV 0.1, PBJ 0.05, PRes 0 and PResEV 0 give L = -1, BBO
                                        ' 0.15 and CEV 0.15 / 0.95 ≈ 0.158.
                                        If CompStateEV = 0 Then
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = 0
                                        Else
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) + SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount) * (1 - cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount))
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount)
                                            cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = (cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount)) * SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount)) / (1 - SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount))
                                        End If
                                    End If




                                    'Hit
                                Case 2
                                    ' Case 2 draws exactly one more card. Each rank CalcNP adds
                                    ' its end value times its probability to EVCards, and after
                                    ' the loop the sum and CHDBJEV are both multiplied by 2. The
                                    ' local accumulators restart at zero for each row and card.
                                    CompStateNoHitEV = 0
                                    CHDBJEV = 0
                                    ResAdjEV = 0
                                    PCHPCard = 0
                                    CHPolEV = 0
                                    For CalcNP = 1 To 10
                                        ' A rank with no cards left contributes nothing. Both
                                        ' per-draw terms are reset because the two additions after
                                        ' this If run for every rank and would otherwise add the
                                        ' previous rank's values again.
                                        If CardProb(CalcNP, 0) = 0 Then
                                            CompStateNoHitEV = 0
                                            ResAdjEV = 0
                                        Else


                                            ' This is read before the card is dealt, so it is the
                                            ' draw probability given the upcard against the
                                            ' current shoe.
                                            PCardProb = CardProb(CalcNP, upcard)


                                            If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then
                                                ' Both check flags are forced on for this one call,
                                                ' so RPCHDBJ is the card's probability as if the
                                                ' dealer had peeked. They are set back at once so
                                                ' the no-peek tests later in this pass still hold.
                                                Dim savedCheckAce As Boolean = CheckAce, savedCheckTen As Boolean = CheckTen
                                                CheckAce = True
                                                CheckTen = True

                                                RPCHDBJ = CardProb(CalcNP, upcard)
                                                CheckAce = savedCheckAce
                                                CheckTen = savedCheckTen

                                            End If

                                            ' The card comes off again at the UndealPCard that
                                            ' closes this branch. Each path in between that lifts
                                            ' it deals it back.
                                            Call DealPCard(CalcNP)




                                            ' PCHDBJ is read after the draw, so the player's new
                                            ' card is already out of the shoe when the completing
                                            ' hole card's chance is taken.
                                            If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then

                                                If upcard = 1 And Not (CheckAce) Then
                                                    PCHDBJ = CardProb(10, 0)

                                                ElseIf upcard = 10 And Not (CheckTen) Then
                                                    PCHDBJ = CardProb(1, 0)

                                                Else
                                                    PCHDBJ = 0
                                                End If

                                            End If

                                            ' When HitHand returns a positive index, that hand's
                                            ' SplitEVs and SplitData entries for this pair and row
                                            ' are created under the same flag rules used for
                                            ' PHand.
                                            TransSplit = PlayerHands(PHand).HitHand(CalcNP)

                                            If TransSplit > 0 Then
                                                If PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)) Is Nothing Then
                                                    PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandEVsClass
                                                    Opt.HandEVs(TransSplit).SplitData(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass

                                                    If TD.ComputeStrat Then
                                                        TD.HandEVs(TransSplit).SplitData(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass
                                                    End If

                                                    If TC.ComputeStrat Then
                                                        TC.HandEVs(TransSplit).SplitData(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass
                                                    End If

                                                    If Forced.ComputeStrat Then
                                                        Forced.HandEVs(TransSplit).SplitData(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)) = New BJCAHandStrategyEVsClass
                                                    End If
                                                End If
                                            End If

                                            ' When the pre-draw hand is soft, the new hand holds
                                            ' exactly one ace (Cards(1) = 1), and DSoftAllHard is
                                            ' on or DSoft19Hard is on with a pre-draw total of 19,
                                            ' the stand value uses the player's total minus 10.
                                            ' This result is not cached.
                                            If PlayerHands(PHand).Hand.Soft And PlayerHands(TransSplit).Hand.Cards(1) = 1 And (DSoftAllHard Or (DSoft19Hard And PlayerHands(PHand).Hand.Total = 19)) Then

                                                Call CurrentShoe.Undeal(upcard, 1)
                                                CurrentShoe.Hand.Total = CurrentPHand.Total - 10

                                                CHEVs = ComputeStandHand(CurrentShoe.Hand, upcard, upcard, False)

                                                CompStateNoHitEV = CHEVs.StandEV(upcard) * PCardProb
                                                ' ResAdjEV removes the BJStandEV share at weight
                                                ' PCHDBJ, rescales by 1 - PCHDBJ and weights the
                                                ' result by RPCHDBJ. Example: StandEV 0.2, BJStandEV
                                                ' -1, PCHDBJ 0.3 and RPCHDBJ 0.1 give 0.1 * (0.2 +
                                                ' 0.3) / 0.7 ≈ 0.071.
                                                ResAdjEV = RPCHDBJ * (CHEVs.StandEV(upcard) - CHEVs.BJStandEV(upcard) * PCHDBJ) / (1 - PCHDBJ)
                                                Call CurrentShoe.Deal(upcard, 1)

                                            ElseIf CurrentPHand.Total > 21 Then
                                                ' A bust loses the stake at the draw's probability.
                                                ' Under the no-peek rule the adjustment is -RPCHDBJ,
                                                ' and the same draw is priced again with the
                                                ' completing hole card out of the shoe:
                                                ' CardProb(CalcNP, 0) is added to PCHPCard and
                                                ' subtracted from CHPolEV.
                                                CompStateNoHitEV = -PCardProb

                                                If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then
                                                    ResAdjEV = -RPCHDBJ

                                                    If upcard = 1 And Not (CheckAce) Then

                                                        If CardProb(10, 0) > 0 Then
                                                            ' Lifting the player card and dealing a ten from the
                                                            ' shoe makes CardProb(CalcNP, 0) the draw chance
                                                            ' with one ten fewer. The Undeal and DealPCard after
                                                            ' it restore both the shoe and the hand.
                                                            Call UndealPCard(CalcNP)
                                                            Call CurrentShoe.Deal(10, 1)
                                                            PCHPCard = PCHPCard + CardProb(CalcNP, 0)
                                                            CHPolEV = CHPolEV - CardProb(CalcNP, 0)
                                                            Call CurrentShoe.Undeal(10, 1)
                                                            Call DealPCard(CalcNP)
                                                        End If
                                                    ElseIf upcard = 10 And Not (CheckTen) Then
                                                        If CardProb(1, 0) > 0 Then
                                                            ' This is the same re-pricing for a ten upcard, with
                                                            ' one ace taken from the shoe instead of a ten.
                                                            Call UndealPCard(CalcNP)
                                                            Call CurrentShoe.Deal(1, 1)
                                                            PCHPCard = PCHPCard + CardProb(CalcNP, 0)
                                                            CHPolEV = CHPolEV - CardProb(CalcNP, 0)
                                                            Call CurrentShoe.Undeal(1, 1)
                                                            Call DealPCard(CalcNP)
                                                        End If
                                                    End If
                                                End If

                                            ElseIf Not RDAPS And Not DDRPS Then

                                                ' Without RDAPS and DDRPS the hand stands after its
                                                ' one card. A cached stand value on TransSplit is
                                                ' reused, and ResAdjEV gets the stand value back by
                                                ' dividing CompStateNoHitEV by PCardProb.
                                                If PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)).StandDone(upcard) Then
                                                    CompStateNoHitEV = PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)).StandEV(upcard) * PCardProb

                                                    ResAdjEV = RPCHDBJ * (CompStateNoHitEV / PCardProb - PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)).BJStandEV(upcard) * PCHDBJ) / (1 - PCHDBJ)
                                                Else

                                                    ' On a cache miss the stand value is computed with
                                                    ' the upcard back in the shoe, as in the stand case.
                                                    ' It is then stored with StandDone on TransSplit's
                                                    ' SplitEVs, and no BonusEV is applied.
                                                    Call CurrentShoe.Undeal(upcard, 1)
                                                    CurrentShoe.Hand.Total = CurrentPHand.Total


                                                    CHEVs = ComputeStandHand(CurrentShoe.Hand, upcard, upcard, False)

                                                    NPHand.HandEVs.StandEV(upcard) = CHEVs.StandEV(upcard)
                                                    NPHand.HandEVs.BJStandEV(upcard) = CHEVs.BJStandEV(upcard)

                                                    CompStateNoHitEV = NPHand.HandEVs.StandEV(upcard) * PCardProb
                                                    ResAdjEV = RPCHDBJ * (NPHand.HandEVs.StandEV(upcard) - NPHand.HandEVs.BJStandEV(upcard) * PCHDBJ) / (1 - PCHDBJ)
                                                    Call CurrentShoe.Deal(upcard, 1)

                                                    PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)).StandEV(upcard) = NPHand.HandEVs.StandEV(upcard)
                                                    PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)).BJStandEV(upcard) = NPHand.HandEVs.BJStandEV(upcard)
                                                    PlayerHands(TransSplit).SplitEVs(PlayerHands(TransSplit).PairIndex(paircard), SplitCalcHands(CardCalc)).StandDone(upcard) = True

                                                End If
                                                ' With P21AutoWin, a post-draw total of 21 and the
                                                ' no-peek rule, the draw priced without the
                                                ' completing hole card adds its probability to
                                                ' PCHPCard and twice that probability to CHPolEV.
                                                If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) AndAlso CurrentPHand.Total = 21 AndAlso P21AutoWin Then

                                                    If upcard = 1 And Not (CheckAce) Then

                                                        If CardProb(10, 0) > 0 Then
                                                            Call UndealPCard(CalcNP)
                                                            Call CurrentShoe.Deal(10, 1)
                                                            PCHPCard = PCHPCard + CardProb(CalcNP, 0)
                                                            CHPolEV = CHPolEV + 2 * CardProb(CalcNP, 0)
                                                            Call CurrentShoe.Undeal(10, 1)
                                                            Call DealPCard(CalcNP)
                                                        End If
                                                    ElseIf upcard = 10 And Not (CheckTen) Then
                                                        If CardProb(1, 0) > 0 Then
                                                            Call UndealPCard(CalcNP)
                                                            Call CurrentShoe.Deal(1, 1)
                                                            PCHPCard = PCHPCard + CardProb(CalcNP, 0)
                                                            CHPolEV = CHPolEV + 2 * CardProb(CalcNP, 0)
                                                            Call CurrentShoe.Undeal(1, 1)
                                                            Call DealPCard(CalcNP)
                                                        End If
                                                    End If
                                                End If


                                            Else
                                                ' With RDAPS or DDRPS set, the end value per draw is
                                                ' DStratEV from ComputeSplitDoubleCardEV on the new
                                                ' hand, called with 1 as its last argument.
                                                CHEVs = ComputeSplitDoubleCardEV(TransSplit, upcard, 1)

                                                CompStateNoHitEV = CHEVs.DStratEV(upcard) * PCardProb

                                                ' When BJStandEV is not 1, ResAdjEV removes a -1
                                                ' outcome at weight PCHDBJ, giving RPCHDBJ *
                                                ' (DStratEV + PCHDBJ) / (1 - PCHDBJ). When it is 1,
                                                ' DStratEV is used unscaled. Example: DStratEV 0.4,
                                                ' PCHDBJ 0.2 and RPCHDBJ 0.1 give 0.1 * 0.6 / 0.8 =
                                                ' 0.075 in the first case and 0.04 in the second.
                                                If CHEVs.BJStandEV(upcard) <> 1 Then
                                                    ResAdjEV = RPCHDBJ * (CHEVs.DStratEV(upcard) - -1 * PCHDBJ) / (1 - PCHDBJ)
                                                Else
                                                    ResAdjEV = RPCHDBJ * CHEVs.DStratEV(upcard)
                                                End If
                                                ' The no-peek re-pricing runs here only when
                                                ' BJStandEV is 1 and the completing hole card is
                                                ' still in the shoe. It adds twice the draw's
                                                ' probability times DStratEV to CHPolEV.
                                                If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then
                                                    If upcard = 1 And Not (CheckAce) And CardProb(10, 0) > 0 And CHEVs.BJStandEV(upcard) = 1 Then
                                                        Call UndealPCard(CalcNP)
                                                        Call CurrentShoe.Deal(10, 1)
                                                        PCHPCard = PCHPCard + CardProb(CalcNP, 0)
                                                        CHPolEV = CHPolEV + 2 * CardProb(CalcNP, 0) * CHEVs.DStratEV(upcard)
                                                        Call CurrentShoe.Undeal(10, 1)
                                                        Call DealPCard(CalcNP)
                                                    ElseIf upcard = 10 And Not (CheckTen) And CardProb(1, 0) > 0 And CHEVs.BJStandEV(upcard) = 1 Then

                                                        Call UndealPCard(CalcNP)
                                                        Call CurrentShoe.Deal(1, 1)
                                                        PCHPCard = PCHPCard + CardProb(CalcNP, 0)
                                                        CHPolEV = CHPolEV + 2 * CardProb(CalcNP, 0) * CHEVs.DStratEV(upcard)
                                                        Call CurrentShoe.Undeal(1, 1)
                                                        Call DealPCard(CalcNP)

                                                    End If
                                                End If
                                            End If
                                            ' This closes the DealPCard above for every rank with
                                            ' cards left, whichever branch ran.
                                            Call UndealPCard(CalcNP)
                                        End If
                                        cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) += CompStateNoHitEV
                                        CHDBJEV = CHDBJEV + ResAdjEV

                                    Next

                                    ' Doubling the summed values gives the state value, which is
                                    ' also kept as DEV on PHand's SplitEVs. Example: draws summing
                                    ' to 0.12 store 0.24.
                                    cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) *= 2
                                    CHDBJEV = CHDBJEV * 2
                                    PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).DEV(upcard) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount)
                                    ' PCHPCard and CHPolEV are stored undoubled as PRes and
                                    ' PResEV, and CEVCards takes the doubled CHDBJEV as is.
                                    ' BBOCards adds 2 * PBJ * (1 - PRes) and OBBOCards adds PBJ *
                                    ' (1 - PRes). Example: EV 0.24, PBJ 0.05 and PRes 0.4 give BBO
                                    ' 0.30 and OBBO 0.27.
                                    If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then
                                        cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount) = PCHPCard
                                        cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount) = CHPolEV

                                        If cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) = 0 Then
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                        Else
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) + 2 * SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount) * (1 - cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount))
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) + SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount) * (1 - cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount))
                                        End If
                                        cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = CHDBJEV
                                    End If

                                    'Split
                                Case 4

                                    ' Case 4 zeros PRes and PResEV before the call, then passes
                                    ' the row, hand index and drawn card to ComputeSplitHitHandEV.
                                    ' Its StandEV becomes the state value, stored as HitEV on
                                    ' cStrat's SplitData and in EVCards, and the no-peek
                                    ' companions are copied from its BBOEV, OBBOEV and CEV.
                                    SplitHandEVs.Empty()

                                    cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount) = 0
                                    cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount) = 0

                                    SplitHandEVs = ComputeSplitHitHandEV(cStrat, paircard, upcard, SplitCalcHands(CardCalc), PHand, CardCount, 1)
                                    CompStateEV = SplitHandEVs.StandEV(upcard)
                                    cStrat.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).HitEV(upcard) = CompStateEV
                                    cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) = CompStateEV

                                    If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then

                                        If CompStateEV = 0 Then
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = 0
                                        Else
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = SplitHandEVs.BBOEV(upcard)
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = SplitHandEVs.OBBOEV(upcard)
                                            cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = SplitHandEVs.CEV(upcard)
                                        End If
                                    End If

                                    'Surrender
                                Case 5
                                    ' Surrender is valued on CurrentShoe.Hand with this upcard's
                                    ' RPostallowed passed through. SurrEV is cached on SplitEVs
                                    ' and stored in EVCards.
                                    CHEVs = ComputeSurrenderHand(CurrentShoe.Hand, cStrat.HandEVs(PHand).RPostallowed(upcard), upcard)
                                    CompStateEV = CHEVs.SurrEV(upcard)
                                    PlayerHands(PHand).SplitEVs(PlayerHands(PHand).PairIndex(paircard), SplitCalcHands(CardCalc)).SurrEV(upcard) = CompStateEV
                                    cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) = CompStateEV

                                    If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then

                                        ' An RPostallowed of 2 sets PRes to 1 and PResEV to
                                        ' SurrDBJPays, and any other value zeros both. The BBO,
                                        ' OBBO and CEV formulas that follow are the same as in the
                                        ' stand case.
                                        If cStrat.HandEVs(PHand).RPostallowed(upcard) = 2 Then
                                            cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount) = 1
                                            cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount) = SurrDBJPays
                                        Else
                                            cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount) = 0

                                        End If

                                        If CompStateEV = 0 Then
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = 0
                                            cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = 0
                                        Else
                                            cStrat.SplitStateEVs(paircard, upcard).BBOCards(SplitCalcHands(CardCalc), CardCount) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) + SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount) * (1 - cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount))
                                            cStrat.SplitStateEVs(paircard, upcard).OBBOCards(SplitCalcHands(CardCalc), CardCount) = cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount)
                                            cStrat.SplitStateEVs(paircard, upcard).CEVCards(SplitCalcHands(CardCalc), CardCount) = (cStrat.SplitStateEVs(paircard, upcard).EVCards(SplitCalcHands(CardCalc), CardCount) - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResCards(SplitCalcHands(CardCalc), CardCount)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVCards(SplitCalcHands(CardCalc), CardCount)) * SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount)) / (1 - SplitProbs(paircard, upcard).PBJ(SplitCalcHands(CardCalc), CardCount))
                                        End If
                                    End If

                            End Select
                            ' Returns the NP pair cards taken out before the strategy choice,
                            ' whatever the Select did.
                            Call CurrentShoe.Undeal(paircard, NPxHands(SplitCalcHands(CardCalc)).NP)

                        End If


                    End If
                Next
                ' Takes this step's rank back off CurrentPHand once every row has used it.
                Call UndealPCard(CardCount)


            End If

        Next

        'Find the conditional EVs (conditional on the cards drawn at random)
        For CardCalc = 0 To NSplitHands

            ' The second pass walks rows 0 to NSplitHands upward. Rows with NN = 0 are built from
            ' the per-card arrays, while other rows are built from rows UCH and CH, which hold
            ' this call's values only if their indices are below CardCalc.
            If NPxHands(CardCalc).NN = 0 Then
                For CardCount = 1 To 10
                    ' EVx is the PxCards-weighted sum of EVCards over the ten ranks, added onto
                    ' the value EVx holds on entry. Example: values 0.5 and -0.2 at weights 0.3
                    ' and 0.7 give 0.15 - 0.14 = 0.01.
                    cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).EVCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PxCards(CardCalc, CardCount)

                Next

                ' EVN passes EVx, the pair rank's own EVCards entry and that rank's PxCards weight
                ' to ConditionalValue.
                cStrat.SplitStateEVs(paircard, upcard).EVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).EVCards(CardCalc, paircard), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))

            ElseIf CDPN And cStrat.Name = "CD" Then

                ' For CD with CDPN on, rows with nonzero NN are rebuilt from stored StratEV
                ' values, but only when the shoe still holds NP cards of the pair's rank.
                ' Otherwise this row gets no EVx or EVN here.
                If CurrentShoe.Cards(paircard) >= NPxHands(CardCalc).NP Then
                    Call CurrentShoe.Deal(paircard, NPxHands(CardCalc).NP)

                    For CardCount = 1 To 10

                        If CurrentShoe.Cards(CardCount) > 0 Then


                            ' Each rank left in the reduced shoe is dealt to find its hand. Its
                            ' EVCards value is that hand's StratEV, and its PxCards weight is
                            ' rebuilt from rows UCH and CH through ConditionalValue, so SplitProbs
                            ' is written on this path.
                            Call DealPCard(CardCount)
                            PHand = FindPlayerHand(CurrentPHand)
                            cStrat.SplitStateEVs(paircard, upcard).EVCards(CardCalc, CardCount) = cStrat.HandEVs(PHand).SplitData(PlayerHands(PHand).PairIndex(paircard), CardCalc).StratEV(upcard)

                            SplitProbs(paircard, upcard).PxCards(CardCalc, CardCount) = ConditionalValue(SplitProbs(paircard, upcard).PxCards(NPxHands(CardCalc).UCH, CardCount), SplitProbs(paircard, upcard).PxCards(NPxHands(CardCalc).CH, CardCount), SplitProbs(paircard, upcard).PxCards(NPxHands(CardCalc).UCH, paircard))
                            cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).EVCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PxCards(CardCalc, CardCount)
                            Call UndealPCard(CardCount)
                        End If

                    Next


                    cStrat.SplitStateEVs(paircard, upcard).EVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).EVCards(CardCalc, paircard), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))

                    ' Puts the NP pair cards back after all ranks are summed.
                    Call CurrentShoe.Undeal(paircard, NPxHands(CardCalc).NP)

                End If

            Else
                ' Rows built from others use row UCH's pair-rank PxCards weight for EVx and this
                ' row's own pair-rank weight for EVN.
                cStrat.SplitStateEVs(paircard, upcard).EVx(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).EVx(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).EVx(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PxCards(NPxHands(CardCalc).UCH, paircard))
                cStrat.SplitStateEVs(paircard, upcard).EVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).EVN(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).EVN(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))
            End If

            ' The no-peek summaries mirror the EV ones. PRes and PResEV are weighted by PBJxCards,
            ' BBO and OBBO by PxCards, and CEV by PCEVxCards. Rows with nonzero NN, including CD
            ' rows rebuilt above, take the Else branch.
            If (BBO Or OBBO Or AOBBO) AndAlso (upcard = 1 And Not (CheckAce) Or upcard = 10 And Not (CheckTen)) Then
                If NPxHands(CardCalc).NN = 0 Then
                    'Conditionnals on NO CHANGE




                    For CardCount = 1 To 10
                        cStrat.SplitStateEVs(paircard, upcard).PResx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).PResx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).PResCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PBJxCards(CardCalc, CardCount)
                        cStrat.SplitStateEVs(paircard, upcard).PResEVx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).PResEVx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).PResEVCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PBJxCards(CardCalc, CardCount)
                        cStrat.SplitStateEVs(paircard, upcard).BBOx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).BBOx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).BBOCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PxCards(CardCalc, CardCount)
                        cStrat.SplitStateEVs(paircard, upcard).OBBOx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).OBBOx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).OBBOCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PxCards(CardCalc, CardCount)
                        cStrat.SplitStateEVs(paircard, upcard).CEVx(CardCalc) = cStrat.SplitStateEVs(paircard, upcard).CEVx(CardCalc) + cStrat.SplitStateEVs(paircard, upcard).CEVCards(CardCalc, CardCount) * SplitProbs(paircard, upcard).PCEVxCards(CardCalc, CardCount)



                    Next

                    ' Each N value passes its x sum and the pair rank's entry to ConditionalValue,
                    ' using the pair-rank weight from the same table that weighted that x sum.
                    cStrat.SplitStateEVs(paircard, upcard).PResN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).PResx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).PResCards(CardCalc, paircard), SplitProbs(paircard, upcard).PBJxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).PResEVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).PResEVx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).PResEVCards(CardCalc, paircard), SplitProbs(paircard, upcard).PBJxCards(CardCalc, paircard))

                    cStrat.SplitStateEVs(paircard, upcard).BBON(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).BBOx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).BBOCards(CardCalc, paircard), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).OBBON(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).OBBOx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).OBBOCards(CardCalc, paircard), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).CEVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).CEVx(CardCalc), cStrat.SplitStateEVs(paircard, upcard).CEVCards(CardCalc, paircard), SplitProbs(paircard, upcard).PCEVxCards(CardCalc, paircard))

                Else
                    'Split hand

                    cStrat.SplitStateEVs(paircard, upcard).PResx(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).PResx(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).PResx(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PBJxCards(NPxHands(CardCalc).UCH, paircard))
                    ' As with EVx and EVN, each x value here uses row UCH's pair-rank weight and
                    ' each N value uses this row's own weight, each taken from the table matching
                    ' its quantity.
                    cStrat.SplitStateEVs(paircard, upcard).PResN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).PResN(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).PResN(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PBJxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).PResEVx(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).PResEVx(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).PResEVx(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PBJxCards(NPxHands(CardCalc).UCH, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).PResEVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).PResEVN(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).PResEVN(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PBJxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).BBOx(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).BBOx(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).BBOx(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PxCards(NPxHands(CardCalc).UCH, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).BBON(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).BBON(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).BBON(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).OBBOx(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).OBBOx(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).OBBOx(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PxCards(NPxHands(CardCalc).UCH, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).OBBON(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).OBBON(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).OBBON(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PxCards(CardCalc, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).CEVx(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).CEVx(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).CEVx(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PCEVxCards(NPxHands(CardCalc).UCH, paircard))
                    cStrat.SplitStateEVs(paircard, upcard).CEVN(CardCalc) = ConditionalValue(cStrat.SplitStateEVs(paircard, upcard).CEVN(NPxHands(CardCalc).UCH), cStrat.SplitStateEVs(paircard, upcard).CEVN(NPxHands(CardCalc).CH), SplitProbs(paircard, upcard).PCEVxCards(CardCalc, paircard))
                End If
            End If
        Next

    End Sub

End Class
