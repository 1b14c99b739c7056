' Picks a playing decision and its expected values for a player hand at one dealer upcard. It
' works either for a single hand index after splitting aces, or for every hand that shares a
' total, softness and card count. The single-hand helper compares stand, hit, double and surrender
' EVs already stored on PlayerHands and Opt, gated by the HSA, DSA and SSA flags. The
' total-dependent routine walks the chain of hands that PlayerHandTotal and NextHand link for a
' total. It pools their probability-weighted EVs and settles the action over successive rounds,
' each round run or skipped according to the code earlier rounds left. SplitTotalIndex supplies a
' second hand whose strategy code can override the pooled result, and both routines need the hand
' EVs and cStrat entries filled before they are called.
Partial Public Class BJCA

#Region " Variables "

    ' COMMON VARIABLES

    Public SplitTotalIndex(,) As Integer

#End Region

#Region " Post-split aces and n-card EVs "

    ''' <summary>
    ''' Only upcard's slot is written in Result. Later actions replace the current choice only on a
    ''' strictly higher EV, so a tie keeps the earlier action in the order stand, hit, double,
    ''' surrender.
    ''' </summary>
    Private Function ComputePostSplitAcesStratRT(ByVal index As Integer, ByVal upcard As Integer) As BJCAStratHandEVsClass

        Dim Result As New BJCAStratHandEVsClass

        ' Stand is always scored, so its EV is the baseline the other actions must beat.
        Result.Strat(upcard) = 1
        Result.StratEV(upcard) = Me.PlayerHands(index).HandEVs.StandEV(upcard)

        If HSA Then

            ' Hit EV is read from Opt.HandEVs, while stand, double and surrender come from
            ' PlayerHands.
            Result.HitEV(upcard) = Me.Opt.HandEVs(index).EVs.HitEV(upcard)
            If Me.Opt.HandEVs(index).EVs.HitEV(upcard) > Result.StratEV(upcard) Then
                Result.Strat(upcard) = 4
                Result.StratEV(upcard) = Me.Opt.HandEVs(index).EVs.HitEV(upcard)
            End If

        End If

        If DSA Then

            Result.DEV(upcard) = Me.PlayerHands(index).HandEVs.DEV(upcard)
            If Me.PlayerHands(index).HandEVs.DEV(upcard) > Result.StratEV(upcard) Then
                Result.Strat(upcard) = 2
                Result.StratEV(upcard) = Me.PlayerHands(index).HandEVs.DEV(upcard)
            End If

        Else

            ' With DSA off no double EV is recorded, and only the allowed flag for this upcard is
            ' cleared.
            Result.DAllowed(upcard) = False

        End If

        If SSA Then

            Result.SurrEV(upcard) = Me.PlayerHands(index).HandEVs.SurrEV(upcard)
            If Me.PlayerHands(index).HandEVs.SurrEV(upcard) > Result.StratEV(upcard) Then
                Result.Strat(upcard) = 5   ' SSurr
                Result.StratEV(upcard) = Me.PlayerHands(index).HandEVs.SurrEV(upcard)
            End If

        Else

            ' With SSA off no surrender EV is recorded and RAllowed for this upcard is set to 0.
            Result.RAllowed(upcard) = 0  ' SSurr disallowed

        End If

        Return Result

    End Function

    'TOTAL DEPENDENT PLAY
    Public Function ComputeNCardStratEVs(ByRef cStrat As BJCAStrategyClass, ByVal total As Integer, ByVal soft As Integer, ByVal upcard As Integer, ByVal nCards As Integer, ByVal orMore As Boolean, ByVal orLess As Boolean, ByVal handsUsed As Boolean) As BJCATDStratClass

        'd is the optimal total EV
        'h is the current hand index

        Dim Result As New BJCATDStratClass

        ' Hands count when their card count equals nCards, is at least nCards with orMore, or is
        ' from 2 to nCards with orLess. With handsUsed set, only hands flagged HandUsed = 1 count,
        ' and each probability is scaled by its Multiplier.
        Dim h As Integer
        Dim best As Boolean
        Dim s As Integer
        ' d is the best pooled EV so far, ES/EH/ED/ER are pooled stand/hit/double/surrender sums,
        ' and ExpHitEV ends in Result.StratEV.
        Dim d, sumProb, ES, EH, ED, ER, ExpHitEV As Double
        Dim sdSS As Double
        Dim tempProb, tempSProb, tempHProb, tempRProb As Double

        sumProb = 0
        ExpHitEV = 0
        ED = 0
        ES = 0
        ER = 0

        sdSS = 0
        tempProb = 0
        tempSProb = 0
        tempHProb = 0
        tempRProb = 0

        ' PlayerHandTotal gives the first hand index for this total and softness, NextHand chains
        ' the rest, and 0 ends the chain.
        h = PlayerHandTotal(total, soft)
        Do While h <> 0

            ' Keeps the latest nonzero SplitEV among hands walked up to and including the first
            ' match; hands after that match are not read.
            If cStrat.HandEVs(h).SplitEV(upcard) <> 0 Then
                ExpHitEV = cStrat.HandEVs(h).SplitEV(upcard)
            End If

            ' This probe checks only an exact card count, ignoring orMore and orLess.
            best = (handsUsed = False Or cStrat.HandEVs(h).HandUsed(upcard) = 1) And PlayerHands(h).Hand.NumCards = nCards
            If best Then
                sumProb = sumProb + 1
                Exit Do
            End If

            h = PlayerHands(h).NextHand
        Loop

        If sumProb > 0 Then

            h = PlayerHandTotal(total, soft)
            Do While h <> 0

                best = (handsUsed = False Or cStrat.HandEVs(h).HandUsed(upcard) = 1) And ((PlayerHands(h).Hand.NumCards = nCards) Or (orMore = True And (PlayerHands(h).Hand.NumCards >= nCards)) Or (orLess = True And (PlayerHands(h).Hand.NumCards <= nCards) And (PlayerHands(h).Hand.NumCards > 1)))
                ' Round one pools only matching hands whose surrender and double flags are both
                ' set for this upcard.
                If best = True And cStrat.HandEVs(h).RPreallowed(upcard) And (cStrat.HandEVs(h).DPreallowed(upcard) = True) Then

                    If handsUsed Then
                        ' sumProb is reused from here on as the weight of the current hand, no
                        ' longer as a found flag.
                        sumProb = PlayerHands(h).HandEVs.Prob(upcard) * cStrat.HandEVs(h).Multiplier(upcard)
                    Else
                        sumProb = PlayerHands(h).HandEVs.Prob(upcard)
                    End If

                    sdSS = sdSS + sumProb
                    ' Sums are weighted but not divided by total weight, so rounds rank pooled
                    ' totals. For example, weights 0.3 and 0.1 with stand EVs -0.2 and 0.4 give ES
                    ' = -0.06 + 0.04 = -0.02.
                    ES = ES + sumProb * PlayerHands(h).HandEVs.StandEV(upcard)
                    ED = ED + sumProb * PlayerHands(h).HandEVs.DEV(upcard)
                    EH = EH + sumProb * cStrat.HandEVs(h).EVs.HitEV(upcard)
                    ER = ER + sumProb * PlayerHands(h).HandEVs.SurrEV(upcard)

                End If

                h = PlayerHands(h).NextHand

            Loop

            If sdSS <> 0 Then
                ' An exact zero sum becomes -2, so that action loses to any pooled sum above -2.
                If ES = 0 Then
                    ES = -2
                End If
                If ED = 0 Then
                    ED = -2
                End If
                If EH = 0 Then
                    EH = -2
                End If
                If ER = 0 Then
                    ER = -2
                End If
            End If

            If sdSS <> 0 Then

                s = 1
                d = ES

                If EH > d Then
                    s = 4
                    d = EH
                End If

                If ED > d Then
                    s = 2
                    d = ED
                End If

                ' This test alone uses >=, so surrender wins a tie with the best of stand, hit and
                ' double.
                If ER >= d Then
                    s = 5
                End If

            End If

            sdSS = 0
            ES = 0
            EH = 0
            ED = 0
            ER = 0

            ' s keeps its prior value, initially 0, whenever a round's pool is empty. Round two
            ' runs unless surrender won, pooling hands whose double flag is set without checking
            ' surrender.
            If s <> 5 And s <> 6 Then

                h = PlayerHandTotal(total, soft)
                Do While h <> 0

                    best = (handsUsed = False Or cStrat.HandEVs(h).HandUsed(upcard) = 1) And ((PlayerHands(h).Hand.NumCards = nCards) Or (orMore = True And (PlayerHands(h).Hand.NumCards >= nCards)) Or (orLess = True And (PlayerHands(h).Hand.NumCards <= nCards) And (PlayerHands(h).Hand.NumCards > 1)))

                    If best = True And cStrat.HandEVs(h).DPreallowed(upcard) = True Then

                        If handsUsed Then
                            sumProb = PlayerHands(h).HandEVs.Prob(upcard) * cStrat.HandEVs(h).Multiplier(upcard)
                        Else
                            sumProb = PlayerHands(h).HandEVs.Prob(upcard)
                        End If

                        sdSS = sdSS + sumProb
                        ES = ES + sumProb * PlayerHands(h).HandEVs.StandEV(upcard)
                        ED = ED + sumProb * PlayerHands(h).HandEVs.DEV(upcard)
                        EH = EH + sumProb * cStrat.HandEVs(h).EVs.HitEV(upcard)

                    End If

                    h = PlayerHands(h).NextHand

                Loop

            End If

            If sdSS <> 0 Then
                If ES = 0 Then
                    ES = -2
                End If
                If ED = 0 Then
                    ED = -2
                End If
                If EH = 0 Then
                    EH = -2
                End If
                ' ER is still zero from the reset, so with a non-empty pool it becomes -2 but is
                ' not compared in this round.
                If ER = 0 Then
                    ER = -2
                End If
            End If

            If sdSS <> 0 Then

                s = 1
                d = ES

                If EH > d Then
                    s = 4
                    d = EH
                End If

                If ED > d Then
                    s = 2
                End If

            End If

            sdSS = 0
            ES = 0
            EH = 0
            ED = 0
            ER = 0

            ' Round three runs unless s is 2 or 3, pooling hands whose surrender flag is positive
            ' to weigh stand, hit and surrender.
            If s <> 2 And s <> 3 Then

                h = PlayerHandTotal(total, soft)
                Do While h <> 0

                    best = (handsUsed = False Or cStrat.HandEVs(h).HandUsed(upcard) = 1) And ((PlayerHands(h).Hand.NumCards = nCards) Or (orMore = True And (PlayerHands(h).Hand.NumCards >= nCards)) Or (orLess = True And (PlayerHands(h).Hand.NumCards <= nCards) And (PlayerHands(h).Hand.NumCards > 1)))

                    If best = True And cStrat.HandEVs(h).RPreallowed(upcard) > 0 Then

                        If handsUsed Then
                            sumProb = PlayerHands(h).HandEVs.Prob(upcard) * cStrat.HandEVs(h).Multiplier(upcard)
                        Else
                            sumProb = PlayerHands(h).HandEVs.Prob(upcard)
                        End If

                        sdSS = sdSS + sumProb
                        ES = ES + sumProb * PlayerHands(h).HandEVs.StandEV(upcard)
                        EH = EH + sumProb * cStrat.HandEVs(h).EVs.HitEV(upcard)
                        ER = ER + sumProb * PlayerHands(h).HandEVs.SurrEV(upcard)

                    End If

                    h = PlayerHands(h).NextHand

                Loop

            End If

            If sdSS <> 0 Then
                If ES = 0 Then
                    ES = -2
                End If
                If EH = 0 Then
                    EH = -2
                End If
                If ER = 0 Then
                    ER = -2
                End If
            End If

            If sdSS <> 0 Then

                s = 1
                d = ES

                If EH > d Then
                    s = 4
                    d = EH
                End If

                ' Strict > here, so a tie between surrender and the better of stand and hit goes
                ' to stand or hit.
                If ER > d Then
                    s = 5
                End If

            End If

            ' ED and ER are not cleared, and if the next round is skipped ES and EH stay 0 into
            ' the checks below.
            sdSS = 0
            ES = 0
            EH = 0

            ' The last round pools every matching hand regardless of preallowed flags and compares
            ' only stand and hit.
            If s <> 2 And s <> 5 Then

                h = PlayerHandTotal(total, soft)
                Do While h <> 0

                    best = (handsUsed = False Or cStrat.HandEVs(h).HandUsed(upcard) = 1) And ((PlayerHands(h).Hand.NumCards = nCards) Or (orMore = True And (PlayerHands(h).Hand.NumCards >= nCards)) Or (orLess = True And (PlayerHands(h).Hand.NumCards <= nCards) And (PlayerHands(h).Hand.NumCards > 1)))

                    If best Then

                        If handsUsed Then
                            sumProb = PlayerHands(h).HandEVs.Prob(upcard) * cStrat.HandEVs(h).Multiplier(upcard)
                        Else
                            sumProb = PlayerHands(h).HandEVs.Prob(upcard)
                        End If

                        sdSS = sdSS + sumProb
                        ES = ES + sumProb * PlayerHands(h).HandEVs.StandEV(upcard)
                        EH = EH + sumProb * cStrat.HandEVs(h).EVs.HitEV(upcard)

                    End If

                    h = PlayerHands(h).NextHand

                Loop

            End If

            If sdSS <> 0 Then
                If ES = 0 Then
                    ES = -2
                End If
                If EH = 0 Then
                    EH = -2
                End If
            End If

            best = False
            ' Only hard 12 and total 4 with a positive SplitTotalIndex entry are checked. The
            ' override applies when that entry's strategy code at this upcard is 7 through 11.
            If ((total = 12 And soft = 0) Or (total = 4)) And (SplitTotalIndex(total, soft) > 0) Then
                Select Case cStrat.HandEVs(SplitTotalIndex(total, soft)).EVs.Strat(upcard)
                    Case 7, 8, 9, 10, 11
                        best = True
                End Select
            End If

            If best Then

                ' Tries double, then surrender, then hit over stand, each needing the matching
                ' post flag on the SplitTotalIndex entry, giving 9, 11 or 10; otherwise 8.
                If s = 2 And cStrat.HandEVs(SplitTotalIndex(total, soft)).DPostallowed(upcard) Then
                    s = 9
                Else
                    If s = 5 And cStrat.HandEVs(SplitTotalIndex(total, soft)).RPostallowed(upcard) > 0 Then
                        s = 11
                    Else
                        If EH > ES And cStrat.HandEVs(SplitTotalIndex(total, soft)).HPostallowed(upcard) Then
                            s = 10
                        Else
                            s = 8
                        End If
                    End If
                End If

            Else

                ' Determine the best stand EV only assuming intended strategy is not split

                If s = 2 Then
                    ' Code 2 becomes 3, and code 5 becomes 6 below, only when ES exceeds EH and
                    ' DAN (or SAN) is False.
                    If ES > EH And DAN = False Then
                        s = 3
                    End If
                Else
                    If s = 5 Then
                        If ES > EH And SAN = False Then
                            s = 6
                        End If
                    Else
                        ' Any other code, including 0 left by empty pools, is replaced by the last
                        ' round's stand-versus-hit result, with hit needing a strictly higher sum.
                        s = 1
                        d = ES
                        If EH > d Then
                            s = 4
                        End If
                    End If
                End If

            End If

            sdSS = 0
            tempProb = 0
            tempSProb = 0
            tempHProb = 0
            tempRProb = 0
            ES = 0
            EH = 0
            ED = 0
            ER = 0

            ' Each action is pooled only over matching hands where it is preallowed, so each
            ' reported EV averages its own subset.
            h = PlayerHandTotal(total, soft)
            Do While h <> 0

                best = (handsUsed = False Or cStrat.HandEVs(h).HandUsed(upcard) = 1) And ((PlayerHands(h).Hand.NumCards = nCards) Or (orMore = True And (PlayerHands(h).Hand.NumCards >= nCards)) Or (orLess = True And (PlayerHands(h).Hand.NumCards <= nCards) And (PlayerHands(h).Hand.NumCards > 1)))
                If best Then

                    If handsUsed Then
                        sumProb = PlayerHands(h).HandEVs.Prob(upcard) * cStrat.HandEVs(h).Multiplier(upcard)
                    Else
                        sumProb = PlayerHands(h).HandEVs.Prob(upcard)
                    End If

                    sdSS = sdSS + sumProb

                    If cStrat.HandEVs(h).SPreallowed(upcard) Then
                        tempSProb = tempSProb + sumProb
                        ES = ES + sumProb * PlayerHands(h).HandEVs.StandEV(upcard)
                    End If

                    If cStrat.HandEVs(h).HPreallowed(upcard) Then
                        tempHProb = tempHProb + sumProb
                        EH = EH + sumProb * cStrat.HandEVs(h).EVs.HitEV(upcard)
                    End If

                    If cStrat.HandEVs(h).DPreallowed(upcard) Then
                        tempProb = tempProb + sumProb
                        ED = ED + sumProb * PlayerHands(h).HandEVs.DEV(upcard)
                    End If

                    If cStrat.HandEVs(h).RPreallowed(upcard) > 0 Then
                        tempRProb = tempRProb + sumProb
                        ER = ER + sumProb * PlayerHands(h).HandEVs.SurrEV(upcard)
                    End If

                End If

                h = PlayerHands(h).NextHand
            Loop

            ' Gives the weighted mean stand EV and the share of weight where stand is allowed.
            ' With the example weights, ES = -0.02 / 0.4 = -0.05; if double is allowed only on the
            ' 0.3 hand, tempProb = 0.3 / 0.4 = 0.75.
            If tempSProb <> 0 Then
                ES = ES / tempSProb
                tempSProb = tempSProb / sdSS
            End If

            If tempHProb <> 0 Then
                EH = EH / tempHProb
                tempHProb = tempHProb / sdSS
            End If

            If tempProb <> 0 Then
                ED = ED / tempProb
                tempProb = tempProb / sdSS
            End If

            ' An action preallowed on no matching hand keeps both its EV and its share at 0.
            If tempRProb <> 0 Then
                ER = ER / tempRProb
                tempRProb = tempRProb / sdSS
            End If

            Result.Strat(upcard) = s
            Result.StratStandEV(upcard) = ES
            Result.StratHitEV(upcard) = EH
            Result.StratDEV(upcard) = ED
            Result.StratSurrEV(upcard) = ER
            ' StratEV holds the SplitEV from the first walk, not the EV of the chosen action s.
            Result.StratEV(upcard) = ExpHitEV

            ' NetProb is the raw total weight; the four Net*Prob values below are fractions of it.
            Result.NetProb(upcard) = sdSS
            Result.NetSProb(upcard) = tempSProb
            Result.NetHProb(upcard) = tempHProb
            Result.NetDProb(upcard) = tempProb
            Result.NetSurrProb(upcard) = tempRProb

        End If

        ' When no hand had exactly nCards cards, Result comes back with none of these fields set.
        Return Result

    End Function

#End Region

End Class
