' Results window: splits and colour tables, forced-rule and forced-table helpers, and the EOR computation and tables.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " Splits tab "

    ''' <summary>
    ''' Builds the split table: five pairs of three rows (split to 2, 3 and 4 hands), one column per
    ''' upcard with the ace drawn last, as on the other upcard grids.
    ''' </summary>
    Private Sub PopulateSplitsTable()
        Dim row, col As Integer
        Dim NewBox As IndexedTextBox
        Dim NewLabel As Label

        Call PopulateUpcardLabels(SplitsTab, 136, 88, 62)

        For row = 0 To 14
            ' A gap of 8 pixels separates the pairs.
            If row Mod 3 = 0 Then
                NewLabel = New Label
                NewLabel.Location = New Point(8, 112 + row * 24 + (row \ 3) * 8)
                NewLabel.Size = New Size(40, 20)
                SplitsTab.Controls.Add(NewLabel)
                SplitsPairLabelArray(row \ 3) = NewLabel
            End If
            NewLabel = New Label
            NewLabel.Location = New Point(48, 112 + row * 24 + (row \ 3) * 8)
            NewLabel.Size = New Size(68, 20)
            NewLabel.Text = CStr(row Mod 3 + 1) & If(row Mod 3 = 0, " split", " splits")
            SplitsTab.Controls.Add(NewLabel)
            For col = 0 To 9
                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(60, 20)
                NewBox.ReadOnly = True
                NewBox.TabStop = False
                NewBox.Index = 0
                If col = 0 Then
                    NewBox.Location = New Point(120 + 9 * 62, 108 + row * 24 + (row \ 3) * 8)
                Else
                    NewBox.Location = New Point(120 + (col - 1) * 62, 108 + row * 24 + (row \ 3) * 8)
                End If
                SplitsTab.Controls.Add(NewBox)
                SplitsTableArray(row, col) = NewBox
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills the split table with SPLEV of the chosen strategy for pairs A to 5 or 6 to T. Cells
    ''' for split counts over SPL, pairs not allowed or absent, upcards not analysed and strategies
    ''' not computed show 0 as not computed.
    ''' </summary>
    Private Sub LoadFormSplitTable()
        Dim cStrat As BJCAStrategyClass
        Dim pair, pcard, phand, nSplits, uc As Integer
        Dim pairHand As BJCAHandClass
        Dim shown As Boolean

        If TDButtonSplitTab.Checked Then
            cStrat = Results.TD
        ElseIf TCButtonSplitTab.Checked Then
            cStrat = Results.TC
        ElseIf ForcedButtonSplitTab.Checked Then
            cStrat = Results.Forced
        Else
            cStrat = Results.Opt
        End If

        For pair = 0 To 4
            If Ato5ButtonSplitTab.Checked Then pcard = pair + 1 Else pcard = pair + 6
            SplitsPairLabelArray(pair).Text = CardText(pcard) & ", " & CardText(pcard)
            phand = 0
            If Results.OriginalShoe.Cards(pcard) >= 2 Then
                pairHand = New BJCAHandClass
                pairHand.Deal(pcard)
                pairHand.Deal(pcard)
                phand = Results.FindPlayerHand(pairHand)
            End If
            For nSplits = 1 To 3
                For uc = 1 To 10
                    shown = cStrat.ComputeStrat And phand > 0 And nSplits <= Results.SPL And Results.SplitAllowed(pcard) And Results.UCAllowed(uc)
                    If shown Then
                        FillNumberTextBox(SplitsTableArray(pair * 3 + nSplits - 1, uc - 1), cStrat.HandEVs(phand).SPLEV(uc, nSplits), 2, True, True, False)
                    Else
                        FillNumberTextBox(SplitsTableArray(pair * 3 + nSplits - 1, uc - 1), 0, 2, True, False, False)
                    End If
                Next
            Next
        Next
    End Sub

    Private Sub Ato5ButtonSplitTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ato5ButtonSplitTab.CheckedChanged
        LoadFormSplitTable()
    End Sub

    Private Sub StratButtonSplitTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDButtonSplitTab.CheckedChanged, TCButtonSplitTab.CheckedChanged, CDButtonSplitTab.CheckedChanged, ForcedButtonSplitTab.CheckedChanged
        ' The button being unchecked raises this too; the table is loaded once, for the new one.
        If CType(sender, RadioButton).Checked Then LoadFormSplitTable()
    End Sub

    Private Function CardText(ByVal card As Integer) As String
        If card = 1 Then Return "A"
        If card = 10 Then Return "T"
        Return CStr(card)
    End Function

#End Region

#Region " Colour table "

    ''' <summary>
    ''' One box per play on the colours page, with the play's name beside it.
    ''' </summary>
    Private Sub PopulateStratColorTable()
        Dim i As Integer
        Dim NewBox As IndexedTextBox
        Dim NewLabel As Label

        For i = 0 To Constants.NumStrats - 1
            NewBox = New IndexedTextBox
            NewBox.TextAlign = HorizontalAlignment.Center
            NewBox.Size = New Size(44, 20)
            NewBox.ReadOnly = True
            NewBox.TabStop = False
            NewBox.Index = i
            NewBox.Location = New Point(16, 16 + i * 28)
            ColorTableTab.Controls.Add(NewBox)
            StratColorBoxArray(i) = NewBox
            NewLabel = New Label
            NewLabel.Location = New Point(72, 19 + i * 28)
            NewLabel.Size = New Size(240, 16)
            NewLabel.Text = Constants.StratLongText(i)
            ColorTableTab.Controls.Add(NewLabel)
        Next
    End Sub

    Private Sub LoadFormColorTable()
        Dim i As Integer

        For i = 0 To Constants.NumStrats - 1
            StratColorBoxArray(i).Text = Constants.StratShortText(i)
            StratColorBoxArray(i).BackColor = FormRules.ColorTable.C(i)
        Next
    End Sub

#End Region

#Region " Forced strategy tab "

    ''' <summary>
    ''' Copies the check marks of the rules list into RuleOn of the stored rules.
    ''' </summary>
    Private Sub GetForcedRulesOn()
        Dim i As Integer

        For i = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            If i < ForcedRulesCheckListBoxFSTab.Items.Count Then
                FormRules.ForcedStrat.ForcedRulesList.L(i).RuleOn = ForcedRulesCheckListBoxFSTab.GetItemChecked(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The remembered tables file and folder are those of the rules, shared with the main window.
    ''' </summary>
    Private ReadOnly Property Filenames() As BJCAFileNamesClass
        Get
            Return FormRules.FileNames
        End Get
    End Property

    ''' <summary>
    ''' The hand of a rule is given either by composition or by total and number of cards; the two
    ''' boxes stay opposite and each mode enables only its own controls, as LoadFormForcedRule does.
    ''' </summary>
    Private Sub HandCompCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandCompCheckFSTab.CheckedChanged
        HandTotalSizeCheckFSTab.Checked = Not HandCompCheckFSTab.Checked
        EnableForcedRuleHandFSTab()
    End Sub

    Private Sub HandTotalSizeCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandTotalSizeCheckFSTab.CheckedChanged
        HandCompCheckFSTab.Checked = Not HandTotalSizeCheckFSTab.Checked
        EnableForcedRuleHandFSTab()
    End Sub

    Private Sub EnableForcedRuleHandFSTab()
        Dim byComp As Boolean = HandCompCheckFSTab.Checked
        Dim cardLabels() As Label = {CAceLabelFSTab, C2LabelFSTab, C3LabelFSTab, C4LabelFSTab, C5LabelFSTab, C6LabelFSTab, C7LabelFSTab, C8LabelFSTab, C9LabelFSTab, C10LabelFSTab}
        Dim i As Integer

        HandTotalLabelFSTab.Enabled = Not byComp
        HandSoftLabelFSTab.Enabled = Not byComp
        HandNCardsLabelFSTab.Enabled = Not byComp
        HandTotalComboBoxFSTab.Enabled = Not byComp
        HandSoftCheckFSTab.Enabled = Not byComp
        HandNCardsComboBoxFSTab.Enabled = Not byComp
        ' As in HandNCardsComboBoxFSTab_SelectedIndexChanged: no count allows neither range box,
        ' two cards only "or more" and 21 cards only "or less".
        OrMoreCheckFSTab.Enabled = Not byComp And HandNCardsComboBoxFSTab.SelectedIndex > 0 And HandNCardsComboBoxFSTab.SelectedIndex < 20
        OrLessCheckFSTab.Enabled = Not byComp And HandNCardsComboBoxFSTab.SelectedIndex > 1
        For i = 0 To 9
            cardLabels(i).Enabled = byComp
            ForcedRulesHandArray(i).Enabled = byComp
        Next
        TotalLabelFSTab.Enabled = byComp
        SoftLabelFSTab.Enabled = byComp
        NCardsLabelFSTab.Enabled = byComp
        ExactMatchCheckFSTab.Enabled = byComp
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The copy buttons put the computed strategy into the forced tables: TD fills the hard and
    ''' soft totals from the TD strategy, CD the hard and soft two-card hands and Pairs the pairs
    ''' from the composition-dependent strategy.
    ''' </summary>
    Private Sub CopyTDButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyTDButtonFSTab.Click
        Dim total, uc As Integer

        If Not Results.TD.ComputeStrat Then
            MsgBox("The TD strategy has not been computed.")
            Exit Sub
        End If
        For uc = 1 To 10
            If Results.UCAllowed(uc) Then
                For total = 5 To 21
                    If Not Results.TD.StratTD(total, 1) Is Nothing Then SetForcedCellFSTab(HardTDForcedTableArray(total - 5, uc - 1), Results.TD.StratTD(total, 1).Strat(uc))
                Next
                For total = 13 To 21
                    If Not Results.TD.StratTD(total, 0) Is Nothing Then SetForcedCellFSTab(SoftTDForcedTableArray(total - 13, uc - 1), Results.TD.StratTD(total, 0).Strat(uc))
                Next
            End If
        Next
    End Sub

    Private Sub CopyCDButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyCDButtonFSTab.Click
        CopyCDTableFSTab(HardCDForcedTableArray)
        CopyCDTableFSTab(SoftCDForcedTableArray)
    End Sub

    Private Sub CopyPairsButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyPairsButtonFSTab.Click
        CopyCDTableFSTab(PairCDForcedTableArray)
    End Sub

    ''' <summary>
    ''' Each cell of a two-card table carries its hand, so the play is read from that hand's CD
    ''' strategy. Hands the shoe cannot deal keep their cell.
    ''' </summary>
    Private Sub CopyCDTableFSTab(ByVal table(,) As IndexedTextBox)
        Dim row, col, phand As Integer

        For row = 0 To table.GetUpperBound(0)
            phand = Results.FindPlayerHand(table(row, 0).Hand)
            If phand > 0 Then
                For col = 0 To 9
                    If Results.UCAllowed(col + 1) Then SetForcedCellFSTab(table(row, col), Results.Opt.HandEVs(phand).EVs.Strat(col + 1))
                Next
            End If
        Next
    End Sub

    Private Sub SetForcedCellFSTab(ByVal cell As IndexedTextBox, ByVal strat As Integer)
        cell.Index = strat
        cell.Text = Constants.StratShortText(strat)
        cell.BackColor = FormRules.ColorTable.C(strat)
    End Sub

#End Region

#Region " EOR tabs "

    Private Sub LoadEORCardComboBoxEORTab()
        Dim card As Integer

        ' Item k is the card of rank k + 1, whose results are in EORs(k + 1).
        For card = 1 To 10
            CardRemovedComboBoxEORTab.Items.Add(CardText(card))
            CardRemovedTotalComboBoxEORTab.Items.Add(CardText(card))
        Next
    End Sub

    ''' <summary>
    ''' Builds EORHandArray(row, col): rows play and margin, stand, hit, double, surrender and
    ''' split; columns Forced 0-2, CD 3-5 and TD 6-8, each as full shoe, card removed, change.
    ''' </summary>
    Private Sub PopulateHandEORTable()
        Dim row, col As Integer
        Dim NewBox As IndexedTextBox
        Dim NewLabel As Label
        Dim rowText() As String = {"Play / margin", "Stand EV", "Hit EV", "Double EV", "Surrender EV", "Split EV"}
        Dim stratText() As String = {"Forced", "CD", "TD"}
        Dim colText() As String = {"Full", "Removed", "Change"}

        For col = 0 To 8
            If col Mod 3 = 0 Then
                NewLabel = New Label
                NewLabel.TextAlign = ContentAlignment.TopCenter
                NewLabel.Location = New Point(EORHandColumnX(col), 320)
                NewLabel.Size = New Size(218, 16)
                NewLabel.Text = stratText(col \ 3)
                HandTabEORTab.Controls.Add(NewLabel)
            End If
            NewLabel = New Label
            NewLabel.TextAlign = ContentAlignment.TopCenter
            NewLabel.Location = New Point(EORHandColumnX(col), 342)
            NewLabel.Size = New Size(70, 16)
            NewLabel.Text = colText(col Mod 3)
            HandTabEORTab.Controls.Add(NewLabel)
        Next
        For row = 0 To 5
            NewLabel = New Label
            NewLabel.Location = New Point(8, 368 + row * 28)
            NewLabel.Size = New Size(96, 16)
            NewLabel.Text = rowText(row)
            HandTabEORTab.Controls.Add(NewLabel)
            For col = 0 To 8
                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(70, 20)
                NewBox.ReadOnly = True
                NewBox.TabStop = False
                NewBox.Index = 0
                NewBox.Location = New Point(EORHandColumnX(col), 364 + row * 28)
                HandTabEORTab.Controls.Add(NewBox)
                EORHandArray(row, col) = NewBox
            Next
        Next
    End Sub

    Private Function EORHandColumnX(ByVal col As Integer) As Integer
        ' Columns 74 pixels apart, with a 12-pixel gap between the strategies.
        Return 112 + col * 74 + (col \ 3) * 12
    End Function

    ''' <summary>
    ''' Passing True keeps the hand details and clears only the table.
    ''' </summary>
    Private Sub ClearHandEORForm(ByVal leaveName As Boolean)
        Dim row, col As Integer

        If leaveName = False Then
            HandNameBoxEORTab.Text = ""
            TotalDetailsBoxEORTab.Text = ""
            SoftDetailsCheckEORTab.Checked = False
            NCardsDetailsBoxEORTab.Text = ""
            UCDetailsBoxEORTab.Text = ""
            CardRemovedDetailsBoxEORTab.Text = ""
        End If
        For row = 0 To 5
            For col = 0 To 8
                ' Row 0 holds the plays, except the margin in the last column of each strategy.
                If row = 0 And col Mod 3 <> 2 Then
                    EORHandArray(row, col).Text = ""
                    EORHandArray(row, col).BackColor = FormRules.ColorTable.C(0)
                Else
                    FillNumberTextBox(EORHandArray(row, col), 0, 5, False, True, False)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Labels of the two summary EOR grids: a column for the full shoe, then one per removed card
    ''' with the ace last, and a row per strategy.
    ''' </summary>
    Private Sub PopulateSummaryEORUpcardLabels()
        Dim col, tableTop As Integer
        Dim NewLabel As Label
        Dim rowText() As String = {"CD", "Forced", "TD"}

        For Each tableTop In New Integer() {72, 212}
            For col = 0 To 10
                NewLabel = New Label
                NewLabel.TextAlign = ContentAlignment.TopCenter
                NewLabel.Location = New Point(SummaryEORColumnX(col), tableTop)
                NewLabel.Size = New Size(62, 16)
                If col = 0 Then NewLabel.Text = "Full shoe" Else NewLabel.Text = CardText(col)
                SummaryTabEORTab.Controls.Add(NewLabel)
            Next
            For col = 0 To 2
                NewLabel = New Label
                NewLabel.Location = New Point(8, tableTop + 28 + col * 28)
                NewLabel.Size = New Size(72, 16)
                NewLabel.Text = rowText(col)
                SummaryTabEORTab.Controls.Add(NewLabel)
            Next
        Next
    End Sub

    ''' <summary>
    ''' EOREVsArray(row, col) shows the game EV and EORNetEVsArray(row, col) its change from the
    ''' full shoe, for rows CD, Forced and TD, with column col showing EORs(col): 0 the full shoe
    ''' and 1 to 10 the shoe less EORNcards cards of that rank.
    ''' </summary>
    Private Sub PopulateSummaryEORTables()
        Dim row, col As Integer
        Dim NewBox As IndexedTextBox

        For row = 0 To 2
            For col = 0 To 10
                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(62, 20)
                NewBox.ReadOnly = True
                NewBox.TabStop = False
                NewBox.Location = New Point(SummaryEORColumnX(col), 96 + row * 28)
                SummaryTabEORTab.Controls.Add(NewBox)
                EOREVsArray(row, col) = NewBox

                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(62, 20)
                NewBox.ReadOnly = True
                NewBox.TabStop = False
                NewBox.Location = New Point(SummaryEORColumnX(col), 236 + row * 28)
                SummaryTabEORTab.Controls.Add(NewBox)
                EORNetEVsArray(row, col) = NewBox
            Next
        Next
    End Sub

    Private Function SummaryEORColumnX(ByVal col As Integer) As Integer
        If col = 0 Then Return 88
        If col = 1 Then Return 88 + 10 * 64
        Return 88 + (col - 1) * 64
    End Function

    Private Sub ClearFormSummaryEORPage()
        Dim row, col As Integer

        For row = 0 To 2
            For col = 0 To 10
                FillNumberTextBox(EOREVsArray(row, col), 0, 2, True, True, False)
                FillNumberTextBox(EORNetEVsArray(row, col), 0, 3, True, True, False)
            Next
        Next
        FillNumberTextBox(ForcedEVBoxEORTab, Results.Forced.GameEVs.NetGameEV, 15, True, Results.Forced.ComputeStrat, False)
    End Sub

    ''' <summary>
    ''' Shows the game EVs of the computed EORs and their change from the full shoe.
    ''' </summary>
    Private Sub LoadFormSummaryEORPage()
        Dim col As Integer

        ClearFormSummaryEORPage()
        If EORs(0) Is Nothing Then Exit Sub
        For col = 0 To 10
            If Not EORs(col) Is Nothing Then
                FillNumberTextBox(EOREVsArray(0, col), EORs(col).CDNetGameEV, 2, True, True, False)
                FillNumberTextBox(EOREVsArray(1, col), EORs(col).ForcedNetGameEV, 2, True, Results.Forced.ComputeStrat, False)
                FillNumberTextBox(EOREVsArray(2, col), EORs(col).TDNetGameEV, 2, True, Results.TD.ComputeStrat, False)
                FillNumberTextBox(EORNetEVsArray(0, col), EORs(col).CDNetGameEV - EORs(0).CDNetGameEV, 3, True, True, False)
                FillNumberTextBox(EORNetEVsArray(1, col), EORs(col).ForcedNetGameEV - EORs(0).ForcedNetGameEV, 3, True, Results.Forced.ComputeStrat, False)
                FillNumberTextBox(EORNetEVsArray(2, col), EORs(col).TDNetGameEV - EORs(0).TDNetGameEV, 3, True, Results.TD.ComputeStrat, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each rank, analyses the shoe less EORNcards cards of it: CD and TD are computed anew
    ''' for that shoe, while Forced keeps the full shoe's forced plays (CopyEORForcedStrat) and
    ''' only its EVs are recomputed. EORs(0) holds the full shoe, EORs(1..10) the removed ranks.
    ''' </summary>
    Private Sub ComputeEORs()
        Dim card, n, suit, s As Integer
        Dim eorRules As BJCAFormRulesClass
        Dim eorCA As BJCA

        Me.Cursor = Cursors.WaitCursor
        ' The EVs of each EOR are kept by the full shoe's hand index.
        EORs(0) = New BJCAEORsClass
        ReDim EORs(0).EVs(Results.NumPHands)
        Results.CopyEOREVs(EORs(0), Results)
        For card = 1 To 10
            EORs(card) = Nothing
            ' A rank with fewer cards than are to be removed has no EOR.
            If Results.OriginalShoe.Cards(card) >= EORNcards Then
                eorRules = CType(CloneObject(FormRules), BJCAFormRulesClass)
                ' The cards are taken from the suits with the most cards left, so the suits
                ' still add up to the rank.
                For n = 1 To EORNcards
                    suit = 0
                    For s = 1 To 3
                        If eorRules.Shoe.Suits(card, s) > eorRules.Shoe.Suits(card, suit) Then suit = s
                    Next
                    eorRules.Shoe.DealSuited(card, suit, 1)
                Next
                eorRules.Shoe.Hand.Empty()
                eorCA = New BJCA
                eorCA.TD.ComputeStrat = Results.TD.ComputeStrat
                eorCA.TC.ComputeStrat = False
                eorCA.Forced.ComputeStrat = False
                eorCA.ComputeAll(eorRules)
                If Results.Forced.ComputeStrat Then
                    eorCA.Forced.ComputeStrat = True
                    eorCA.Forced.NCardsCD = Results.Forced.NCardsCD
                    eorCA.CopyEORForcedStrat(Results)
                    eorCA.FixForcedStrat(eorCA.Forced)
                    eorCA.ComputeEORForcedStrat(eorCA.Forced)
                End If
                EORs(card) = New BJCAEORsClass
                ReDim EORs(card).EVs(Results.NumPHands)
                eorCA.CopyEOREVs(EORs(card), Results)
            End If
        Next
        Me.Cursor = Cursors.Default

        LoadFormSummaryEORPage()
        LoadEORHandListForm()
        LoadEORTotalForm()
    End Sub

    Private Sub ComputeEORButtonEORTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComputeEORButtonEORTab.Click
        ComputeEORs()
    End Sub

    ''' <summary>
    ''' The number of cards of each rank removed. EORs computed with another number are dropped.
    ''' </summary>
    Private Sub NCardEORBoxEORTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NCardEORBoxEORTab.Validating
        Dim card As Integer

        If Not CheckValidInteger(NCardEORBoxEORTab.Text, 1, Results.OriginalShoe.Cards(10), True) Then
            NCardEORBoxEORTab.Text = CStr(EORNcards)
            e.Cancel = True
        ElseIf CInt(NCardEORBoxEORTab.Text) <> EORNcards Then
            EORNcards = CInt(NCardEORBoxEORTab.Text)
            For card = 0 To 10
                EORs(card) = Nothing
            Next
            ClearFormSummaryEORPage()
            LoadEORHandListForm()
            LoadEORTotalForm()
        End If
    End Sub

    Private Sub TotalChoiceEORTab_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles UCTotalComboBoxEORTab.SelectedIndexChanged, CardRemovedTotalComboBoxEORTab.SelectedIndexChanged, ForcedButtonEORTab.CheckedChanged
        LoadEORTotalForm()
    End Sub

    ''' <summary>
    ''' Shows the hard or the soft total grid of the by-total page.
    ''' </summary>
    Private Sub HardButtonEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardButtonEORTab.CheckedChanged
        Dim row, col As Integer

        For row = 0 To 17
            HardEORLabelArray(row).Visible = HardButtonEORTab.Checked
            For col = 0 To 14
                EORHardTotalArray(row, col).Visible = HardButtonEORTab.Checked
            Next
        Next
        For row = 0 To 9
            SoftEORLabelArray(row).Visible = Not HardButtonEORTab.Checked
            For col = 0 To 14
                EORSoftTotalArray(row, col).Visible = Not HardButtonEORTab.Checked
            Next
        Next
    End Sub

#End Region

End Class
