' Strategies of class BJCA (CD, TD, TC and Forced), their game EVs and the public entry ComputeAll.
Partial Public Class BJCA

    ''' <summary>
    ''' Runs the whole analysis of a rule set: the optimal (CD) strategy through BJCART and its
    ''' game EVs, then the TD, TC and Forced strategies whose ComputeStrat is set with their
    ''' game EVs, and last the exception passes.
    ''' </summary>
    Public Sub ComputeAll(ByVal newRules As BJCARulesClass, Optional ByRef dpDict As BJCADealerProbsDictionary = Nothing)
        ' BJCART computes the optimal strategy; its result for one hand is not needed here.
        BJCART(New BJCAHandClass, 1, False, 0, newRules, dpDict)
        ComputeGameEVsStrat(Opt)
        If TD.ComputeStrat Then
            ComputeStrategy(TD)
            ComputeGameEVsStrat(TD)
        End If
        If TC.ComputeStrat Then
            ComputeStrategy(TC)
            ComputeGameEVsStrat(TC)
        End If
        If Forced.ComputeStrat Then
            ApplyForcedRules()
            ComputeStrategy(Forced)
            ComputeGameEVsStrat(Forced)
        End If
        ComputeExceptions()
        ComputeNCardExceptions()
    End Sub

    ''' <summary>
    ''' First optimal play of every hand of two or more cards from stand, double and surrender; the
    ''' hit EVs are not known yet, so ComputeOptHit settles the play.
    ''' </summary>
    Private Sub ComputeOptInitialStrat()
        Dim i, u As Integer
        Dim pushEV As Double
        For i = 1 To NumPHands
            If PlayerHands(i).Hand.NumCards > 1 Then
                For u = 1 To 10
                    If UCAllowed(u) And PlayerHands(i).HandEVs.Prob(u) > 0 Then
                        Opt.HandEVs(i).EVs.Strat(u) = GetBestHandStrat(Opt, i, u, False)
                        Opt.HandEVs(i).EVs.StratEV(u) = GetPlayEV(Opt, i, u, GetHandPlay(Opt, i, u, Opt.HandEVs(i).EVs.Strat(u)), pushEV)
                        Opt.HandEVs(i).EVs.StratPushEV(u) = pushEV
                    End If
                Next u
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Hit EVs of the optimal strategy and its final play, for every allowed upcard.
    ''' </summary>
    Private Sub ComputeOptHit()
        Dim u As Integer
        For u = 1 To 10
            If UCAllowed(u) And CardProb(u, 0) > 0 Then
                DealDCard(u)
                ComputeStratHit(Opt, u)
                UndealDCard(u)
            End If
        Next u
    End Sub

    ''' <summary>
    ''' Hit EVs and plays of cStrat against one upcard, which must already be dealt. A hand hits to
    ''' hands of a higher total, or from soft to hard, so the totals are done in the order of
    ''' ComputeDouble: hard 21 to 11, soft 21 to 12, hard 10 to 4.
    ''' </summary>
    Private Sub ComputeStratHit(ByRef cStrat As BJCAStrategyClass, ByVal upcard As Integer)
        Dim total As Integer
        For total = 21 To 11 Step -1
            ComputeStratHitTotal(cStrat, total, 1, upcard)
        Next total
        For total = 21 To 12 Step -1
            ComputeStratHitTotal(cStrat, total, 0, upcard)
        Next total
        For total = 10 To 4 Step -1
            ComputeStratHitTotal(cStrat, total, 1, upcard)
        Next total
    End Sub

    ''' <summary>
    ''' For the hands of one total and softness (soft = 0, hard = 1): the hit EV of each, the
    ''' total-dependent play of the total (unless cStrat is "CD") and the play and EV of each hand.
    ''' Forced hands keep their code, "CD" hands and hands of NCardsCD cards or fewer take their own
    ''' best play, and the rest take the play of the total. That play is the code whose EV summed over
    ''' the hands it applies to, weighted by the probability of reaching each, is highest.
    ''' </summary>
    Private Sub ComputeStratHitTotal(ByRef cStrat As BJCAStrategyClass, ByVal total As Integer, ByVal soft As Integer, ByVal upcard As Integer)
        Dim i, j, c, k, pass, code, tdCode As Integer
        Dim p, w, sumW, hitEV, hitPushEV, pushEV As Double
        Dim codeEVs(5) As Double
        ' Candidate codes, in the order that keeps the earlier one on a tie.
        Dim codes() As Integer = {1, 4, 2, 3, 5, 6}
        Dim possible As Boolean

        i = PlayerHandTotal(total, soft)
        Do While i <> 0
            If PlayerHands(i).Hand.NumCards > 1 And PlayerHands(i).HandEVs.Prob(upcard) > 0 Then
                CurrentShoe.Deal(PlayerHands(i).Hand)
                hitEV = 0
                hitPushEV = 0
                For c = 1 To 10
                    p = CardProb(c, upcard)
                    If p > 0 Then
                        j = PlayerHands(i).HitHand(c)
                        If j > 0 Then
                            hitEV = hitEV + p * cStrat.HandEVs(j).EVs.StratEV(upcard)
                            hitPushEV = hitPushEV + p * cStrat.HandEVs(j).EVs.StratPushEV(upcard)
                        Else
                            hitEV = hitEV - p
                        End If
                    End If
                Next c
                CurrentShoe.Undeal(PlayerHands(i).Hand)
                cStrat.HandEVs(i).EVs.HitEV(upcard) = hitEV
                cStrat.HandEVs(i).EVs.HitPushEV(upcard) = hitPushEV
            End If
            i = PlayerHands(i).NextHand
        Loop

        tdCode = 0
        If cStrat.Name <> "CD" Then
            ' The first pass weighs the hands the strategy reaches (HandUsed, Multiplier), leaving
            ' out blackjacks and split pairs. If none is reached, the second weighs every hand.
            sumW = 0
            possible = False
            For pass = 1 To 2
                i = PlayerHandTotal(total, soft)
                Do While i <> 0
                    If PlayerHands(i).Hand.NumCards > 1 And PlayerHands(i).Hand.NumCards > cStrat.NCardsCD And PlayerHands(i).HandEVs.Prob(upcard) > 0 Then
                        If cStrat.HandEVs(i).PreForced(upcard) Then
                            If tdCode = 0 Then tdCode = cStrat.HandEVs(i).EVs.Strat(upcard)
                        ElseIf Not PlayerHands(i).Hand.IsBJ Then
                            possible = True
                            If pass = 2 Then
                                w = PlayerHands(i).HandEVs.Prob(upcard)
                            ElseIf cStrat.HandEVs(i).HandUsed(upcard) = 1 And cStrat.HandEVs(i).EVs.Strat(upcard) < 7 Then
                                w = PlayerHands(i).HandEVs.Prob(upcard) * cStrat.HandEVs(i).Multiplier(upcard)
                            Else
                                w = 0
                            End If
                            If w > 0 Then
                                sumW = sumW + w
                                For k = 0 To 5
                                    codeEVs(k) = codeEVs(k) + w * GetPlayEV(cStrat, i, upcard, GetHandPlay(cStrat, i, upcard, codes(k)), pushEV)
                                Next k
                            End If
                        End If
                    End If
                    i = PlayerHands(i).NextHand
                Loop
                If sumW > 0 Then Exit For
            Next pass
            If possible Then
                k = 0
                For j = 1 To 5
                    If codeEVs(j) > codeEVs(k) Then k = j
                Next j
                tdCode = codes(k)
            End If
            ' A forced strategy copied for an EOR holds only the totals of its full shoe.
            If Not cStrat.StratTD(total, soft) Is Nothing Then cStrat.StratTD(total, soft).Strat(upcard) = tdCode
        End If

        i = PlayerHandTotal(total, soft)
        Do While i <> 0
            If PlayerHands(i).Hand.NumCards > 1 And PlayerHands(i).HandEVs.Prob(upcard) > 0 Then
                If cStrat.HandEVs(i).PreForced(upcard) Then
                    code = cStrat.HandEVs(i).EVs.Strat(upcard)
                ElseIf cStrat.Name = "CD" Or PlayerHands(i).Hand.NumCards <= cStrat.NCardsCD Then
                    code = GetBestHandStrat(cStrat, i, upcard, True)
                Else
                    ' The plays the hand cannot take are dropped from the code of the total.
                    code = tdCode
                    If Not cStrat.HandEVs(i).DPreallowed(upcard) Then
                        If code = 2 Then code = 4
                        If code = 3 Then code = 1
                    End If
                    If cStrat.HandEVs(i).RPreallowed(upcard) = 0 Then
                        If code = 5 Then code = 4
                        If code = 6 Then code = 1
                    End If
                End If
                cStrat.HandEVs(i).EVs.Strat(upcard) = code
                cStrat.HandEVs(i).EVs.StratEV(upcard) = GetPlayEV(cStrat, i, upcard, GetHandPlay(cStrat, i, upcard, code), pushEV)
                cStrat.HandEVs(i).EVs.StratPushEV(upcard) = pushEV
            End If
            i = PlayerHands(i).NextHand
        Loop
    End Sub

    ''' <summary>
    ''' The best code of one hand from the plays cStrat allows it (hit only when useHit): 1 stand,
    ''' 4 hit, 2 or 3 double else hit or stand, 5 or 6 surrender else hit or stand. Ties keep the
    ''' earlier play.
    ''' </summary>
    Private Function GetBestHandStrat(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal upcard As Integer, ByVal useHit As Boolean) As Integer
        Dim strat As Integer = 0
        Dim bestEV As Double
        Dim hitFirst As Boolean = False

        If cStrat.HandEVs(index).SPreallowed(upcard) Then
            strat = 1
            bestEV = PlayerHands(index).HandEVs.StandEV(upcard) + PlayerHands(index).HandEVs.BonusEV(upcard)
        End If
        If useHit And cStrat.HandEVs(index).HPreallowed(upcard) Then
            hitFirst = (strat = 0 OrElse cStrat.HandEVs(index).EVs.HitEV(upcard) > bestEV)
            If hitFirst Then
                strat = 4
                bestEV = cStrat.HandEVs(index).EVs.HitEV(upcard)
            End If
        End If
        If cStrat.HandEVs(index).DPreallowed(upcard) AndAlso (strat = 0 OrElse PlayerHands(index).HandEVs.DEV(upcard) > bestEV) Then
            If hitFirst Then strat = 2 Else strat = 3
            bestEV = PlayerHands(index).HandEVs.DEV(upcard)
        End If
        If cStrat.HandEVs(index).RPreallowed(upcard) > 0 AndAlso (strat = 0 OrElse PlayerHands(index).HandEVs.SurrEV(upcard) > bestEV) Then
            If hitFirst Then strat = 5 Else strat = 6
        End If
        Return strat
    End Function

    ''' <summary>
    ''' The play a code gives one hand under the plays cStrat allows it: 1 stand, 2 double, 4 hit,
    ''' 5 surrender or 7 split.
    ''' </summary>
    Private Function GetHandPlay(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal upcard As Integer, ByVal code As Integer) As Integer
        Dim play As Integer
        Select Case code
            Case JBJCAStratEVs.JDbl
                If cStrat.HandEVs(index).DPreallowed(upcard) Then play = 2 Else play = 4
            Case JBJCAStratEVs.JRD
                If cStrat.HandEVs(index).DPreallowed(upcard) Then play = 2 Else play = 1
            Case JBJCAStratEVs.JHit
                play = 4
            Case JBJCAStratEVs.JRHit
                If cStrat.HandEVs(index).RPreallowed(upcard) > 0 Then play = 5 Else play = 4
            Case JBJCAStratEVs.JRStand, JBJCAStratEVs.JRSur
                If cStrat.HandEVs(index).RPreallowed(upcard) > 0 Then play = 5 Else play = 1
            Case JBJCAStratEVs.JSplit To JBJCAStratEVs.JSplitSurr
                play = 7
            Case Else
                play = 1
        End Select
        If play = 1 And Not cStrat.HandEVs(index).SPreallowed(upcard) Then
            play = 4
        ElseIf play = 4 And Not cStrat.HandEVs(index).HPreallowed(upcard) Then
            play = 1
        End If
        Return play
    End Function

    ''' <summary>
    ''' EV of one play (as from GetHandPlay) of a hand under cStrat, with its push probability in
    ''' pushEV.
    ''' </summary>
    Private Function GetPlayEV(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal upcard As Integer, ByVal play As Integer, ByRef pushEV As Double) As Double
        pushEV = 0
        Select Case play
            Case 2
                pushEV = PlayerHands(index).HandEVs.DPushEV(upcard)
                Return PlayerHands(index).HandEVs.DEV(upcard)
            Case 4
                pushEV = cStrat.HandEVs(index).EVs.HitPushEV(upcard)
                Return cStrat.HandEVs(index).EVs.HitEV(upcard)
            Case 5
                Return PlayerHands(index).HandEVs.SurrEV(upcard)
            Case 7
                Return cStrat.HandEVs(index).SplitEV(upcard)
            Case Else
                pushEV = PlayerHands(index).HandEVs.StandPushEV(upcard)
                Return PlayerHands(index).HandEVs.StandEV(upcard) + PlayerHands(index).HandEVs.BonusEV(upcard)
        End Select
    End Function

    ''' <summary>
    ''' Counts for one upcard how many ways cStrat reaches each hand: every hand of startCards cards
    ''' counts 1, and a hand passes its count to each hand it draws to when it has fewer than two
    ''' cards, when followStrat is False, or when its play is a hit (its post-split play when
    ''' postSplit). Multiplier gets the count, so Prob * Multiplier is the chance of reaching the
    ''' hand; HandUsed is 1 for hands reached, -1 for the others.
    ''' </summary>
    Private Sub GetHandsUsed(ByRef cStrat As BJCAStrategyClass, ByVal upcard As Integer, ByVal startCards As Integer, ByVal followStrat As Boolean, ByVal postSplit As Boolean)
        Dim i, j, c, n, play, maxCards As Integer
        maxCards = 0
        For i = 1 To NumPHands
            cStrat.HandEVs(i).Multiplier(upcard) = 0
            cStrat.HandEVs(i).HandUsed(upcard) = -1
            If PlayerHands(i).Hand.NumCards > maxCards Then maxCards = PlayerHands(i).Hand.NumCards
        Next i
        ' Hands are taken by number of cards, so a hand has all its counts before it passes them on.
        For n = startCards To maxCards
            For i = 1 To NumPHands
                If PlayerHands(i).Hand.NumCards = n Then
                    If n = startCards Then cStrat.HandEVs(i).Multiplier(upcard) = 1
                    If cStrat.HandEVs(i).Multiplier(upcard) > 0 Then
                        cStrat.HandEVs(i).HandUsed(upcard) = 1
                        If postSplit Then
                            play = cStrat.HandEVs(i).EVs.ForcedPostStrat(upcard)
                        Else
                            play = GetHandPlay(cStrat, i, upcard, cStrat.HandEVs(i).EVs.Strat(upcard))
                        End If
                        If n < 2 Or Not followStrat Or play = 4 Then
                            For c = 1 To 10
                                j = PlayerHands(i).HitHand(c)
                                If j > 0 AndAlso PlayerHands(j).HandEVs.Prob(upcard) > 0 Then
                                    cStrat.HandEVs(j).Multiplier(upcard) = cStrat.HandEVs(j).Multiplier(upcard) + cStrat.HandEVs(i).Multiplier(upcard)
                                End If
                            Next c
                        End If
                    End If
                End If
            Next i
        Next n
    End Sub

    ''' <summary>
    ''' Computes a strategy other than Opt (TD, TC or Forced): for each allowed upcard the
    ''' total-dependent plays and hit EVs, the split EVs and whether to split, and then the StratTD
    ''' sums over the hands the strategy reaches. Forced hands keep their codes.
    ''' </summary>
    Public Sub ComputeStrategy(ByRef cStrat As BJCAStrategyClass)
        Dim u, i, P, J, total, soft As Integer
        Dim w As Double
        Dim td As BJCATDStratClass

        For u = 1 To 10
            If UCAllowed(u) And CardProb(u, 0) > 0 Then
                ' The optimal plays of the hands not forced give the first weights.
                For i = 1 To NumPHands
                    If Not cStrat.HandEVs(i).PreForced(u) Then
                        cStrat.HandEVs(i).EVs.Strat(u) = Opt.HandEVs(i).EVs.Strat(u)
                    End If
                Next i
                DealDCard(u)
                GetHandsUsed(cStrat, u, 1, True, False)
                ComputeStratHit(cStrat, u)
                UndealDCard(u)

                If SPL > 0 Then
                    For P = 1 To 10
                        J = SplitIndex(P, u)
                        If J > 0 Then
                            ComputeSplit(cStrat, P, u)
                            If cStrat.HandEVs(J).PreForced(u) Then
                                If cStrat.HandEVs(J).EVs.Strat(u) >= 7 And cStrat.HandEVs(J).EVs.Strat(u) <= 11 Then
                                    cStrat.HandEVs(J).EVs.StratEV(u) = cStrat.HandEVs(J).SplitEV(u)
                                    cStrat.HandEVs(J).EVs.StratPushEV(u) = 0
                                End If
                            ElseIf cStrat.HandEVs(J).PAllowed(u) And cStrat.HandEVs(J).SplitEV(u) > cStrat.HandEVs(J).EVs.StratEV(u) Then
                                cStrat.HandEVs(J).EVs.Strat(u) = GetSplitStrat(cStrat, J, P, u)
                                cStrat.HandEVs(J).EVs.StratEV(u) = cStrat.HandEVs(J).SplitEV(u)
                                cStrat.HandEVs(J).EVs.StratPushEV(u) = 0
                            End If
                            ' Soft 12 and hard 4 hold only the pair, so a split shows in their row.
                            If (P = 1 Or P = 2) And cStrat.HandEVs(J).EVs.Strat(u) >= 7 And cStrat.HandEVs(J).EVs.Strat(u) <= 11 Then
                                If P = 1 Then
                                    cStrat.StratTD(12, 0).Strat(u) = cStrat.HandEVs(J).EVs.Strat(u)
                                Else
                                    cStrat.StratTD(4, 1).Strat(u) = cStrat.HandEVs(J).EVs.Strat(u)
                                End If
                            End If
                        End If
                    Next P
                End If

                ' StratTD sums: each EV averaged over the reached hands that may take the play,
                ' as ComputeEORForcedStrat does.
                GetHandsUsed(cStrat, u, 1, True, False)
                For total = 4 To 21
                    For soft = 0 To 1
                        td = cStrat.StratTD(total, soft)
                        If Not td Is Nothing Then
                            td.StratEV(u) = 0 : td.StratStandEV(u) = 0 : td.StratHitEV(u) = 0
                            td.StratDEV(u) = 0 : td.StratSurrEV(u) = 0
                            td.NetProb(u) = 0 : td.NetSProb(u) = 0 : td.NetHProb(u) = 0
                            td.NetDProb(u) = 0 : td.NetSurrProb(u) = 0
                        End If
                    Next soft
                Next total
                For i = 1 To NumPHands
                    If PlayerHands(i).Hand.NumCards > 1 And PlayerHands(i).Hand.NumCards > cStrat.NCardsCD And cStrat.HandEVs(i).HandUsed(u) = 1 _
                      And Not PlayerHands(i).Hand.IsBJ And (cStrat.HandEVs(i).EVs.Strat(u) < 7 Or cStrat.HandEVs(i).EVs.Strat(u) > 11) Then
                        td = cStrat.StratTD(PlayerHands(i).Hand.Total, CInt(PlayerHands(i).Hand.Soft) + 1)
                        w = PlayerHands(i).HandEVs.Prob(u) * cStrat.HandEVs(i).Multiplier(u)
                        td.NetProb(u) += w
                        td.StratEV(u) += w * cStrat.HandEVs(i).EVs.StratEV(u)
                        If cStrat.HandEVs(i).SPreallowed(u) Then
                            td.NetSProb(u) += w
                            td.StratStandEV(u) += w * PlayerHands(i).HandEVs.StandEV(u)
                        End If
                        If cStrat.HandEVs(i).HPreallowed(u) Then
                            td.NetHProb(u) += w
                            td.StratHitEV(u) += w * cStrat.HandEVs(i).EVs.HitEV(u)
                        End If
                        If cStrat.HandEVs(i).DPreallowed(u) Then
                            td.NetDProb(u) += w
                            td.StratDEV(u) += w * PlayerHands(i).HandEVs.DEV(u)
                        End If
                        If cStrat.HandEVs(i).RPreallowed(u) > 0 Then
                            td.NetSurrProb(u) += w
                            td.StratSurrEV(u) += w * PlayerHands(i).HandEVs.SurrEV(u)
                        End If
                    End If
                Next i
                For total = 4 To 21
                    For soft = 0 To 1
                        td = cStrat.StratTD(total, soft)
                        If Not td Is Nothing Then
                            If td.NetProb(u) <> 0 Then td.StratEV(u) = td.StratEV(u) / td.NetProb(u)
                            If td.NetSProb(u) <> 0 Then td.StratStandEV(u) = td.StratStandEV(u) / td.NetSProb(u)
                            If td.NetHProb(u) <> 0 Then td.StratHitEV(u) = td.StratHitEV(u) / td.NetHProb(u)
                            If td.NetDProb(u) <> 0 Then td.StratDEV(u) = td.StratDEV(u) / td.NetDProb(u)
                            If td.NetSurrProb(u) <> 0 Then td.StratSurrEV(u) = td.StratSurrEV(u) / td.NetSurrProb(u)
                        End If
                    Next soft
                Next total
            End If
        Next u
    End Sub

    ''' <summary>
    ''' Split code (7 to 11) of the pair hand index of paircard against upcard, from its unsplit
    ''' play as ComputeOptSplit maps it: after aces the best play HSA, DSA and SSA allow.
    ''' </summary>
    Private Function GetSplitStrat(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal paircard As Integer, ByVal upcard As Integer) As Integer
        Dim play As Integer
        Dim bestEV As Double
        If paircard = 1 Then
            play = 8 : bestEV = PlayerHands(index).HandEVs.StandEV(upcard)
            If HSA And cStrat.HandEVs(index).EVs.HitEV(upcard) > bestEV Then play = 10 : bestEV = cStrat.HandEVs(index).EVs.HitEV(upcard)
            If DSA And PlayerHands(index).HandEVs.DEV(upcard) > bestEV Then play = 9 : bestEV = PlayerHands(index).HandEVs.DEV(upcard)
            If SSA And PlayerHands(index).HandEVs.SurrEV(upcard) > bestEV Then play = 11
            If play = 8 And Not (HSA Or DSA Or SSA) Then play = 7
            Return play
        End If
        Select Case cStrat.HandEVs(index).EVs.Strat(upcard)
            Case 1
                Return 8
            Case 2
                If DAS Then Return 9 Else Return 10
            Case 3
                If DAS Then Return 9 Else Return 8
            Case 4
                Return 10
            Case 5
                If SAS Then Return 11 Else Return 10
            Case 6
                If SAS Then Return 11 Else Return 8
            Case Else
                Return cStrat.HandEVs(index).EVs.Strat(upcard)
        End Select
    End Function

    ''' <summary>
    ''' Game EVs of cStrat: by upcard, by the player's first card and net, from the two-card hands,
    ''' their probabilities and their strategy EVs (split EVs included). Against an upcard the dealer
    ''' checks, the hand EVs hold for no dealer blackjack, so the blackjack share is added here.
    ''' </summary>
    Public Sub ComputeGameEVsStrat(ByRef cStrat As BJCAStrategyClass)
        Dim u, c, i As Integer
        Dim w, ev, bjEV, sumW, sumUC As Double
        Dim firstEVs(10), firstProbs(10) As Double

        cStrat.GameEVs.NetGameEV = 0
        sumUC = 0
        For c = 1 To 10
            cStrat.GameEVs.CardProbs(c) = CardProb(c, 0)
            cStrat.GameEVs.UpcardEVs(c) = 0
            cStrat.GameEVs.FirstCardEVs(c) = 0
        Next c
        For u = 1 To 10
            If UCAllowed(u) And cStrat.GameEVs.CardProbs(u) > 0 Then
                GetHandsUsed(cStrat, u, 1, True, False)
                sumW = 0
                For i = 1 To NumPHands
                    If PlayerHands(i).Hand.NumCards = 2 And PlayerHands(i).HandEVs.Prob(u) > 0 Then
                        ' The count of a two-card hand is its number of card orders.
                        w = PlayerHands(i).HandEVs.Prob(u) * cStrat.HandEVs(i).Multiplier(u)
                        ev = cStrat.HandEVs(i).EVs.StratEV(u)
                        bjEV = GetDealerBJEV(i, u)
                        If Not PlayerHands(i).SuitedBonusEVs Is Nothing Then AddSuitedEVs(i, u, ev, bjEV)
                        If (u = 1 And CheckAce) Or (u = 10 And CheckTen) Then
                            ev = (1 - PlayerHands(i).HandEVs.BJProb(u)) * ev + PlayerHands(i).HandEVs.BJProb(u) * bjEV
                        End If
                        sumW = sumW + w
                        cStrat.GameEVs.UpcardEVs(u) = cStrat.GameEVs.UpcardEVs(u) + w * ev
                        ' The first card is each card of the hand with its share of the orders.
                        For c = 1 To 10
                            If PlayerHands(i).Hand.Cards(c) > 0 Then
                                firstProbs(c) = firstProbs(c) + cStrat.GameEVs.CardProbs(u) * w * PlayerHands(i).Hand.Cards(c) / 2
                                firstEVs(c) = firstEVs(c) + cStrat.GameEVs.CardProbs(u) * w * PlayerHands(i).Hand.Cards(c) / 2 * ev
                            End If
                        Next c
                    End If
                Next i
                If sumW > 0 Then cStrat.GameEVs.UpcardEVs(u) = cStrat.GameEVs.UpcardEVs(u) / sumW
                cStrat.GameEVs.NetGameEV = cStrat.GameEVs.NetGameEV + cStrat.GameEVs.CardProbs(u) * cStrat.GameEVs.UpcardEVs(u)
                sumUC = sumUC + cStrat.GameEVs.CardProbs(u)
            End If
        Next u
        If sumUC > 0 Then cStrat.GameEVs.NetGameEV = cStrat.GameEVs.NetGameEV / sumUC
        For c = 1 To 10
            If firstProbs(c) > 0 Then cStrat.GameEVs.FirstCardEVs(c) = firstEVs(c) / firstProbs(c)
        Next c
    End Sub

    ''' <summary>
    ''' Puts into the EVs of two-card hand index (ev, and bjEV against a dealer blackjack) the
    ''' share of the hand dealt in one suit, with its suited EVs, as SuitedNetEV does for Opt.
    ''' </summary>
    Private Sub AddSuitedEVs(ByVal index As Integer, ByVal upcard As Integer, ByRef ev As Double, ByRef bjEV As Double)
        Dim s As Integer
        Dim share, suitedBJEV As Double
        Dim plainEV As Double = ev
        Dim plainBJEV As Double = bjEV
        For s = 0 To 3
            share = PlayerHands(index).HandEVs.ProbSuited(upcard, s) / PlayerHands(index).HandEVs.Prob(upcard)
            suitedBJEV = PlayerHands(index).SuitedBonusEVs.SuitedStratBJEV(upcard, s)
            If suitedBJEV = 0 And Not PlayerHands(index).Hand.IsBJ Then suitedBJEV = -1
            ev = ev + share * (PlayerHands(index).SuitedBonusEVs.SuitedStratEV(upcard, s) - plainEV)
            bjEV = bjEV + share * (suitedBJEV - plainBJEV)
        Next s
    End Sub

    ''' <summary>
    ''' What a two-card hand gets when the dealer checks and has blackjack: BJStandEV for a
    ''' blackjack or where a bonus rule set it, else the bet is lost.
    ''' </summary>
    Private Function GetDealerBJEV(ByVal index As Integer, ByVal upcard As Integer) As Double
        If PlayerHands(index).Hand.IsBJ Or PlayerHands(index).HandEVs.BJStandEV(upcard) <> 0 Then
            Return PlayerHands(index).HandEVs.BJStandEV(upcard)
        End If
        Return -1
    End Function

End Class
