' Part of the BJCA blackjack calculator that reports the active rules to an Excel workbook, moves
' strategy and expected values between BJCA instances, and recomputes per-total figures for a
' forced strategy. CopyEOREVs and CopyEORForcedStrat translate hand indices through another
' instance's FindPlayerHand, so per-hand data lines up even when the two instances number hands
' differently. ComputeEORForcedStrat relies on PlayerHands, hand probabilities and per-hand EVs
' already filled in, and it ends by recomputing game EVs. BJCART runs a whole analysis for a new
' rule set and then pulls out the values for one hand against one upcard. All methods read the
' shared UCAllowed, PlayerHands and Forced/Opt/TD strategy state.
Partial Public Class BJCA
    ''' <summary>
    ''' When set, this wins over every peek option in the Rules sheet's B3 text.
    ''' </summary>
    Public ENHC As Boolean
    ''' <summary>
    ''' Read by BJCART: when True, a post-split ace hand whose strategy code is 7 keeps its ordinary
    ''' values instead of being recomputed.
    ''' </summary>
    Public SMA As Boolean
    Public SAN As Boolean
    ''' <summary>
    ''' This and the other String rule fields are written unchanged as text cells in
    ''' PrintRulesExcel.
    ''' </summary>
    Public SurrType As String
    Public MacauType As String
    Public DeckType As String
    Public DoubleType As String
    Public DAN As Boolean
    ''' <summary>
    ''' Rule names from this list are printed in column C of the Special Rules sheet before those of
    ''' ForcedRulesList.
    ''' </summary>
    Public ForcedTableRulesList As BJCAForcedRulesListClass
    Public ForcedRulesList As BJCAForcedRulesListClass
    ''' <summary>
    ''' Writes the rules into fixed cells on the "Rules" sheet and the enabled bonus and forced rule
    ''' names on "Special Rules". It clears the target ranges first so no values from an earlier run
    ''' survive, including rows in B1:B29 that this method never writes.
    ''' </summary>
    Private Sub PrintRulesExcel(ByVal workBook As Excel.Workbook)
        Dim i, ibc As Integer
        Dim cRow As Integer
        Dim xlws As Excel.Worksheet
        xlws = workBook.Worksheets("Rules")
        xlws.Select()
        xlws.Range("B1:B29").ClearContents()
        xlws.Range("E2:N6").ClearContents()
        xlws.Range("E11:N11").ClearContents()
        xlws.Range("E16:E21").ClearContents()
        xlws.Range("B1").Select()
        xlws.Range("B1").Formula = DeckType
        ' Shoe grid E2:N6: one column per rank 1 to 10, with the card count in row 2 and the four
        ' suit counts in rows 3 to 6.
        For i = 1 To 10
            xlws.Range("E2").Offset(0, i - 1).Formula = OriginalShoe.Cards(i)
            xlws.Range("E2").Offset(1, i - 1).Formula = OriginalShoe.Suits(i, 0)
            xlws.Range("E2").Offset(2, i - 1).Formula = OriginalShoe.Suits(i, 1)
            xlws.Range("E2").Offset(3, i - 1).Formula = OriginalShoe.Suits(i, 2)
            xlws.Range("E2").Offset(4, i - 1).Formula = OriginalShoe.Suits(i, 3)
        Next
        ' S17 is printed only when StandOnSoft equals CS17; any other value prints H17.
        If StandOnSoft = CS17 Then
            xlws.Range("B2").Formula = "S17"
        Else
            xlws.Range("B2").Formula = "H17"
        End If
        ' Checked in order, so the first flag set wins, and OBO is printed when none of them is
        ' set.
        If ENHC Then
            xlws.Range("B3").Formula = "ENHC"
        ElseIf BBO Then
            xlws.Range("B3").Formula = "BBO"
        ElseIf OBBO Then
            xlws.Range("B3").Formula = "OBBO"
        ElseIf AOBBO Then
            xlws.Range("B3").Formula = "AOBBO"
        Else
            xlws.Range("B3").Formula = "OBO"
        End If
        xlws.Range("B4").Formula = DoubleType
        xlws.Range("B14").Formula = DAN
        xlws.Range("B5").Formula = DAS
        xlws.Range("B6").Formula = SurrType
        xlws.Range("B19").Formula = SAN
        ' The numeric split limit gets a text prefix, e.g. SPL = 3 writes "SPL3".
        xlws.Range("B7").Formula = "SPL" & CStr(SPL)
        xlws.Range("B8").Formula = BJPays
        xlws.Range("B10").Formula = SMA
        xlws.Range("B11").Formula = HSA
        xlws.Range("B12").Formula = DSA
        xlws.Range("B13").Formula = SSA
        ' DSoftAllHard takes precedence over DSoft19Hard; with neither set the cell reads "False".
        If DSoftAllHard Then
            xlws.Range("B16").Formula = "All"
        ElseIf DSoft19Hard Then
            xlws.Range("B16").Formula = "19 Only"
        Else
            xlws.Range("B16").Formula = "False"
        End If
        xlws.Range("B18").Formula = SurrPays
        xlws.Range("B20").Formula = SurrDBJPays
        xlws.Range("B21").Formula = MacauType
        xlws.Range("B22").Formula = SAS
        ' CDP takes precedence over CDPN; with neither set the cell reads "CDZ-".
        If CDP Then
            xlws.Range("B24").Formula = "CDP"
        ElseIf CDPN Then
            xlws.Range("B24").Formula = "CDPN"
        Else
            xlws.Range("B24").Formula = "CDZ-"
        End If
        xlws.Range("B25").Formula = BJSplitAces
        xlws.Range("B26").Formula = BJSplitTens
        xlws.Range("B28").Formula = CheckTen
        xlws.Range("B29").Formula = CheckAce
        ' One SplitAllowed flag per rank goes across E11:N11, in the same column order as the shoe
        ' grid.
        For i = 1 To 10
            xlws.Range("E11").Offset(0, i - 1).Formula = SplitAllowed(i)
        Next
        ' PDTies for totals 17 to 22 fill E16:E21, e.g. index 17 goes to E16 and index 22 to E21.
        For i = 17 To 22
            xlws.Range("E16").Offset(i - 17, 0).Formula = PDTies(i)
        Next
        xlws = Nothing
        xlws = workBook.Worksheets("Special Rules")
        xlws.Select()
        ' Clears from A2 down to where End(xlDown) stops, removing names left from an earlier,
        ' possibly longer list.
        xlws.Range(xlws.Range("A2"), xlws.Range("A2").End(Excel.XlDirection.xlDown)).ClearContents()
        xlws.Range(xlws.Range("C2"), xlws.Range("C2").End(Excel.XlDirection.xlDown)).ClearContents()
        xlws.Range("A1").Select()
        ' cRow counts the rows written so far, so enabled rules stack with no gaps and "None" is
        ' written only when none are enabled.
        cRow = 0
        For ibc = 0 To BonusRulesList.NumRules - 1
            If BonusRulesList.L(ibc).RuleOn Then
                xlws.Range("A2").Offset(cRow, 0).Formula = BonusRulesList.L(ibc).Name
                cRow = cRow + 1
            End If
        Next
        If cRow = 0 Then
            xlws.Range("A2").Formula = "None"
        End If
        ' Table-forced and forced rule names share one counter, so both lists fill column C as a
        ' single run, e.g. two table rules and one forced rule land in C2, C3 and C4.
        cRow = 0
        For ibc = 0 To ForcedTableRulesList.NumRules - 1
            If ForcedTableRulesList.L(ibc).RuleOn Then
                xlws.Range("C2").Offset(cRow, 0).Formula = ForcedTableRulesList.L(ibc).Name
                cRow = cRow + 1
            End If
        Next
        For ibc = 0 To ForcedRulesList.NumRules - 1
            If ForcedRulesList.L(ibc).RuleOn Then
                xlws.Range("C2").Offset(cRow, 0).Formula = ForcedRulesList.L(ibc).Name
                cRow = cRow + 1
            End If
        Next
        If cRow = 0 Then
            xlws.Range("C2").Formula = "None"
        End If
        xlws = Nothing
    End Sub


    ''' <summary>
    ''' Fills newEVs with this instance's game EVs, its per-total strategy tables and its per-hand
    ''' EVs for the Forced, Opt (CD) and TD strategies. Target objects are created only when
    ''' missing, so repeat calls overwrite existing entries. Upcards that are not allowed keep
    ''' whatever newEVs already held.
    ''' </summary>
    Public Sub CopyEOREVs(ByRef newEVs As BJCAEORsClass, ByRef oldCA As BJCA)
        Dim i, iphand, j, ipair As Integer
        newEVs.ForcedNetGameEV = Forced.GameEVs.NetGameEV
        newEVs.CDNetGameEV = Opt.GameEVs.NetGameEV
        newEVs.TDNetGameEV = TD.GameEVs.NetGameEV
        For ipair = 4 To 21
            For i = 0 To 1
                ' Only hard totals 13 to 21 and soft totals 4 to 21 are copied, e.g. (10, 0) is
                ' skipped and (10, 1) is copied.
                If (ipair > 12 Or i = 1) Then
                    If Not Forced.StratTD(ipair, i) Is Nothing Then
                        If newEVs.ForcedStratTD(ipair, i) Is Nothing Then
                            newEVs.ForcedStratTD(ipair, i) = New BJCATDStratClass
                        End If
                        For j = 1 To 10
                            If UCAllowed(j) Then
                                newEVs.ForcedStratTD(ipair, i).Strat(j) = Forced.StratTD(ipair, i).Strat(j)
                                newEVs.ForcedStratTD(ipair, i).StratEV(j) = Forced.StratTD(ipair, i).StratEV(j)
                                newEVs.ForcedStratTD(ipair, i).StratStandEV(j) = Forced.StratTD(ipair, i).StratStandEV(j)
                                newEVs.ForcedStratTD(ipair, i).StratDEV(j) = Forced.StratTD(ipair, i).StratDEV(j)
                                newEVs.ForcedStratTD(ipair, i).StratSurrEV(j) = Forced.StratTD(ipair, i).StratSurrEV(j)
                                newEVs.ForcedStratTD(ipair, i).StratHitEV(j) = Forced.StratTD(ipair, i).StratHitEV(j)
                            End If
                        Next
                    End If
                    If Not TD.StratTD(ipair, i) Is Nothing Then
                        If newEVs.TDStratTD(ipair, i) Is Nothing Then
                            newEVs.TDStratTD(ipair, i) = New BJCATDStratClass
                        End If
                        For j = 1 To 10
                            If UCAllowed(j) Then
                                newEVs.TDStratTD(ipair, i).Strat(j) = TD.StratTD(ipair, i).Strat(j)
                                newEVs.TDStratTD(ipair, i).StratEV(j) = TD.StratTD(ipair, i).StratEV(j)
                                newEVs.TDStratTD(ipair, i).StratStandEV(j) = TD.StratTD(ipair, i).StratStandEV(j)
                                newEVs.TDStratTD(ipair, i).StratDEV(j) = TD.StratTD(ipair, i).StratDEV(j)
                                newEVs.TDStratTD(ipair, i).StratSurrEV(j) = TD.StratTD(ipair, i).StratSurrEV(j)
                                newEVs.TDStratTD(ipair, i).StratHitEV(j) = TD.StratTD(ipair, i).StratHitEV(j)
                            End If
                        Next
                    End If
                End If
            Next
        Next
        ' Single-card hands are skipped. Each hand is stored at oldCA's index for the same cards,
        ' so newEVs is keyed by oldCA's numbering while the values are read at this instance's
        ' iphand.
        For iphand = 1 To NumPHands
            If PlayerHands(iphand).Hand.NumCards > 1 Then
                ipair = oldCA.FindPlayerHand(PlayerHands(iphand).Hand)
                If newEVs.EVs(ipair) Is Nothing Then
                    newEVs.EVs(ipair) = New BJCAEOREVsClass
                End If
                For j = 1 To 10
                    If UCAllowed(j) Then
                        newEVs.EVs(ipair).StandEV(j) = PlayerHands(iphand).HandEVs.StandEV(j)
                        newEVs.EVs(ipair).StandPushEV(j) = PlayerHands(iphand).HandEVs.StandPushEV(j)
                        newEVs.EVs(ipair).DEV(j) = PlayerHands(iphand).HandEVs.DEV(j)
                        newEVs.EVs(ipair).DPushEV(j) = PlayerHands(iphand).HandEVs.DPushEV(j)
                        newEVs.EVs(ipair).SurrEV(j) = PlayerHands(iphand).HandEVs.SurrEV(j)
                        newEVs.EVs(ipair).ForcedStrat(j) = Forced.HandEVs(iphand).EVs.Strat(j)
                        newEVs.EVs(ipair).ForcedHitEV(j) = Forced.HandEVs(iphand).EVs.HitEV(j)
                        newEVs.EVs(ipair).ForcedHitPushEV(j) = Forced.HandEVs(iphand).EVs.HitPushEV(j)
                        newEVs.EVs(ipair).ForcedSplitEV(j) = Forced.HandEVs(iphand).SplitEV(j)
                        newEVs.EVs(ipair).CDStrat(j) = Opt.HandEVs(iphand).EVs.Strat(j)
                        newEVs.EVs(ipair).CDHitEV(j) = Opt.HandEVs(iphand).EVs.HitEV(j)
                        newEVs.EVs(ipair).CDHitPushEV(j) = Opt.HandEVs(iphand).EVs.HitPushEV(j)
                        newEVs.EVs(ipair).CDSplitEV(j) = Opt.HandEVs(iphand).SplitEV(j)
                        newEVs.EVs(ipair).TDStrat(j) = TD.HandEVs(iphand).EVs.Strat(j)
                        newEVs.EVs(ipair).TDHitEV(j) = TD.HandEVs(iphand).EVs.HitEV(j)
                        newEVs.EVs(ipair).TDHitPushEV(j) = TD.HandEVs(iphand).EVs.HitPushEV(j)
                        newEVs.EVs(ipair).TDSplitEV(j) = TD.HandEVs(iphand).SplitEV(j)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads oldCA's forced strategy choices into this instance's Forced strategy, mapping each
    ''' hand through oldCA's numbering. Only Strat and ForcedPostStrat codes are copied, not EVs.
    ''' </summary>
    Public Sub CopyEORForcedStrat(ByRef oldCA As BJCA)
        Dim i, iphand, j, ipair As Integer
        ' Forced hand data is reset first, so only choices copied below remain.
        ResetForcedRulesHands(Forced)
        For ipair = 4 To 21
            For i = 0 To 1
                ' Every table entry is cleared, including totals outside the copied range; an
                ' entry is recreated only where oldCA has one, and only its Strat codes are
                ' filled.
                Forced.StratTD(ipair, i) = Nothing
                If (ipair > 12 Or i = 1) Then
                    If Not oldCA.Forced.StratTD(ipair, i) Is Nothing Then
                        Forced.StratTD(ipair, i) = New BJCATDStratClass
                        For j = 1 To 10
                            If UCAllowed(j) Then
                                Forced.StratTD(ipair, i).Strat(j) = oldCA.Forced.StratTD(ipair, i).Strat(j)
                            End If
                        Next
                    End If
                End If
            Next
        Next
        ' The reverse of the mapping in CopyEOREVs: values are read from oldCA at ipair and
        ' written to this instance at iphand.
        For iphand = 1 To NumPHands
            If PlayerHands(iphand).Hand.NumCards > 1 Then
                ipair = oldCA.FindPlayerHand(PlayerHands(iphand).Hand)
                For j = 1 To 10
                    If UCAllowed(j) Then
                        ' Every allowed upcard of every multi-card hand is marked both pre- and
                        ' post-forced along with its copied codes.
                        Forced.HandEVs(iphand).PreForced(j) = True
                        Forced.HandEVs(iphand).PostForced(j) = True
                        Forced.HandEVs(iphand).EVs.Strat(j) = oldCA.Forced.HandEVs(ipair).EVs.Strat(j)
                        Forced.HandEVs(iphand).EVs.ForcedPostStrat(j) = oldCA.Forced.HandEVs(ipair).EVs.ForcedPostStrat(j)
                    End If
                Next
            End If
        Next
    End Sub
    Public Sub FixForcedStrat(ByRef cstrat As BJCAStrategyClass)
        'used to set forced playhands to also be preforced.  Need this in case a forced table rule first person in deck hits a soft 17.
        Dim iphand, j As Integer
        ' The loop starts at hand index 0 and marks every allowed upcard of each multi-card hand,
        ' without changing any strategy codes.
        For iphand = 0 To NumPHands
            If PlayerHands(iphand).Hand.NumCards > 1 Then
                For j = 1 To 10
                    If UCAllowed(j) Then
                        cstrat.HandEVs(iphand).PreForced(j) = True
                        cstrat.HandEVs(iphand).PostForced(j) = True
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each upcard that is allowed and present in the shoe, it recomputes splits and hit EVs
    ''' for cstrat, then rebuilds each (total, soft) StratTD entry as probability-weighted averages
    ''' of the stand, hit, double and surrender EVs of the hands with that total. It finishes with
    ''' ComputeGameEVsStrat once every upcard is done.
    ''' </summary>
    Public Sub ComputeEORForcedStrat(ByRef cstrat As BJCAStrategyClass)
        Dim i, iSplitHand, iphand, iOldUpCard As Integer
        Dim j, FirstCard, NumFirstCard As Integer
        Dim Soft As Integer
        Dim SumProbs As Double
        For iOldUpCard = 1 To 10
            ' Upcards with zero probability in the shoe are skipped, together with their dealing
            ' and aggregation.
            If (UCAllowed(iOldUpCard) And CardProb(iOldUpCard, 0) > 0) Then
                If SPL > 0 Then
                    For FirstCard = 1 To 10
                        ' Only ranks that have a split index for this upcard are recomputed as
                        ' splits.
                        If SplitIndex(FirstCard, iOldUpCard) > 0 Then
                            iSplitHand = SplitIndex(FirstCard, iOldUpCard)
                            ComputeSplit(cstrat, FirstCard, iOldUpCard)
                        End If
                    Next FirstCard
                End If
                'Compute StratTD values
                DealDCard(iOldUpCard)
                ' GetHandsUsed sets the HandUsed flags that the two passes below filter on.
                GetHandsUsed(cstrat, iOldUpCard, 1, True, False)
                ComputeStratHit(cstrat, iOldUpCard)
                For j = 4 To 21
                    For Soft = 0 To 1
                        If Not cstrat.StratTD(j, Soft) Is Nothing Then
                            ' Accumulators for this upcard are zeroed so the += sums below start
                            ' fresh on each call.
                            cstrat.StratTD(j, Soft).StratEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).StratStandEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).StratHitEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).StratDEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).StratSurrEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).NetProb(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).NetSProb(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).NetHProb(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).NetDProb(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).NetSurrProb(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).SStandEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).SHitEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).SDEV(iOldUpCard) = 0
                            cstrat.StratTD(j, Soft).SSurrEV(iOldUpCard) = 0

                            SumProbs = 0
                            ' PlayerHandTotal gives the first hand with this total and softness;
                            ' NextHand links the rest, and 0 ends the chain.
                            iphand = PlayerHandTotal(j, Soft)
                            ' the first time just determine sum of probs
                            Do While iphand <> 0
                                ' The first pass excludes hands by setting HandUsed to -1: fewer
                                ' than two cards, no more cards than NCardsCD when NCardsCD is
                                ' nonzero, blackjacks, and hands whose strategy code is 7 to 11.
                                If PlayerHands(iphand).Hand.NumCards < 2 Or (cstrat.NCardsCD <> 0 And PlayerHands(iphand).Hand.NumCards <= cstrat.NCardsCD) Then
                                    cstrat.HandEVs(iphand).HandUsed(iOldUpCard) = -1
                                End If
                                If PlayerHands(iphand).Hand.IsBJ Then
                                    cstrat.HandEVs(iphand).HandUsed(iOldUpCard) = -1
                                End If
                                Select Case cstrat.HandEVs(iphand).EVs.Strat(iOldUpCard)
                                    Case 7, 8, 9, 10, 11
                                        cstrat.HandEVs(iphand).HandUsed(iOldUpCard) = -1
                                End Select
                                If cstrat.HandEVs(iphand).HandUsed(iOldUpCard) = 1 Then SumProbs += 1
                                iphand = PlayerHands(iphand).NextHand
                            Loop
                            ' the second time determine net probs
                            iphand = PlayerHandTotal(j, Soft)
                            ' The second pass weights each still-used hand and adds it only to the
                            ' action sums its Preallowed flags permit; SumProbs is reused here as
                            ' that hand's weight.
                            Do While iphand <> 0
                                If PlayerHands(iphand).Hand.NumCards > 1 And PlayerHands(iphand).Hand.NumCards > cstrat.NCardsCD Then
                                    If cstrat.HandEVs(iphand).HandUsed(iOldUpCard) > 0 Then
                                        ' Weight = hand probability times multiplier, e.g. 0.02 ×
                                        ' 2 = 0.04 is added to NetProb and, if standing is
                                        ' allowed, 0.04 × StandEV is added to StratStandEV.
                                        SumProbs = PlayerHands(iphand).HandEVs.Prob(iOldUpCard) * cstrat.HandEVs(iphand).Multiplier(iOldUpCard)
                                        cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).NetProb(iOldUpCard) += SumProbs
                                        If cstrat.HandEVs(iphand).SPreallowed(iOldUpCard) Then
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).NetSProb(iOldUpCard) += SumProbs
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).StratStandEV(iOldUpCard) += SumProbs * PlayerHands(iphand).HandEVs.StandEV(iOldUpCard)
                                        End If
                                        If cstrat.HandEVs(iphand).HPreallowed(iOldUpCard) Then
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).NetHProb(iOldUpCard) += SumProbs
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).StratHitEV(iOldUpCard) += SumProbs * cstrat.HandEVs(iphand).EVs.HitEV(iOldUpCard)
                                        End If
                                        If cstrat.HandEVs(iphand).DPreallowed(iOldUpCard) Then
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).NetDProb(iOldUpCard) += SumProbs
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).StratDEV(iOldUpCard) += SumProbs * PlayerHands(iphand).HandEVs.DEV(iOldUpCard)
                                        End If
                                        ' RPreallowed is tested as a number greater than zero,
                                        ' unlike the Boolean flags above.
                                        If cstrat.HandEVs(iphand).RPreallowed(iOldUpCard) > 0 Then
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).NetSurrProb(iOldUpCard) += SumProbs
                                            cstrat.StratTD(PlayerHands(iphand).Hand.Total, PlayerHands(iphand).Hand.Soft + 1).StratSurrEV(iOldUpCard) += SumProbs * PlayerHands(iphand).HandEVs.SurrEV(iOldUpCard)
                                        End If
                                    End If
                                End If
                                iphand = PlayerHands(iphand).NextHand
                            Loop
                            ' Dividing by each action's own probability sum turns the sums into
                            ' weighted averages, e.g. weights 0.03 and 0.01 with stand EVs -0.2
                            ' and -0.4 give -0.010 / 0.04 = -0.25. An action that no hand allowed
                            ' stays 0 instead of dividing by zero.
                            If cstrat.StratTD(j, Soft).NetSProb(iOldUpCard) <> 0 Then
                                cstrat.StratTD(j, Soft).StratStandEV(iOldUpCard) = cstrat.StratTD(j, Soft).StratStandEV(iOldUpCard) / cstrat.StratTD(j, Soft).NetSProb(iOldUpCard)
                            End If
                            If cstrat.StratTD(j, Soft).NetHProb(iOldUpCard) <> 0 Then
                                cstrat.StratTD(j, Soft).StratHitEV(iOldUpCard) = cstrat.StratTD(j, Soft).StratHitEV(iOldUpCard) / cstrat.StratTD(j, Soft).NetHProb(iOldUpCard)
                            End If
                            If cstrat.StratTD(j, Soft).NetDProb(iOldUpCard) <> 0 Then
                                cstrat.StratTD(j, Soft).StratDEV(iOldUpCard) = cstrat.StratTD(j, Soft).StratDEV(iOldUpCard) / cstrat.StratTD(j, Soft).NetDProb(iOldUpCard)
                            End If
                            If cstrat.StratTD(j, Soft).NetSurrProb(iOldUpCard) <> 0 Then
                                cstrat.StratTD(j, Soft).StratSurrEV(iOldUpCard) = cstrat.StratTD(j, Soft).StratSurrEV(iOldUpCard) / cstrat.StratTD(j, Soft).NetSurrProb(iOldUpCard)
                            End If
                        End If
                    Next
                Next
                ' Paired with DealDCard above, so the next upcard starts from the same shoe state.
                UndealDCard(iOldUpCard)
            End If
        Next
        ComputeGameEVsStrat(cstrat)
    End Sub
    ''' <summary>
    ''' Runs the full optimal-strategy pipeline for newRules, then returns stand, double, surrender,
    ''' hit, split and strategy values, dealer suit probabilities and allowed-action flags for one
    ''' hand against one upcard. An optional dealer-probability dictionary can be supplied.
    ''' </summary>
    Public Function BJCART(ByVal hand As BJCAHandClass, ByVal upcard As Integer, ByVal postsplit As Boolean, ByVal paircard As Integer, ByVal newRules As BJCARulesClass, Optional ByRef dpDict As BJCADealerProbsDictionary = Nothing) As BJCARealtimeHandClass
        Dim iphand, i As Integer
        Dim RT As New BJCARealtimeHandClass
        Dim newPT As New BJCAStratHandEVsClass
        GetRules(newRules)
        Initialize(newRules)
        ' The supplied dictionary is assigned after Initialize, so Initialize cannot overwrite it.
        If Not dpDict Is Nothing Then
            DealerProbs = dpDict
        End If
        ' The steps run in a fixed order, with basic EVs before the initial strategy, hit EVs, and
        ' then splits.
        ApplyRulesStrat(newRules, postsplit)
        ComputeHandProbsPreSplit()
        ComputeStand()
        ComputeBlackjack()
        ComputeSurrender()
        ComputeDouble()
        ApplyBonusRulesPreSuited()
        ComputeOptInitialStrat()
        ComputeOptHit()
        ' The shoe is scaled up for the split computation and scaled back to 1 afterwards, so the
        ' steps that follow see the original scale.
        If SPL > 0 Then
            ScaleInfiniteShoe(newRules.Shoe, 1000000)
            InitializeSplits()
            ComputeOptSplit()
            ScaleInfiniteShoe(newRules.Shoe, 1)
        End If
        EnumSuitedBonusHandList()
        EnumSuitedHandList()
        ComputeSuitedHandNetEVs(Opt)
        iphand = FindPlayerHand(hand)
        RT.Hand.StandEV(upcard) = PlayerHands(iphand).HandEVs.StandEV(upcard)
        RT.Hand.DEV(upcard) = PlayerHands(iphand).HandEVs.DEV(upcard)
        RT.Hand.SurrEV(upcard) = PlayerHands(iphand).HandEVs.SurrEV(upcard)
        RT.Hand.StratEV(upcard) = Opt.HandEVs(iphand).EVs.StratEV(upcard)
        RT.Hand.HitEV(upcard) = Opt.HandEVs(iphand).EVs.HitEV(upcard)
        RT.Hand.SplitEV(upcard) = Opt.HandEVs(iphand).SplitEV(upcard)
        For i = 0 To 3
            RT.Hand.DealerProbs(upcard, i) = PlayerHands(iphand).HandEVs.ProbSuited(upcard, i)
        Next
        If Not PlayerHands(iphand).SuitedBonusEVs Is Nothing Then
            RT.SuitedEVs = PlayerHands(iphand).SuitedBonusEVs
        End If
        ' Under RDA or DDR, the double and surrender permissions come from DoubleNeeded and
        ' SurrenderNeeded; otherwise they are Opt's pre-allowed flags.
        If RDA Or DDR Then
            RT.Hand.DAllowed(upcard) = DoubleNeeded(iphand, upcard)
            RT.Hand.RAllowed(upcard) = SurrenderNeeded(iphand, upcard)
        Else
            RT.Hand.DAllowed(upcard) = Opt.HandEVs(iphand).DPreallowed(upcard)
            RT.Hand.RAllowed(upcard) = Opt.HandEVs(iphand).RPreallowed(upcard)
        End If
        RT.Hand.PAllowed(upcard) = Opt.HandEVs(iphand).PAllowed(upcard)
        ' Strategy codes are folded for the caller: 8 to 11 become 7, 3 becomes 2, 6 becomes 5,
        ' and every other code passes through, e.g. 9 is reported as 7.
        Select Case Opt.HandEVs(iphand).EVs.Strat(upcard)
            Case 8, 9, 10, 11
                RT.Hand.Strat(upcard) = 7
            Case 3
                RT.Hand.Strat(upcard) = 2
            Case 6
                RT.Hand.Strat(upcard) = 5
            Case Else
                RT.Hand.Strat(upcard) = Opt.HandEVs(iphand).EVs.Strat(upcard)
        End Select
        ' Post-split ace hands are recomputed unless SMA is set and the folded code is 7; with SMA
        ' False every such hand is recomputed. Further splitting is then reported as not allowed.
        If paircard = 1 And postsplit And (RT.Hand.Strat(upcard) <> 7 Or Not SMA) Then
            newPT = ComputePostSplitAcesStratRT(iphand, upcard)
            RT.Hand.DEV(upcard) = newPT.DEV(upcard)
            RT.Hand.SurrEV(upcard) = newPT.SurrEV(upcard)
            RT.Hand.Strat(upcard) = newPT.Strat(upcard)
            RT.Hand.StratEV(upcard) = newPT.StratEV(upcard)
            RT.Hand.HitEV(upcard) = newPT.HitEV(upcard)
            RT.Hand.DAllowed(upcard) = newPT.DAllowed(upcard)
            RT.Hand.RAllowed(upcard) = newPT.RAllowed(upcard)
            RT.Hand.SplitEV(upcard) = newPT.SplitEV(upcard)
            RT.Hand.PAllowed(upcard) = False
        End If
        Return RT
    End Function


End Class
