' Works out the player's expectation from splitting pairs and folds it into the optimal strategy
' tables. ComputeOptSplit drives the work: it either runs the split stand, double, surrender and
' hit calculations or calls LinkSplitOptStrat to copy post-split strategy onto split hands. It
' then calls ComputeSplit for each allowed pair and dealer up card, and overwrites the strategy
' code when splitting pays more. ComputeSplitRoundProbs turns the per-pair PxCards probabilities
' into weights for each resplit round and mixes the SplitRounds hand counts into NetHandProbs.
' Pair cards and up cards are indexed 1 to 10 throughout, and combinations the rule arrays
' disallow are skipped.
Partial Public Class BJCA
    ''' <summary>
    ''' TD, TC and Forced get their own split data slots in LinkSplitOptStrat only when their
    ''' ComputeStrat flag is True, while Opt gets them unconditionally.
    ''' </summary>
    Public TD As BJCAStrategyClass
    Public TC As BJCAStrategyClass
    Public Forced As BJCAStrategyClass
    Public NSplitHands As Integer
    Public NSplitCalcs As Integer
    ''' <summary>
    ''' Hand numbers, read at positions 1 to NSplitCalcs, that form the second index of the SplitEVs
    ''' and SplitData slots created in LinkSplitOptStrat.
    ''' </summary>
    Public SplitCalcHands() As Integer
    ''' <summary>
    ''' NRounds(R) is how many weighted branches of round R are summed into NetHandProbs.
    ''' </summary>
    Public NRounds() As Integer
    Public SplitProbs(,) As BJCASplitProbsClass
    Public SplitRounds As BJCASplitRoundsClass
    Public SplitRoundProbs(,) As BJCASplitRoundProbsClass
    ''' <summary>
    ''' Zero skips both ComputeSplitRoundProbs and ComputeOptSplit entirely; otherwise round numbers
    ''' 1 to SPL are processed.
    ''' </summary>
    Public SPL As Integer
    ''' <summary>
    ''' In ComputeOptSplit, CDP or CDPN selects the full post-split calculation path. HSA, DSA and
    ''' SSA decide which actions are weighed after splitting aces, and DAS and SAS choose the split
    ''' strategy code for other pairs.
    ''' </summary>
    Public HSA, DAS, SAS, DSA, SSA, CDP, CDPN As Boolean
    ''' <summary>
    ''' Indexed by pair card 1 to 10; a False entry skips that pair in strategy setup, linking and
    ''' split evaluation.
    ''' </summary>
    Public SplitAllowed() As Boolean
    ''' <summary>
    ''' For each pair card and up card with a nonzero SplitIndex, builds a probability weight for
    ''' each branch of each resplit round, then combines those weights with SplitRounds.Hands into
    ''' NetHandProbs.
    ''' </summary>
    Private Sub ComputeSplitRoundProbs()
        Dim P, H, i, RNum, PHNum As Integer
        If SPL > 0 Then
            For P = 1 To 10
                For H = 1 To 10
                    If SplitIndex(P, H) > 0 Then
                        ' Round 1 has a single branch, which is certain.
                        SplitRoundProbs(P, H).RoundProbs(1, 1) = 1
                        ' Round 2 partitions on PxCards(0,P) and PxCards(3,P), so its three
                        ' weights total 1. Example: with 0.1 and 0.2 the weights are 0.9*0.8=0.72,
                        ' 0.1 and 0.9*0.2=0.18.
                        SplitRoundProbs(P, H).RoundProbs(2, 1) = 1 - SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(2, 1) = SplitRoundProbs(P, H).RoundProbs(2, 1) * (1 - SplitProbs(P, H).PxCards(3, P))
                        SplitRoundProbs(P, H).RoundProbs(2, 2) = SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(2, 3) = 1 - SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(2, 3) = SplitRoundProbs(P, H).RoundProbs(2, 3) * SplitProbs(P, H).PxCards(3, P)
                        ' Round 3 splits the same two branches further using PxCards(1,P), (4,P)
                        ' and (9,P). Its eight weights also total 1: branches 2, 4, 5 and 7 add up
                        ' to PxCards(0,P), and branches 1, 3, 6 and 8 add up to the rest.
                        SplitRoundProbs(P, H).RoundProbs(3, 1) = 1 - SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 1) = SplitRoundProbs(P, H).RoundProbs(3, 1) * (1 - SplitProbs(P, H).PxCards(3, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 2) = SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 2) = SplitRoundProbs(P, H).RoundProbs(3, 2) * (1 - SplitProbs(P, H).PxCards(1, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 2) = SplitRoundProbs(P, H).RoundProbs(3, 2) * (1 - SplitProbs(P, H).PxCards(4, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 2) = SplitRoundProbs(P, H).RoundProbs(3, 2) * (1 - SplitProbs(P, H).PxCards(9, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 3) = 1 - SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 3) = SplitRoundProbs(P, H).RoundProbs(3, 3) * SplitProbs(P, H).PxCards(3, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 3) = SplitRoundProbs(P, H).RoundProbs(3, 3) * (1 - SplitProbs(P, H).PxCards(4, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 3) = SplitRoundProbs(P, H).RoundProbs(3, 3) * (1 - SplitProbs(P, H).PxCards(9, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 4) = SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 4) = SplitRoundProbs(P, H).RoundProbs(3, 4) * SplitProbs(P, H).PxCards(1, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 5) = SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 5) = SplitRoundProbs(P, H).RoundProbs(3, 5) * (1 - SplitProbs(P, H).PxCards(1, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 5) = SplitRoundProbs(P, H).RoundProbs(3, 5) * SplitProbs(P, H).PxCards(4, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 6) = 1 - SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 6) = SplitRoundProbs(P, H).RoundProbs(3, 6) * SplitProbs(P, H).PxCards(3, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 6) = SplitRoundProbs(P, H).RoundProbs(3, 6) * SplitProbs(P, H).PxCards(4, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 7) = SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 7) = SplitRoundProbs(P, H).RoundProbs(3, 7) * (1 - SplitProbs(P, H).PxCards(1, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 7) = SplitRoundProbs(P, H).RoundProbs(3, 7) * (1 - SplitProbs(P, H).PxCards(4, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 7) = SplitRoundProbs(P, H).RoundProbs(3, 7) * SplitProbs(P, H).PxCards(9, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 8) = 1 - SplitProbs(P, H).PxCards(0, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 8) = SplitRoundProbs(P, H).RoundProbs(3, 8) * SplitProbs(P, H).PxCards(3, P)
                        SplitRoundProbs(P, H).RoundProbs(3, 8) = SplitRoundProbs(P, H).RoundProbs(3, 8) * (1 - SplitProbs(P, H).PxCards(4, P))
                        SplitRoundProbs(P, H).RoundProbs(3, 8) = SplitRoundProbs(P, H).RoundProbs(3, 8) * SplitProbs(P, H).PxCards(9, P)
                        ' NetHandProbs(R,i,k) becomes the sum over branches of weight times
                        ' SplitRounds.Hands(R,branch,i,k), for k 0 and 1. Both sums are reset to
                        ' zero first, so repeated calls do not accumulate.
                        For RNum = 1 To SPL
                            For i = 0 To NSplitHands
                                SplitRoundProbs(P, H).NetHandProbs(RNum, i, 0) = 0
                                SplitRoundProbs(P, H).NetHandProbs(RNum, i, 1) = 0
                                For PHNum = 1 To NRounds(RNum)
                                    SplitRoundProbs(P, H).NetHandProbs(RNum, i, 0) = SplitRoundProbs(P, H).NetHandProbs(RNum, i, 0) + SplitRoundProbs(P, H).RoundProbs(RNum, PHNum) * SplitRounds.Hands(RNum, PHNum, i, 0)
                                    SplitRoundProbs(P, H).NetHandProbs(RNum, i, 1) = SplitRoundProbs(P, H).NetHandProbs(RNum, i, 1) + SplitRoundProbs(P, H).RoundProbs(RNum, PHNum) * SplitRounds.Hands(RNum, PHNum, i, 1)
                                Next
                            Next
                        Next
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Gives the strategy a fresh split state object for each allowed pair card and allowed up
    ''' card; existing objects are replaced, so values stored in them are lost.
    ''' </summary>
    Private Sub InitializeStrategySplitStates(ByRef cStrat As BJCAStrategyClass)
        Dim P, H As Integer
        For P = 1 To 10
            If SplitAllowed(P) = True Then
                For H = 1 To 10
                    If UCAllowed(H) = True Then
                        cStrat.SplitStateEVs(P, H) = New BJCASplitStateStrategyClass
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Creates split storage on each multi-card player hand that holds an allowed pair. It then
    ''' sets the Opt post-split strategy for each allowed up card from that hand's own Opt strategy
    ''' through GetPostSplitStrat.
    ''' </summary>
    Private Sub LinkSplitOptStrat()
        Dim P, K, H, SCNum As Integer
        For K = 1 To NumPHands
            ' Hands of one card get no split slots.
            If PlayerHands(K).Hand.NumCards > 1 Then
                For P = 1 To 10
                    If SplitAllowed(P) = True And PlayerHands(K).PairIndex(P) > 0 Then
                        For SCNum = 1 To NSplitCalcs
                            ' Objects are created only when the PlayerHands slot is empty, so
                            ' later calls keep the existing Opt, TD, TC and Forced SplitData and
                            ' only refresh strategies below. The slot is keyed by the hand's
                            ' PairIndex for P and the split calc hand number.
                            If PlayerHands(K).SplitEVs(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)) Is Nothing Then
                                PlayerHands(K).SplitEVs(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)) = New BJCAHandEVsClass
                                Opt.HandEVs(K).SplitData(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)) = New BJCAHandStrategyEVsClass
                                If TD.ComputeStrat = True Then TD.HandEVs(K).SplitData(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)) = New BJCAHandStrategyEVsClass
                                If TC.ComputeStrat = True Then TC.HandEVs(K).SplitData(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)) = New BJCAHandStrategyEVsClass
                                If Forced.ComputeStrat = True Then Forced.HandEVs(K).SplitData(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)) = New BJCAHandStrategyEVsClass
                            End If
                            ' Runs on every pass, even when the slots already existed, so the
                            ' copied strategies follow the current Opt.HandEVs.
                            For H = 1 To 10
                                If UCAllowed(H) = True Then
                                    Opt.HandEVs(K).SplitData(PlayerHands(K).PairIndex(P), SplitCalcHands(SCNum)).Strat(H) = GetPostSplitStrat(Opt.HandEVs(K).EVs.Strat(H), P, H, Opt, PlayerHands(K))
                                End If
                            Next
                        Next
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Evaluates each allowed pair against each allowed up card. When the split EV is strictly
    ''' higher than the stored strategy EV, it replaces that EV and recodes the strategy into the 7
    ''' to 11 range.
    ''' </summary>
    Private Sub ComputeOptSplit()
        Dim P, J, H, RNum As Integer : Dim ExpV As Double
        If SPL > 0 Then
            ' Parses as CDP Or (CDPN = True), which for Boolean flags equals CDP Or CDPN.
            If CDP Or CDPN = True Then
                ComputeSplitStand()
                ComputeSplitDouble()
                ComputeSplitSurrender()
                ComputeSplitHit()
            Else
                ' Without CDP or CDPN, post-split play reuses the existing Opt strategies instead
                ' of recomputing stand, double, surrender and hit values.
                LinkSplitOptStrat()
            End If
            For P = 1 To 10
                If SplitAllowed(P) = True Then
                    For H = 1 To 10
                        If UCAllowed(H) = True Then
                            ' J is the player hand index that SplitIndex gives for this pair and
                            ' up card; zero means there is nothing to evaluate.
                            J = SplitIndex(P, H)
                            If J > 0 Then
                                ComputeSplit(Opt, P, H)
                                ' Strict comparison: on a tie the existing strategy and EV are
                                ' kept.
                                If Opt.HandEVs(J).SplitEV(H) > Opt.HandEVs(J).EVs.StratEV(H) Then
                                    Opt.HandEVs(J).EVs.StratEV(H) = Opt.HandEVs(J).SplitEV(H)
                                    ' For aces, the post-split action is picked from EVs. The
                                    ' codes pair as 8 with stand, 10 with hit, 9 with double, 11
                                    ' with surrender, and 7 when no option flag is set.
                                    If P = 1 Then
                                        RNum = 1 : ExpV = PlayerHands(J).HandEVs.StandEV(H)
                                        ' Options are tried in the order stand, hit, double,
                                        ' surrender, and each must strictly beat the best so far,
                                        ' so ties favour the earlier one. Example: stand -0.10,
                                        ' HSA with hit 0.05 and DSA with double 0.02 give RNum 4
                                        ' and code 10. Hit reads Opt.HandEVs, while the other
                                        ' three read PlayerHands.
                                        If HSA And Opt.HandEVs(J).EVs.HitEV(H) > ExpV Then RNum = 4 : ExpV = Opt.HandEVs(J).EVs.HitEV(H)
                                        If DSA And PlayerHands(J).HandEVs.DEV(H) > ExpV Then RNum = 2 : ExpV = PlayerHands(J).HandEVs.DEV(H)
                                        If SSA And PlayerHands(J).HandEVs.SurrEV(H) > ExpV Then RNum = 5 : ExpV = PlayerHands(J).HandEVs.SurrEV(H)
                                        ' With none of HSA, DSA or SSA set, the result is code 7.
                                        ' If some flag is set but standing still wins, code 8 is
                                        ' kept.
                                        If RNum = 1 And Not (HSA Or DSA Or SSA) Then RNum = 0
                                        Select Case RNum
                                            Case 0
                                                Opt.HandEVs(J).EVs.Strat(H) = 7
                                            Case 1
                                                Opt.HandEVs(J).EVs.Strat(H) = 8
                                            Case 4
                                                Opt.HandEVs(J).EVs.Strat(H) = 10
                                            Case 2
                                                Opt.HandEVs(J).EVs.Strat(H) = 9
                                            Case 5
                                                Opt.HandEVs(J).EVs.Strat(H) = 11
                                            Case 3
                                        End Select
                                    ElseIf Opt.HandEVs(J).EVs.Strat(H) = 1 Then
                                        ' For other pairs, this and the following branches
                                        ' translate the old code: 1 becomes 8 and 4 becomes 10. 2
                                        ' and 3 become 9 under DAS, otherwise 10 and 8. 5 and 6
                                        ' become 11 under SAS, otherwise 10 and 8. Codes outside 1
                                        ' to 6 keep their value while the EV is still replaced.
                                        Opt.HandEVs(J).EVs.Strat(H) = 8
                                    ElseIf Opt.HandEVs(J).EVs.Strat(H) = 2 Then
                                        If DAS = True Then Opt.HandEVs(J).EVs.Strat(H) = 9 Else Opt.HandEVs(J).EVs.Strat(H) = 10
                                    ElseIf Opt.HandEVs(J).EVs.Strat(H) = 3 Then
                                        If DAS = True Then Opt.HandEVs(J).EVs.Strat(H) = 9 Else Opt.HandEVs(J).EVs.Strat(H) = 8
                                    ElseIf Opt.HandEVs(J).EVs.Strat(H) = 4 Then
                                        Opt.HandEVs(J).EVs.Strat(H) = 10
                                    ElseIf Opt.HandEVs(J).EVs.Strat(H) = 5 Then
                                        If SAS = True Then Opt.HandEVs(J).EVs.Strat(H) = 11 Else Opt.HandEVs(J).EVs.Strat(H) = 10
                                    ElseIf Opt.HandEVs(J).EVs.Strat(H) = 6 Then
                                        If SAS = True Then Opt.HandEVs(J).EVs.Strat(H) = 11 Else Opt.HandEVs(J).EVs.Strat(H) = 8
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
End Class
