' Writes the calculator's blackjack results into three sheets of an Excel workbook: per-total and
' per-hand strategy EVs, split EVs, and a game summary. Each routine first clears fixed cell
' blocks, then loops over card ranks and writes one value per cell at a row and column offset from
' an anchor cell, so the sheet layout is fixed by these offsets. Where a probability or a hand
' lookup needs a particular shoe composition, cards are dealt with DealDCard/DealPCard and undealt
' in reverse, leaving the shared shoe state as it was found. Rows for TD, TC and Forced are
' written only when that object's ComputeStrat is True, while Opt rows are written
' unconditionally. Rank columns follow one rule: rank 2 to 10 go to offsets 0 to 8 and the ace to
' offset 9, the last column.
Partial Public Class BJCA

    Private Sub PrintStrategyEVsExcel(ByVal workBook As Excel.Workbook)
        Dim workSheet As Excel.Worksheet
        Dim irank As Integer
        Dim drank As Integer
        Dim P1 As Double
        Dim P2 As Double
        Dim PP As Double

        Dim pTab As Integer
        Dim uc As Integer
        Dim pcard, phand, pshand, pchand As Integer

        workSheet = workBook.Worksheets("Strategy EVs")
        workSheet.Select()

        'Clear the old data.
        workSheet.Range("D3:E3").ClearContents()
        ' Each cleared block matches one table written below, e.g. D8:M241 is 18 totals (4 to 21)
        ' times 13 rows, and D504:M791 is 36 two-card hands times 8 rows; a layout change must
        ' update both the clear and the offsets.
        workSheet.Range("D8:M241").ClearContents()
        workSheet.Range("D246:M375").ClearContents()
        workSheet.Range("D380:M499").ClearContents()
        workSheet.Range("D504:M791").ClearContents()
        workSheet.Range("D796:M867").ClearContents()

        ' Leaves the active cell at A1 once the old values are cleared.
        workSheet.Range("A1").Select()

        'Output the probability of a blackjack.
        'Outputting it in D4 is done in writeEVs function. Note that these EV tables give the profit as opposed to the actual EV.

        P1 = CardProb(1, 0)
        ' Both products start with the same first card; P2 then follows one full order, dealer
        ' ace, dealer ten, player ace, player ten, each factor taken after the previous card has
        ' been removed from the shoe.
        P2 = CardProb(1, 0)
        DealDCard(1)
        P1 *= CardProb(10, 0)
        P2 *= CardProb(10, 0)
        DealDCard(10)
        P2 *= CardProb(1, 0)
        DealPCard(1)
        P2 *= CardProb(10, 0)
        ' Undoing the three dealt cards (the player's ten is never dealt) returns the shoe to its
        ' starting composition before the upcard loop reads CardProb again.
        UndealDCard(1)
        UndealDCard(10)
        UndealPCard(1)

        ' A-then-10 and 10-then-A are equally likely when cards are drawn without replacement, so
        ' one order is computed and then doubled, and for both hands each of the four orders. P1
        ' is the dealer ace-ten probability, and P2 also includes the player's ace-ten.
        workSheet.Range("D3").Formula = 2 * P1 - 4 * P2
        workSheet.Range("E3").Formula = 4 * P2
        workSheet.Range("F3").Formula = 2 * P1

        'Output the gameEVs in the appropriate table.
        For uc = 1 To 10
            ' Upcards that are disallowed or absent from the shoe are skipped, so their columns
            ' stay blank after the clear above.
            If ((UCAllowed(uc) = True) And (CardProb(uc, 0) > 0)) Then

                ' Column mapping, e.g. uc = 1 gives irank 9 (column M from D) and uc = 2 gives
                ' irank 0 (column D).
                If (uc = 1) Then
                    irank = 9
                Else
                    irank = uc - 2
                End If

                ' P1 is the chance of this upcard from the full shoe; the card is then dealt so
                ' every CardProb below sees the shoe without it, and UndealDCard at the end of the
                ' iteration restores it.
                P1 = CardProb(uc, 0)
                DealDCard(uc)

                workSheet.Range("D8").Select()

                For pTab = 4 To 21

                    'Given that the dealer has the given upcard.
                    drank = (pTab - 4)
                    If (TD.ComputeStrat = True) Then
                        workSheet.Range("D8").Offset(drank * 13, irank).Formula = P1 * TD.StratTD(pTab, 1).NetProb(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 1, irank).Formula = TD.StratTD(pTab, 1).StratStandEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 2, irank).Formula = TD.StratTD(pTab, 1).StratHitEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 3, irank).Formula = TD.StratTD(pTab, 1).StratDEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 4, irank).Formula = TD.StratTD(pTab, 1).StratSurrEV(uc)
                    End If
                    If (TC.ComputeStrat = True) Then
                        workSheet.Range("D8").Offset(drank * 13 + 5, irank).Formula = TC.StratTD(pTab, 1).StratStandEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 6, irank).Formula = TC.StratTD(pTab, 1).StratHitEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 7, irank).Formula = TC.StratTD(pTab, 1).StratDEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 8, irank).Formula = TC.StratTD(pTab, 1).StratSurrEV(uc)
                    End If
                    If (Forced.ComputeStrat = True) Then
                        workSheet.Range("D8").Offset(drank * 13 + 9, irank).Formula = Forced.StratTD(pTab, 1).StratStandEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 10, irank).Formula = Forced.StratTD(pTab, 1).StratHitEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 11, irank).Formula = Forced.StratTD(pTab, 1).StratDEV(uc)
                        workSheet.Range("D8").Offset(drank * 13 + 12, irank).Formula = Forced.StratTD(pTab, 1).StratSurrEV(uc)
                    End If

                Next

                For pTab = 12 To 21

                    'Given that the dealer won't have the given upcard.
                    drank = (pTab - 12)
                    If (TD.ComputeStrat = True) Then
                        workSheet.Range("D246").Offset(drank * 13, irank).Formula = P1 * TD.StratTD(pTab, 0).NetProb(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 1, irank).Formula = TD.StratTD(pTab, 0).StratStandEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 2, irank).Formula = TD.StratTD(pTab, 0).StratHitEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 3, irank).Formula = TD.StratTD(pTab, 0).StratDEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 4, irank).Formula = TD.StratTD(pTab, 0).StratSurrEV(uc)
                    End If
                    If (TC.ComputeStrat = True) Then
                        workSheet.Range("D246").Offset(drank * 13 + 5, irank).Formula = TC.StratTD(pTab, 0).StratStandEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 6, irank).Formula = TC.StratTD(pTab, 0).StratHitEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 7, irank).Formula = TC.StratTD(pTab, 0).StratDEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 8, irank).Formula = TC.StratTD(pTab, 0).StratSurrEV(uc)
                    End If
                    If (Forced.ComputeStrat = True) Then
                        workSheet.Range("D246").Offset(drank * 13 + 9, irank).Formula = Forced.StratTD(pTab, 0).StratStandEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 10, irank).Formula = Forced.StratTD(pTab, 0).StratHitEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 11, irank).Formula = Forced.StratTD(pTab, 0).StratDEV(uc)
                        workSheet.Range("D246").Offset(drank * 13 + 12, irank).Formula = Forced.StratTD(pTab, 0).StratSurrEV(uc)
                    End If

                Next

                ' Clears the player hand so that FindPlayerHand below sees only the cards dealt in
                ' this section.
                CurrentPHand.Empty()

                'Output 2-Card Hand EVs
                For pcard = 1 To 10
                    ' Pair hands: both cards are pcard, so the pair probability is P1 times the
                    ' chance of pcard, times the chance of a second pcard once the first is
                    ' removed.
                    If (CardProb(pcard, 0) > 0) Then

                        P2 = P1 * CardProb(pcard, uc)
                        DealPCard(pcard)

                        ' Re-checked after one card is dealt, because a rank with a single card
                        ' left cannot form a pair; those rows then stay blank.
                        If (CardProb(pcard, 0) > 0) Then

                            P2 *= CardProb(pcard, uc)
                            DealPCard(pcard)

                            phand = FindPlayerHand(CurrentPHand)

                            ' Each pair rank owns 12 rows from D380: row 0 probability, rows 1 to
                            ' 4 split EVs, 5 to 7 stand, double and surrender from PlayerHands,
                            ' and 8 to 11 hit EVs per strategy.
                            drank = pcard - 1

                            'Need to output the splitEV first since
                            'otherwise PlayerHands(phand).HandEVs
                            'will be turned into splitEVs.

                            workSheet.Range("D380").Offset(drank * 12, irank).Formula = P2
                            ' Split rows are written only when SPL is positive and this rank may
                            ' be split; the Opt split row has no ComputeStrat check.
                            If ((SPL > 0) AndAlso (SplitAllowed(pcard) = True)) Then
                                If (TD.ComputeStrat = True) Then
                                    workSheet.Range("D380").Offset(drank * 12 + 1, irank).Formula = TD.HandEVs(phand).SplitEV(uc)
                                End If
                                If (TC.ComputeStrat = True) Then
                                    workSheet.Range("D380").Offset(drank * 12 + 2, irank).Formula = TC.HandEVs(phand).SplitEV(uc)
                                End If
                                workSheet.Range("D380").Offset(drank * 12 + 3, irank).Formula = Opt.HandEVs(phand).SplitEV(uc)
                                If (Forced.ComputeStrat = True) Then
                                    workSheet.Range("D380").Offset(drank * 12 + 4, irank).Formula = Forced.HandEVs(phand).SplitEV(uc)
                                End If
                            End If

                            ' Stand, double and surrender EVs come from the single PlayerHands
                            ' entry, while hit EVs come from each strategy object's own HandEVs.
                            workSheet.Range("D380").Offset(drank * 12 + 5, irank).Formula = PlayerHands(phand).HandEVs.StandEV(uc)
                            workSheet.Range("D380").Offset(drank * 12 + 6, irank).Formula = PlayerHands(phand).HandEVs.DEV(uc)
                            workSheet.Range("D380").Offset(drank * 12 + 7, irank).Formula = PlayerHands(phand).HandEVs.SurrEV(uc)
                            If (TD.ComputeStrat = True) Then
                                workSheet.Range("D380").Offset(drank * 12 + 8, irank).Formula = TD.HandEVs(phand).EVs.HitEV(uc)
                            End If
                            If (TC.ComputeStrat = True) Then
                                workSheet.Range("D380").Offset(drank * 12 + 9, irank).Formula = TC.HandEVs(phand).EVs.HitEV(uc)
                            End If
                            workSheet.Range("D380").Offset(drank * 12 + 10, irank).Formula = Opt.HandEVs(phand).EVs.HitEV(uc)
                            If (Forced.ComputeStrat = True) Then
                                workSheet.Range("D380").Offset(drank * 12 + 11, irank).Formula = Forced.HandEVs(phand).EVs.HitEV(uc)
                            End If
                            ' Two undeals match the two deals of pcard; the outer one runs even
                            ' when the pair was not formed.
                            UndealPCard(pcard)
                        End If
                        UndealPCard(pcard)
                    End If
                Next

                'Output 3+-Card Hand EVs
                CurrentPHand.Empty()
                drank = 0
                ' Walks non-pair hard two-card hands without aces, grouped by total. A total below
                ' 13 starts at pcard 2, higher totals start where the partner is 10; the loop
                ' stops before the cards meet, so pairs are excluded. For example, total 12 gives
                ' 2-10, 3-9, 4-8, 5-7, and total 19 gives only 9-10, which yields 36 hands in all.
                For pshand = 5 To 19
                    If (pshand < 13) Then
                        pcard = 2
                    Else
                        pcard = pshand - 10
                    End If
                    pchand = pshand - pcard
                    Do While (pcard < pchand)

                        ' A hand's probability counts both deal orders: P2 for pcard then pchand,
                        ' PP for pchand then pcard, each factor reading the shoe after the earlier
                        ' card is removed.
                        If (CardProb(pcard, 0) > 0) Then

                            P2 = P1 * CardProb(pcard, uc)
                            DealPCard(pcard)

                            If (CardProb(pchand, 0) > 0) Then

                                P2 *= CardProb(pchand, uc)
                                ' The shoe is reset to hold neither card, then pchand and pcard
                                ' are dealt in that order, so both end up in hand for the lookup
                                ' and PP sees the right compositions.
                                UndealPCard(pcard)
                                PP = P1 * CardProb(pchand, uc)
                                DealPCard(pchand)
                                PP *= CardProb(pcard, uc)
                                DealPCard(pcard)

                                phand = FindPlayerHand(CurrentPHand)
                                ' Each hand owns 8 rows from D504: probability, stand, double,
                                ' surrender, then hit EVs for TD, TC, Opt and Forced.
                                workSheet.Range("D504").Offset(drank * 8, irank).Formula = P2 + PP
                                workSheet.Range("D504").Offset(drank * 8 + 1, irank).Formula = PlayerHands(phand).HandEVs.StandEV(uc)
                                workSheet.Range("D504").Offset(drank * 8 + 2, irank).Formula = PlayerHands(phand).HandEVs.DEV(uc)
                                workSheet.Range("D504").Offset(drank * 8 + 3, irank).Formula = PlayerHands(phand).HandEVs.SurrEV(uc)
                                If (TD.ComputeStrat = True) Then
                                    workSheet.Range("D504").Offset(drank * 8 + 4, irank).Formula = TD.HandEVs(phand).EVs.HitEV(uc)
                                End If
                                If (TC.ComputeStrat = True) Then
                                    workSheet.Range("D504").Offset(drank * 8 + 5, irank).Formula = TC.HandEVs(phand).EVs.HitEV(uc)
                                End If
                                workSheet.Range("D504").Offset(drank * 8 + 6, irank).Formula = Opt.HandEVs(phand).EVs.HitEV(uc)
                                If (Forced.ComputeStrat = True) Then
                                    workSheet.Range("D504").Offset(drank * 8 + 7, irank).Formula = Forced.HandEVs(phand).EVs.HitEV(uc)
                                End If

                                UndealPCard(pchand)

                            End If

                            ' Undealing pchand here and pcard below leaves the hand empty for the
                            ' next pair of ranks.
                            UndealPCard(pcard)

                        End If

                        ' drank advances even when a rank is missing from the shoe, so every hand
                        ' keeps a fixed row block and skipped hands leave blank rows.
                        drank = drank + 1
                        pcard = pcard + 1
                        pchand = pchand - 1

                    Loop
                Next

                'Output Aces EVs
                CurrentPHand.Empty()
                ' Soft two-card hands, ace plus 2 to 10, using the same two-order probability and
                ' 8-row layout as above, anchored at D796.
                If (CardProb(1, 0) > 0) Then

                    ' P2 keeps the ace-first factor across iterations and is multiplied by the
                    ' second card each time, then divided back at the end of the iteration.
                    P2 = P1 * CardProb(1, uc)
                    DealPCard(1)

                    pcard = 2

                    Do While (pcard <= 10)
                        If (CardProb(pcard, 0) > 0) Then

                            P2 *= CardProb(pcard, uc)
                            ' The ace is taken back so PP can be built in the order pcard then
                            ' ace; dealing the ace again leaves both cards in hand.
                            UndealPCard(1)
                            PP = P1 * CardProb(pcard, uc)
                            DealPCard(pcard)
                            PP *= CardProb(1, uc)
                            DealPCard(1)

                            phand = FindPlayerHand(CurrentPHand)
                            drank = pcard - 2
                            workSheet.Range("D796").Offset(drank * 8, irank).Formula = P2 + PP
                            workSheet.Range("D796").Offset(drank * 8 + 1, irank).Formula = PlayerHands(phand).HandEVs.StandEV(uc)
                            workSheet.Range("D796").Offset(drank * 8 + 2, irank).Formula = PlayerHands(phand).HandEVs.DEV(uc)
                            workSheet.Range("D796").Offset(drank * 8 + 3, irank).Formula = PlayerHands(phand).HandEVs.SurrEV(uc)
                            If (TD.ComputeStrat = True) Then
                                workSheet.Range("D796").Offset(drank * 8 + 4, irank).Formula = TD.HandEVs(phand).EVs.HitEV(uc)
                            End If
                            If (TC.ComputeStrat = True) Then
                                workSheet.Range("D796").Offset(drank * 8 + 5, irank).Formula = TC.HandEVs(phand).EVs.HitEV(uc)
                            End If
                            workSheet.Range("D796").Offset(drank * 8 + 6, irank).Formula = Opt.HandEVs(phand).EVs.HitEV(uc)
                            If (Forced.ComputeStrat = True) Then
                                workSheet.Range("D796").Offset(drank * 8 + 7, irank).Formula = Forced.HandEVs(phand).EVs.HitEV(uc)
                            End If

                            ' After this undeal only the ace remains dealt, the same composition
                            ' as when P2 was multiplied, so dividing by the same CardProb returns
                            ' P2 to P1 times the ace probability.
                            UndealPCard(pcard)
                            P2 /= CardProb(pcard, uc)

                        End If
                        pcard = pcard + 1
                    Loop

                    ' Removes the ace that stayed dealt through the whole loop.
                    UndealPCard(1)

                End If

                UndealDCard(uc)

            End If

        Next

        workSheet = Nothing

    End Sub

    ''' <summary>
    ''' Split EVs per pair rank, dealer upcard and split index are written in four 30-row blocks
    ''' (TD, Opt, TC, Forced), three rows per pair rank. No dealer card is dealt here, and upcards
    ''' are filtered by UCAllowed only. The TD block starts at C3 with offset splIndex - 1, and the
    ''' other blocks add 32, 65 and 98 plus splIndex, which puts their first rows at C36, C69 and
    ''' C102.
    ''' </summary>
    Private Sub PrintSplitEVsExcel(ByVal workBook As Excel.Workbook)
        Dim workSheet As Excel.Worksheet
        Dim irank, uc, phand, splIndex, pcard, prow As Integer

        workSheet = workBook.Worksheets("Split EVs")
        workSheet.Select()

        'Clear the data currently on the worksheet.
        workSheet.Range("C3:L32").ClearContents()
        workSheet.Range("C36:L65").ClearContents()
        workSheet.Range("C69:L98").ClearContents()
        workSheet.Range("C102:L131").ClearContents()

        'Reselect the active cell.
        workSheet.Range("A1").Select()

        'Stop here if splits are not allowed.
        If (SPL > 0) Then

            'Output the Split EVs.
            CurrentPHand.Empty()

            For pcard = 1 To 10

                If ((SplitAllowed(pcard) = True) And (CardProb(pcard, 0) > 0)) Then

                    DealPCard(pcard)

                    ' The second card of the pair needs at least one more of that rank left after
                    ' the first is dealt.
                    If (CardProb(pcard, 0) > 0) Then

                        DealPCard(pcard)

                        phand = FindPlayerHand(CurrentPHand)
                        ' For example, a pair of 8s has prow 21, so with splIndex 1 the TD value
                        ' goes to C3 offset 21 (row 24) and the Opt value to C3 offset 54 (row
                        ' 57).
                        prow = (pcard - 1) * 3

                        For uc = 1 To 10
                            If (UCAllowed(uc) = True) Then

                                If (uc = 1) Then
                                    irank = 9
                                Else
                                    irank = uc - 2
                                End If

                                For splIndex = 1 To SPL
                                    If (TD.ComputeStrat = True) Then
                                        workSheet.Range("C3").Offset(prow + splIndex - 1, irank).Formula = _
                                            TD.HandEVs(phand).SPLEV(uc, splIndex)
                                    End If
                                    workSheet.Range("C3").Offset(32 + prow + splIndex, irank).Formula = _
                                        Opt.HandEVs(phand).SPLEV(uc, splIndex)
                                    If (TC.ComputeStrat = True) Then
                                        workSheet.Range("C3").Offset(65 + prow + splIndex, irank).Formula = _
                                            TC.HandEVs(phand).SPLEV(uc, splIndex)
                                    End If
                                    If (Forced.ComputeStrat = True) Then
                                        workSheet.Range("C3").Offset(98 + prow + splIndex, irank).Formula = _
                                        Forced.HandEVs(phand).SPLEV(uc, splIndex)
                                    End If
                                Next

                            End If
                        Next

                        ' Undeals pair with the two DealPCard calls so the shoe is unchanged for
                        ' the next rank.
                        UndealPCard(pcard)

                    End If

                    UndealPCard(pcard)

                End If

            Next
        End If

        workSheet = Nothing

    End Sub

    ''' <summary>
    ''' Fills the Summary sheet with each strategy's net game EV in C2 to C5, in the order TD, TC,
    ''' Opt, Forced. Below that come two rank tables: one by dealer upcard anchored at C8 and one by
    ''' the player's first card anchored at C15. Each table has a probability row taken from Opt,
    ''' followed by one EV row per strategy in the same order.
    ''' </summary>
    Private Sub PrintGameEVsExcel(ByVal workBook As Excel.Workbook)
        Dim workSheet As Excel.Worksheet
        Dim irank, pcard, uc As Integer

        workSheet = workBook.Worksheets("Summary")
        workSheet.Select()

        'Clear the old data.
        workSheet.Range("C2:C5").ClearContents()
        workSheet.Range("C8:L12").ClearContents()
        workSheet.Range("C15:L19").ClearContents()

        workSheet.Range("A1").Select()

        'Output the data.
        If (TD.ComputeStrat = True) Then
            workSheet.Range("C2").Formula = TD.GameEVs.NetGameEV
        End If
        If (TC.ComputeStrat = True) Then
            workSheet.Range("C3").Formula = TC.GameEVs.NetGameEV
        End If
        workSheet.Range("C4").Formula = Opt.GameEVs.NetGameEV
        If (Forced.ComputeStrat = True) Then
            workSheet.Range("C5").Formula = Forced.GameEVs.NetGameEV
        End If

        For uc = 1 To 10
            If ((UCAllowed(uc) = True) And (CardProb(uc, 0) > 0)) Then

                If (uc = 1) Then
                    irank = 9
                Else
                    irank = uc - 2
                End If
                ' Upcards that are not allowed or have zero probability are skipped, so their
                ' columns stay blank after the clear.
                workSheet.Range("C8").Offset(0, irank).Formula = Opt.GameEVs.CardProbs(uc)
                If (TD.ComputeStrat = True) Then
                    workSheet.Range("C8").Offset(1, irank).Formula = TD.GameEVs.UpcardEVs(uc)
                End If
                If (TC.ComputeStrat = True) Then
                    workSheet.Range("C8").Offset(2, irank).Formula = TC.GameEVs.UpcardEVs(uc)
                End If
                workSheet.Range("C8").Offset(3, irank).Formula = Opt.GameEVs.UpcardEVs(uc)
                If (Forced.ComputeStrat = True) Then
                    workSheet.Range("C8").Offset(4, irank).Formula = Forced.GameEVs.UpcardEVs(uc)
                End If

            End If
        Next

        ' The first-card table filters only on the card being present in the shoe, not on
        ' UCAllowed.
        For pcard = 1 To 10
            If (CardProb(pcard, 0) > 0) Then

                If (pcard = 1) Then
                    irank = 9
                Else
                    irank = pcard - 2
                End If
                workSheet.Range("C15").Offset(0, irank).Formula = Opt.GameEVs.CardProbs(pcard)
                If (TD.ComputeStrat = True) Then
                    workSheet.Range("C15").Offset(1, irank).Formula = TD.GameEVs.FirstCardEVs(pcard)
                End If
                If (TC.ComputeStrat = True) Then
                    workSheet.Range("C15").Offset(2, irank).Formula = TC.GameEVs.FirstCardEVs(pcard)
                End If
                workSheet.Range("C15").Offset(3, irank).Formula = Opt.GameEVs.FirstCardEVs(pcard)
                If (Forced.ComputeStrat = True) Then
                    workSheet.Range("C15").Offset(4, irank).Formula = Forced.GameEVs.FirstCardEVs(pcard)
                End If

            End If

        Next

        ' Drops the local reference to the worksheet object once writing is done.
        workSheet = Nothing

    End Sub


End Class
