' Computes, for each player hand that holds a splittable pair card, the expected values of
' doubling, surrendering and hitting after a split, for every allowed upcard and every split entry
' j, and keeps the best play in Opt.HandEVs(...).SplitData. Each routine takes the hand, the
' upcard and any extra pair cards out of CurrentShoe so that CardProb sees a depleted shoe, then
' puts them back in reverse order so the shoe is unchanged on return. Entries with NN of zero are
' computed directly. All other entries are blended through ConditionalValue from the entries at
' their UCH and CH indexes. The double and hit routines read the stand or strategy values of hands
' one card away, so those values must already be filled. Every routine replaces the stored best
' play only when its EV is strictly higher.
Partial Public Class BJCA

    ''' <summary>
    ''' Fills SplitEVs(...).DEV and DPushEV for doubling on a split hand and writes strategy code 2
    ''' when that value beats the stored best EV. It does nothing unless DAS is set, and it skips
    ''' aces unless DSA is also set. The sums add onto the existing DEV values, so they assume those
    ''' values start at zero for each hand, pair index, j and upcard.
    ''' </summary>
    Private Sub ComputeSplitDouble()

        Dim i, j, k As Integer
        Dim SplitHand As New BJCAHandClass
        Dim SplitHand2 As New BJCAHandClass
        Dim TempHandEVs As New BJCAHandEVsClass
        ' Indexed by j from 0 to 11, so NSplitHands must not exceed 11. An entry with NN above
        ' zero reads the entries at its UCH and CH indexes, which must be filled earlier in the
        ' same j loop.
        Dim DoubleEVAdj(11) As Double
        Dim p As Double

        If DAS Then
            For h As Integer = 1 To 10
                If SplitAllowed(h) And Not (h = 1 And Not DSA) Then
                    For i = 1 To NumPHands
                        If PlayerHands(i).Hand.Cards(h) > 0 Then
                            ' SplitHand starts as a copy of the player hand. Extra pair cards are
                            ' added and removed for each j, so the same copy is reused for every
                            ' upcard.
                            SplitHand.Copy(PlayerHands(i).Hand)

                            For s As Integer = 1 To 10
                                If UCAllowed(s) And PlayerHands(i).DPostallowed(s) And CurrentShoe.Cards(s) > 0 Then
                                    ' The upcard stays out of the shoe for the whole j loop and is
                                    ' returned after it, so every CardProb below sees it as gone.
                                    CurrentShoe.Deal(s, 1)

                                    For j = 0 To NSplitHands
                                        ' Skips j when the shoe cannot supply the pair cards
                                        ' already in hand plus NP+1 more. For example, 2 in hand
                                        ' and NP of 1 need at least 4 in the shoe.
                                        If PlayerHands(i).Hand.Cards(h) + NPxHands(j).NP + 1 <= CurrentShoe.Cards(h) Then
                                            If NPxHands(j).NN = 0 Then
                                                ' The NP+1 extra pair cards go into the copy only,
                                                ' and they are taken back out after this block
                                                ' whether or not the hand is possible.
                                                SplitHand.Cards(h) += NPxHands(j).NP + 1
                                                SplitHand.NumCards += NPxHands(j).NP + 1
                                                If HandPossible(SplitHand) Then
                                                    ' With the whole split hand removed from the shoe, p
                                                    ' below is the chance of drawing c given every card
                                                    ' already placed.
                                                    CurrentShoe.Deal(SplitHand)
                                                    For c As Integer = 1 To 10

                                                        If CurrentShoe.Cards(c) Then
                                                            ' CardProb is given the upcard s. A p of zero would
                                                            ' add nothing, so such cards are skipped.
                                                            p = CardProb(c, s)
                                                            If p > 0 Then

                                                                'Next hand requires additional cards to complete
                                                                If PlayerHands(i).HitHand(c) And PlayerHands(i).Hand.Soft And PlayerHands(PlayerHands(i).HitHand(c)).Hand.Cards(1) = 1 And (DSoftAllHard Or (DSoft19Hard And PlayerHands(i).Hand.Total = 19)) Then

                                                                    ' For a soft hand under DSoftAllHard, or under
                                                                    ' DSoft19Hard at total 19, the stand value is
                                                                    ' computed here rather than read from the next hand.
                                                                    ' The upcard is swapped for c in the shoe and the
                                                                    ' total is set with the ace counted as 1; for
                                                                    ' example, soft 19 drawing a 5 stands on 19 - 10 + 5
                                                                    ' = 14.
                                                                    CurrentShoe.Undeal(s, 1)
                                                                    CurrentShoe.Deal(c, 1)
                                                                    CurrentShoe.Hand.Total = PlayerHands(i).Hand.Total - 10 + c
                                                                    TempHandEVs = ComputeStandHand(CurrentShoe.Hand, s, s, False)
                                                                    ' A double weighs each outcome at twice its
                                                                    ' probability, and the push EV is scaled the same
                                                                    ' way.
                                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) + 2 * p * TempHandEVs.StandEV(s)
                                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s) + 2 * p * TempHandEVs.StandPushEV(s)
                                                                    ' Puts c back and takes s out again, restoring the
                                                                    ' shoe state the enclosing loops expect.
                                                                    CurrentShoe.Undeal(c, 1)
                                                                    CurrentShoe.Deal(s, 1)
                                                                ElseIf PlayerHands(i).HitHand(c) Then

                                                                    ' In the ordinary case the value is the stand EV of
                                                                    ' the hand reached by adding c, read at the same
                                                                    ' pair index and j, so those stand values must be
                                                                    ' computed before this routine runs.
                                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) + 2 * p * PlayerHands(PlayerHands(i).HitHand(c)).SplitEVs(PlayerHands(PlayerHands(i).HitHand(c)).PairIndex(h), j).StandEV(s)
                                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s) + 2 * p * PlayerHands(PlayerHands(i).HitHand(c)).SplitEVs(PlayerHands(PlayerHands(i).HitHand(c)).PairIndex(h), j).StandPushEV(s)

                                                                Else
                                                                    'This is when Hand(i).Hand.Total + CUp >= 21, the player busts and all stand EVs are -1
                                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) - 2 * p

                                                                End If
                                                            End If
                                                        End If
                                                    Next

                                                    ' Returns the split hand's cards before the
                                                    ' comparison, so the next j starts from a shoe
                                                    ' lacking only the upcard.
                                                    CurrentShoe.Undeal(SplitHand)
                                                    ' The test is strictly greater, so on a tie the play
                                                    ' already stored stays. The push EV is copied
                                                    ' together with the EV so that both describe the
                                                    ' same play.
                                                    If PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) > Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratEV(s) Then
                                                        Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).Strat(s) = 2
                                                        Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s)
                                                        Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratPushEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s)
                                                    End If
                                                End If
                                                ' Undoes the additions above for every j that passed
                                                ' the shoe check, keeping SplitHand equal to the
                                                ' player hand between iterations.
                                                SplitHand.Cards(h) -= (NPxHands(j).NP + 1)
                                                SplitHand.NumCards -= (NPxHands(j).NP + 1)
                                            ElseIf CDPN Then

                                                ' With CDPN set, entries with NN above zero are not
                                                ' computed by dealing. Instead, one pair card is
                                                ' held out of the shoe and the value is blended from
                                                ' other entries.
                                                CurrentShoe.Deal(h, 1)

                                                If NPxHands(j).NP + PlayerHands(i).Hand.Cards(h) > CurrentShoe.Cards(h) Then
                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) = 0
                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s) = 0
                                                    DoubleEVAdj(j) = 0

                                                Else
                                                    ' DoubleEVAdj(j) is a ratio of pair cards still
                                                    ' available to cards left. For the plain NN-of-one
                                                    ' case, take 15 of h in the shoe, 2 in hand and NP
                                                    ' of 1: that gives 12 on top. With 300 cards left, 2
                                                    ' in hand, NN of 1 and NP of 1, the bottom is 297,
                                                    ' for a ratio of about 0.0404.
                                                    If NPxHands(j).NN = 1 Then
                                                        If s = 1 And CheckAce Then
                                                            If h = 10 Then
                                                                ' With an ace up, CheckAce set and h a ten, the
                                                                ' denominator drops the +1 used in the plain case.
                                                                DoubleEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            Else
                                                                ' With an ace up and any other pair card, the
                                                                ' available count x is reduced by x over the
                                                                ' remaining non-ten count plus one. For example, x
                                                                ' of 12, a denominator of 296 and 96 tens left give
                                                                ' (12 - 12/201)/296, about 0.0403.
                                                                DoubleEVAdj(j) = ((CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) - (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1 - (CurrentShoe.Cards(10) - PlayerHands(i).Hand.Cards(10)))) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            End If
                                                        ElseIf s = 10 And CheckTen Then
                                                            If h = 1 Then
                                                                DoubleEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            Else
                                                                ' Same form as the ace-up case, with aces taking the
                                                                ' place of tens.
                                                                DoubleEVAdj(j) = ((CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) - (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1 - (CurrentShoe.Cards(1) - PlayerHands(i).Hand.Cards(1)))) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            End If
                                                        Else
                                                            DoubleEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1)
                                                        End If
                                                    Else
                                                        ' In VB And binds tighter than Or, so this test
                                                        ' reads (ace up with CheckAce) or (ten up with
                                                        ' CheckTen).
                                                        If s = 1 And CheckAce Or s = 10 And CheckTen Then
                                                            ' For deeper entries under such an upcard, the ratio
                                                            ' itself is blended from the UCH and CH ratios,
                                                            ' weighted by the UCH ratio.
                                                            DoubleEVAdj(j) = ConditionalValue(DoubleEVAdj(NPxHands(j).UCH), DoubleEVAdj(NPxHands(j).CH), DoubleEVAdj(NPxHands(j).UCH))
                                                        Else
                                                            DoubleEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1)
                                                        End If
                                                    End If
                                                    ' The DEV and push EV of this entry come from the
                                                    ' UCH and CH entries for the same upcard, weighted
                                                    ' by DoubleEVAdj(j).
                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) = ConditionalValue(PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), NPxHands(j).UCH).DEV(s), PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), NPxHands(j).CH).DEV(s), DoubleEVAdj(j))
                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s) = ConditionalValue(PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), NPxHands(j).UCH).DPushEV(s), PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), NPxHands(j).CH).DPushEV(s), DoubleEVAdj(j))
                                                End If

                                                ' Puts back the pair card held out above before the
                                                ' comparison, so the shoe again lacks only the
                                                ' upcard.
                                                CurrentShoe.Undeal(h, 1)

                                                If PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s) > Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratEV(s) Then
                                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).Strat(s) = 2
                                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DEV(s)
                                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratPushEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).DPushEV(s)
                                                End If

                                            End If
                                        End If
                                    Next
                                    ' Returns the upcard taken at the top of this loop, leaving
                                    ' the shoe as it was before this hand.
                                    CurrentShoe.Undeal(s, 1)
                                End If
                            Next
                        End If
                    Next
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Fills SplitEVs(...).SurrEV for surrendering after a split and writes strategy code 5 when
    ''' that value beats the stored best EV. It runs only when SAS is set, skips aces unless SSA is
    ''' set, and considers only hands of more than one card. The first pass evaluates the entries
    ''' listed in SplitCalcHands directly. The CDPN pass then fills every entry with NN above zero
    ''' by blending.
    ''' </summary>
    Private Sub ComputeSplitSurrender()

        Dim i, j, k As Integer
        Dim SplitHand As New BJCAHandClass
        Dim TempHandEVs As BJCAHandEVsClass
        ' Indexed by j from 0 to 11, matching the range of NSplitHands used in the CDPN pass.
        Dim SurrenderEVAdj(11) As Double

        If SAS Then
            For h As Integer = 1 To 10
                If SplitAllowed(h) And Not (h = 1 And Not SSA) Then
                    For i = 1 To NumPHands
                        If PlayerHands(i).Hand.NumCards > 1 And PlayerHands(i).Hand.Cards(h) > 0 Then
                            SplitHand.Copy(PlayerHands(i).Hand)

                            For j = 1 To NSplitCalcs
                                ' Checked against OriginalShoe, not CurrentShoe. The pair cards in
                                ' hand plus NP+1 more must fit the original count; for example, 2
                                ' in hand and NP of 1 need at least 4.
                                If PlayerHands(i).Hand.Cards(h) + NPxHands(SplitCalcHands(j)).NP + 1 - OriginalShoe.Cards(h) < 1 Then
                                    ' Unlike the double routine, nothing is dealt from the shoe
                                    ' here. The enlarged copy is passed straight to
                                    ' ComputeSurrenderHand.
                                    SplitHand.Cards(h) += NPxHands(SplitCalcHands(j)).NP + 1
                                    SplitHand.NumCards += NPxHands(SplitCalcHands(j)).NP + 1

                                    For s As Integer = 1 To 10
                                        If UCAllowed(s) And PlayerHands(i).RPostallowed(s) > 0 Then
                                            ' Only upcards with a nonzero RPostallowed entry are
                                            ' evaluated, and that entry is passed through to
                                            ' ComputeSurrenderHand.
                                            TempHandEVs = ComputeSurrenderHand(SplitHand, PlayerHands(i).RPostallowed(s), s)
                                            PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).SurrEV(s) = TempHandEVs.SurrEV(s)
                                            If PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).SurrEV(s) > Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).StratEV(s) Then
                                                Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).Strat(s) = 5
                                                Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).StratEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).SurrEV(s)
                                                ' A surrender has no push outcome, so the push EV
                                                ' stored with it is zero.
                                                Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), SplitCalcHands(j)).StratPushEV(s) = 0
                                            End If
                                        End If
                                    Next
                                    ' Restores the copy to the player hand before the next listed
                                    ' entry.
                                    SplitHand.Cards(h) -= (NPxHands(SplitCalcHands(j)).NP + 1)
                                    SplitHand.NumCards -= (NPxHands(SplitCalcHands(j)).NP + 1)
                                End If
                            Next

                            If CDPN Then

                                ' One pair card is held out of the shoe for the whole CDPN pass
                                ' and returned after it.
                                CurrentShoe.Deal(h, 1)

                                For j = 0 To NSplitHands
                                    ' Only entries with NN above zero are blended here. Each one
                                    ' relies on the entries at its UCH and CH indexes already
                                    ' holding SurrEV values.
                                    If NPxHands(j).NN > 0 Then
                                        For s As Integer = 1 To 10
                                            If UCAllowed(s) And CurrentShoe.Cards(s) > 0 Then
                                                ' Unlike the first pass, this pass deals the upcard,
                                                ' so the ratios below see it removed.
                                                CurrentShoe.Deal(s, 1)

                                                ' When too few pair cards remain for this entry, its
                                                ' SurrEV and ratio are set to zero. A later entry
                                                ' then reads that zero ratio through its UCH index.
                                                If NPxHands(j).NP + PlayerHands(i).Hand.Cards(h) > CurrentShoe.Cards(h) Then
                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).SurrEV(s) = 0
                                                    SurrenderEVAdj(j) = 0
                                                Else
                                                    ' The ratios follow the same cases as in
                                                    ' ComputeSplitDouble. An ace or ten upcard with its
                                                    ' check flag set changes the denominator or
                                                    ' discounts the pair count, and deeper entries under
                                                    ' such an upcard are blended.
                                                    If NPxHands(j).NN = 1 Then
                                                        If s = 1 And CheckAce Then
                                                            If h = 10 Then
                                                                SurrenderEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            Else
                                                                SurrenderEVAdj(j) = ((CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) - (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1 - (CurrentShoe.Cards(10) - PlayerHands(i).Hand.Cards(10)))) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            End If
                                                        ElseIf s = 10 And CheckTen Then
                                                            If h = 1 Then
                                                                SurrenderEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            Else
                                                                SurrenderEVAdj(j) = ((CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) - (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1 - (CurrentShoe.Cards(1) - PlayerHands(i).Hand.Cards(1)))) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP)
                                                            End If
                                                        Else
                                                            SurrenderEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1)
                                                        End If
                                                    Else
                                                        If s = 1 And CheckAce Or s = 10 And CheckTen Then
                                                            SurrenderEVAdj(j) = ConditionalValue(SurrenderEVAdj(NPxHands(j).UCH), SurrenderEVAdj(NPxHands(j).CH), SurrenderEVAdj(NPxHands(j).UCH))
                                                        Else
                                                            SurrenderEVAdj(j) = (CurrentShoe.Cards(h) - PlayerHands(i).Hand.Cards(h) - NPxHands(j).NP) / (CurrentShoe.CardsLeft - PlayerHands(i).Hand.NumCards - NPxHands(j).NN - NPxHands(j).NP + 1)
                                                        End If
                                                    End If
                                                    ' The surrender EV is blended from the UCH and CH
                                                    ' entries for the same upcard, weighted by this
                                                    ' entry's ratio.
                                                    PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).SurrEV(s) = ConditionalValue(PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), NPxHands(j).UCH).SurrEV(s), PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), NPxHands(j).CH).SurrEV(s), SurrenderEVAdj(j))
                                                End If

                                                ' The upcard goes back before the comparison, so the
                                                ' next upcard starts from a shoe lacking only the
                                                ' held-out pair card.
                                                CurrentShoe.Undeal(s, 1)

                                                ' As elsewhere, a tie keeps the stored play. When
                                                ' surrender wins, its push EV is stored as zero.
                                                If PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).SurrEV(s) > Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratEV(s) Then
                                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).Strat(s) = 5
                                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratEV(s) = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(h), j).SurrEV(s)
                                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(h), j).StratPushEV(s) = 0
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                                ' Returns the pair card held out at the start of the CDPN pass.
                                CurrentShoe.Undeal(h, 1)
                            End If
                        End If
                    Next
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs the hit calculation for each allowed pair card that has at least two copies in the
    ''' shoe, skipping aces unless HSA is set. Totals are processed as hard 21 to 11, then soft 21
    ''' to 12, then hard 10 to 4, so every hand one card away is finished first. For example, hard
    ''' 15 plus 2 is hard 17, soft 16 plus a 10 is hard 16, and hard 10 plus an ace is soft 21.
    ''' </summary>
    Private Sub ComputeSplitHit()

        'h - the current paircard

        Dim c As Integer

        For h As Integer = 1 To 10
            If SplitAllowed(h) And (CurrentShoe.Cards(h) > 1 And Not (h = 1 And Not HSA)) Then
                For c = 21 To 11 Step -1
                    ComputeSplitHitTotal(c, False, h)
                Next
                For c = 21 To 12 Step -1
                    ComputeSplitHitTotal(c, True, h)
                Next
                For c = 10 To 4 Step -1
                    ComputeSplitHitTotal(c, False, h)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' For every split-pair hand with the given total and softness, accumulates HitEV and HitPushEV
    ''' per upcard and entry j from the best strategy values of the hands one card away, and writes
    ''' strategy code 4 when hitting beats the stored best EV. Nothing here resets HitEV, so the
    ''' sums assume it starts at zero.
    ''' </summary>
    Private Sub ComputeSplitHitTotal(ByVal Total As Integer, ByVal Soft As Boolean, ByVal paircard As Integer)

        Dim k, j, c As Integer
        ' A(j, c) holds the draw chance of card c for entry j, and Factor(j) holds the chance of a
        ' pair card. Both are indexed 0 to 11 by j, and entries with NN above zero read earlier
        ' rows through UCH and CH.
        Dim A(11, 10), Factor(11) As Double
        Dim CheckHit As Double
        Dim i As Integer

        ' CInt(True) is -1 in VB, so the second index is 0 for soft and 1 for hard. The result is
        ' the first hand in a list chained by NextHand and ending at 0.
        i = PlayerHandTotal(Total, CInt(Soft) + 1)

        Do While i <> 0
            ' Hands without the pair card are skipped, but the walk still moves on through
            ' NextHand.
            If PlayerHands(i).Hand.Cards(paircard) > 0 Then
                ' Removes this hand's cards from the shoe for every probability computed below.
                CurrentShoe.Deal(PlayerHands(i).Hand)

                For s As Integer = 1 To 10
                    If UCAllowed(s) And CurrentShoe.Cards(s) > 0 Then
                        CurrentShoe.Deal(s, 1)

                        For j = 0 To NSplitHands
                            ' An entry is zeroed when the shoe cannot supply NP+1 more pair cards,
                            ' or when it needs blending (NN above zero) but CDPN is off.
                            If NPxHands(j).NP + 1 > CurrentShoe.Cards(paircard) Or (NPxHands(j).NN > 0 And Not CDPN) Then
                                Factor(j) = 0
                                For c = 1 To 10
                                    A(j, c) = 0
                                Next
                            Else
                                'Compute factor(j) - the probability of the paircard
                                If NPxHands(j).NN = 0 Then
                                    ' The NP+1 pair cards are out of the shoe only while CardProb
                                    ' runs, so Factor(j) is the chance of yet another pair card
                                    ' with them gone.
                                    CurrentShoe.Deal(paircard, NPxHands(j).NP + 1)
                                    Factor(j) = CardProb(paircard, s)
                                    CurrentShoe.Undeal(paircard, NPxHands(j).NP + 1)
                                Else
                                    ' Deeper entries mix the UCH and CH factors, weighted by the
                                    ' UCH factor itself.
                                    Factor(j) = ConditionalValue(Factor(NPxHands(j).UCH), Factor(NPxHands(j).CH), Factor(NPxHands(j).UCH))
                                End If

                                For c = 1 To 10
                                    ' When no copies of c are left, its A value is not updated and
                                    ' the card adds nothing to the sums.
                                    If CurrentShoe.Cards(c) Then

                                        'Get A(j, c) - the probability of next chain reaction card c
                                        If NPxHands(j).NN = 0 Then
                                            ' The same temporary removal of NP+1 pair cards
                                            ' applies here, so the chance of c reflects them being
                                            ' gone.
                                            CurrentShoe.Deal(paircard, NPxHands(j).NP + 1)
                                            A(j, c) = CardProb(c, s)
                                            CurrentShoe.Undeal(paircard, NPxHands(j).NP + 1)
                                        Else
                                            ' Blended from the UCH and CH rows for the same c,
                                            ' weighted by Factor at UCH.
                                            A(j, c) = ConditionalValue(A(NPxHands(j).UCH, c), A(NPxHands(j).CH, c), Factor(NPxHands(j).UCH))
                                        End If

                                        'Get Check Hit value - an intermediate variable used to hold the A(j, c) value
                                        CheckHit = A(j, c)

                                        ' A nonzero HitHand(c) means adding c leads to a stored
                                        ' hand. That hand's StratEV plus BonusEV, read at the same
                                        ' pair index and j, is the value of continuing after the
                                        ' draw.
                                        If CheckHit > 0 And PlayerHands(i).HitHand(c) Then
                                            Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitEV(s) = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitEV(s) + CheckHit * (Opt.HandEVs(PlayerHands(i).HitHand(c)).SplitData(PlayerHands(PlayerHands(i).HitHand(c)).PairIndex(paircard), j).StratEV(s) + PlayerHands(PlayerHands(i).HitHand(c)).SplitEVs(PlayerHands(PlayerHands(i).HitHand(c)).PairIndex(paircard), j).BonusEV(s))
                                            Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitPushEV(s) = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitPushEV(s) + CheckHit * Opt.HandEVs(PlayerHands(i).HitHand(c)).SplitData(PlayerHands(PlayerHands(i).HitHand(c)).PairIndex(paircard), j).StratPushEV(s)
                                        Else
                                            ' When no hand is reached, the draw busts and loses
                                            ' one unit; for example, A(j, c) of 0.3 subtracts 0.3.
                                            ' A CheckHit of zero subtracts nothing.
                                            Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitEV(s) = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitEV(s) - CheckHit
                                        End If

                                    End If
                                Next

                                ' The test is strictly greater, so a tie keeps the earlier play.
                                ' The hit push EV is stored together with the hit EV.
                                If Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitEV(s) > Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).StratEV(s) Then
                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).Strat(s) = 4
                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).StratEV(s) = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitEV(s)
                                    Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).StratPushEV(s) = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(paircard), j).HitPushEV(s)
                                End If

                            End If
                        Next

                        ' Returns the upcard so the next upcard starts from a shoe lacking only
                        ' this hand.
                        CurrentShoe.Undeal(s, 1)
                    End If
                Next
                ' Restores the hand's cards to the shoe before moving to the next hand in the
                ' list.
                CurrentShoe.Undeal(PlayerHands(i).Hand)
            End If
            ' Advances along the list; the loop ends when NextHand is 0.
            i = PlayerHands(i).NextHand
        Loop
    End Sub

End Class
