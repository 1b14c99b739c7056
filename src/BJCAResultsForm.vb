' Builds and fills the results window of a blackjack analysis: InitializeForm creates the grids of
' read-only text boxes on the summary, rules and shoe tabs, and LoadFormResults later writes the
' computed results and default option settings into them. Because the Load routines write into the
' boxes that the Populate routines store in form-level arrays such as UCEVsArray, PCardEVsArray
' and ShoeArray, InitializeForm must run first. Summary values come from Results, whose TD, TC,
' Opt and Forced members each supply GameEVs. The fixed-width text report and the Excel export are
' separate ways to output the same numbers.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region "Form Load"
    Public Sub InitializeForm()

        ' Set some backgrounds to gray

        Me.ProbLabelBoxSTab.BackColor = Color.FromArgb(192, 192, 192)

        Me.ProbBoxSTab.BackColor = Color.FromArgb(192, 192, 192)

        Me.ProbBoxHATab.BackColor = Color.FromArgb(192, 192, 192)

        Me.ExTypeBoxETab.BackColor = Color.FromArgb(192, 192, 192)
        Me.ExRuleNameBoxETab.BackColor = Color.FromArgb(192, 192, 192)
        Me.ProbBoxETab.BackColor = Color.FromArgb(192, 192, 192)

        Me.ExTypeBoxNCETab.BackColor = Color.FromArgb(192, 192, 192)
        Me.ExRuleNameBoxNCETab.BackColor = Color.FromArgb(192, 192, 192)

        ' Build the tables

        Call PopulateSummaryUpcardLabels()
        Call PopulateSummaryTables()

        Call PopulatePDTiesTable()

        Call PopulateSplitsAllowedTable()

        Call PopulateShoeTable()

        Call PopulateHandSizeAnalysisTable()

        Call PopulateSplitsTable()

        Call PopulateStratTableUpcardLabels()

        Call PopulateStratHardTDLabels()
        Call PopulateStratSoftTDLabels()
        Call PopulateStratHardCDLabels()
        Call PopulateStratSoftCDLabels()
        Call PopulateStratPairCDLabels()

        Call PopulateStratHardTDTable()
        Call PopulateStratSoftPairTDTables()
        Call PopulateStratHardCDTable()
        Call PopulateStratSoftPairCDTables()

        Call PopulateForcedRulesHandRulesTable()
        Call PopulateForcedTableUpcardLabels()

        Call PopulateHardTDLabels()
        Call PopulateSoftTDLabels()
        Call PopulateHardCDLabels()
        Call PopulateSoftCDLabels()
        Call PopulatePairCDLabels()
        Call PopulateHardTDTable()
        Call PopulateSoftTDTable()
        Call PopulateHardCDTable()
        Call PopulateSoftPairCDTables()

        Call LoadStrategyComboBoxFSTab()

        Call PopulateDoubleAnalysisTable()

        ' The EOR card count starts at 1, and the text box is set from the same variable so the
        ' screen and the stored value agree from the start.
        EORNcards = 1
        Me.NCardEORBoxEORTab.Text = EORNcards

        ' Only slot 11 of EORs gets an object here; the EOR table routines that follow run after
        ' it exists.
        EORs(11) = New BJCAEORsClass

        Call PopulateSummaryEORUpcardLabels()
        Call PopulateSummaryEORTables()

        Call LoadEORCardComboBoxEORTab()
        Call PopulateHandEORTable()
        Call PopulateHardEORTable()
        Call PopulateHardEORLabels()
        Call PopulateSoftEORTable()
        Call PopulateSoftEORLabels()

        ' ReDim with an upper bound of Constants.NumStrats gives NumStrats + 1 slots (0 through
        ' NumStrats), and PopulateStratColorTable fills them next. The ReDim must come first
        ' because it discards any earlier contents.
        ReDim StratColorBoxArray(Constants.NumStrats)

        Call PopulateStratColorTable()

        Call PopulateSuitedHandTable()

    End Sub


    ''' <summary>
    ''' Writes a finished set of results into the controls that InitializeForm built. It resets the
    ''' option controls to their defaults before filling the rules, forced strategy, summary, split,
    ''' hand list and color views, and it clears the summary EOR page.
    ''' </summary>
    Public Sub LoadFormResults()

        ' The flag is raised before the defaults are applied. Setting Checked or SelectedIndex
        ' raises the controls' change events in WinForms, so any handler here that reads
        ' ResultsLoaded already sees True while this method runs.
        ResultsLoaded = True

        Call LoadDefaultOptions()

        Call LoadRulesForm()
        Call LoadFormForcedStrat()
        Call LoadFormSummaryPage()

        Call LoadFormSplitTable()

        Call LoadHandListHAForm()

        Call LoadExTypeComboBoxETab()
        Call LoadExTypeComboBoxNCETab()

        Call LoadFormColorTable()

        Call ClearFormSummaryEORPage()
        Call LoadSuitedHandListSForm()

    End Sub

    ''' <summary>
    ''' Puts every analysis tab back into one starting state: combo boxes on their first item,
    ''' "Either" checked, and the hard-only, soft-only, or-more and or-less checks cleared and
    ''' disabled. The NCE tab has no or-more or or-less boxes, and the HSA tab has no card-count
    ''' box, so those are not reset there.
    ''' </summary>
    Private Sub LoadDefaultOptions()

        Me.TDButtonTDHardSoftTab.Checked = True
        Me.TotalComboBoxHATab.SelectedIndex = 0
        Me.UCComboBoxHATab.SelectedIndex = 0
        Me.NCardsComboBoxHATab.SelectedIndex = 0
        Me.EitherCheckHATab.Checked = True
        ' Hard-only and soft-only stay disabled while Either is checked. They are also unchecked
        ' so that none of the three filters conflicts with the others.
        Me.HardOnlyCheckHATab.Enabled = False
        Me.SoftOnlyCheckHATab.Enabled = False
        Me.HardOnlyCheckHATab.Checked = False
        Me.SoftOnlyCheckHATab.Checked = False
        Me.OrMoreCheckHATab.Enabled = False
        Me.OrLessCheckHATab.Enabled = False
        Me.OrMoreCheckHATab.Checked = False
        Me.OrLessCheckHATab.Checked = False

        Me.TotalComboBoxDATab.SelectedIndex = 0
        Me.UCComboBoxDATab.SelectedIndex = 0
        Me.NCardsComboBoxDATab.SelectedIndex = 0
        Me.EitherCheckDATab.Checked = True
        Me.HardOnlyCheckDATab.Enabled = False
        Me.SoftOnlyCheckDATab.Enabled = False
        Me.HardOnlyCheckDATab.Checked = False
        Me.SoftOnlyCheckDATab.Checked = False
        Me.OrMoreCheckDATab.Enabled = False
        Me.OrLessCheckDATab.Enabled = False
        Me.OrMoreCheckDATab.Checked = False
        Me.OrLessCheckDATab.Checked = False

        Me.TotalComboBoxHSATab.SelectedIndex = 0
        Me.UCComboBoxHSATab.SelectedIndex = 0
        Me.HandUsedCheckHSATab.Checked = True

        Me.TDButtonHSATab.Checked = True

        Me.Ato5ButtonSplitTab.Checked = True
        Me.TDButtonSplitTab.Checked = True

        Me.TotalComboBoxETab.SelectedIndex = 0
        Me.NCardsComboBoxETab.SelectedIndex = 0
        Me.EitherCheckETab.Checked = True
        Me.HardOnlyCheckETab.Enabled = False
        Me.SoftOnlyCheckETab.Enabled = False
        Me.HardOnlyCheckETab.Checked = False
        Me.SoftOnlyCheckETab.Checked = False
        Me.OrMoreCheckETab.Enabled = False
        Me.OrLessCheckETab.Enabled = False
        Me.OrMoreCheckETab.Checked = False
        Me.OrLessCheckETab.Checked = False
        ' Both the pre-split and post-split checks start on, so neither group is filtered out by
        ' default.
        Me.PreSplitCheckETab.Checked = True
        Me.PostSplitCheckETab.Checked = True
        Me.UCComboBoxETab.SelectedIndex = 0

        Me.TotalComboBoxNCETab.SelectedIndex = 0
        Me.NCardsComboBoxNCETab.SelectedIndex = 0
        Me.EitherCheckNCETab.Checked = True
        Me.HardOnlyCheckNCETab.Enabled = False
        Me.SoftOnlyCheckNCETab.Enabled = False
        Me.HardOnlyCheckNCETab.Checked = False
        Me.SoftOnlyCheckNCETab.Checked = False
        Me.UCComboBoxNCETab.SelectedIndex = 0

        Me.TotalComboBoxEORTab.SelectedIndex = 0
        Me.NCardsComboBoxEORTab.SelectedIndex = 0
        Me.EitherCheckEORTab.Checked = True
        Me.HardOnlyCheckEORTab.Enabled = False
        Me.SoftOnlyCheckEORTab.Enabled = False
        Me.HardOnlyCheckEORTab.Checked = False
        Me.SoftOnlyCheckEORTab.Checked = False
        Me.OrMoreCheckEORTab.Enabled = False
        Me.OrLessCheckEORTab.Enabled = False
        Me.OrMoreCheckEORTab.Checked = False
        Me.OrLessCheckEORTab.Checked = False
        Me.UCComboBoxEORTab.SelectedIndex = 0

        Me.CardRemovedComboBoxEORTab.SelectedIndex = 0

        Me.UCComboBoxSTab.SelectedIndex = 0

        Me.UCTotalComboBoxEORTab.SelectedIndex = 0
        Me.CardRemovedTotalComboBoxEORTab.SelectedIndex = 0

        Me.ForcedButtonEORTab.Checked = True
        Me.HardButtonEORTab.Checked = True

    End Sub

    ''' <summary>
    ''' Copies the forced-strategy settings from FormRules.ForcedStrat into the FS tab: the card
    ''' count box, the pre-split and post-split table checks, then the forced tables and the forced
    ''' rules list.
    ''' </summary>
    Private Sub LoadFormForcedStrat()

        ' ForcednCD is assigned straight to Text and relies on Visual Basic's implicit conversion
        ' to a string.
        Me.ForcednCDBoxFSTab.Text = FormRules.ForcedStrat.ForcednCD

        Me.ForcedTablePreCheckFSTab.Checked = FormRules.ForcedStrat.ForcedTablePreSplit
        Me.ForcedTablePostCheckFSTab.Checked = FormRules.ForcedStrat.ForcedTablePostSplit

        Call LoadFormForcedTables()

        Call LoadFormForcedRulesList(FormRules.ForcedStrat.ForcedRulesList, False)

    End Sub

    ''' <summary>
    ''' Asks for a Yes/No confirmation first, and Results.PrintToExcel runs only on Yes.
    ''' </summary>
    Private Sub PrintToExcelButtonSummTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToExcelButtonSummTab.Click

        If (MsgBox("Output details to Excel?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then

            Results.PrintToExcel()

        End If

    End Sub

    ''' <summary>
    ''' Writes the four net game EVs with 15 decimals, then fills both 5-by-10 summary grids with 2
    ''' decimals. Row 0 holds the probability, and rows 1 to 4 hold the TD, TC, CD (Opt) and Forced
    ''' EVs. The fifth argument passes each strategy's ComputeStrat flag, while the CD values are
    ''' always passed True.
    ''' </summary>
    Public Sub LoadFormSummaryPage()

        Call FillNumberTextBox(TDEVBoxSummTab, Results.TD.GameEVs.NetGameEV, 15, True, Results.TD.ComputeStrat, False)
        Call FillNumberTextBox(TCEVBoxSummTab, Results.TC.GameEVs.NetGameEV, 15, True, Results.TC.ComputeStrat, False)
        Call FillNumberTextBox(CDEVBoxSummTab, Results.Opt.GameEVs.NetGameEV, 15, True, True, False)
        Call FillNumberTextBox(ForcedEVBoxSummTab, Results.Forced.GameEVs.NetGameEV, 15, True, Results.Forced.ComputeStrat, False)

        Dim UCNumber As Integer
        ' Loop position UCNumber reads card index UCNumber + 1, so the result arrays are used at
        ' indices 1 through 10. Position 0 (index 1) is the box that PopulateSummaryTables placed
        ' at x = 736, the rightmost column. Position 1 (index 2) is at x = 232, the leftmost.
        For UCNumber = 0 To 9
            ' A column whose card probability is 0 is skipped entirely, so its boxes keep whatever
            ' text they held before.
            If (Results.Opt.GameEVs.CardProbs(UCNumber + 1) > 0) Then
                ' The probability is shown as a percentage with two decimals. For example,
                ' 0.076923 becomes Round(7.6923, 2) = 7.69, displayed as "7.69%".
                UCEVsArray(0, UCNumber).Text = System.Math.Round(Results.Opt.GameEVs.CardProbs(UCNumber + 1) * 100, 2) & "%"
                Call FillNumberTextBox(UCEVsArray(1, UCNumber), Results.TD.GameEVs.UpcardEVs(UCNumber + 1), 2, True, Results.TD.ComputeStrat, False)
                Call FillNumberTextBox(UCEVsArray(2, UCNumber), Results.TC.GameEVs.UpcardEVs(UCNumber + 1), 2, True, Results.TC.ComputeStrat, False)
                Call FillNumberTextBox(UCEVsArray(3, UCNumber), Results.Opt.GameEVs.UpcardEVs(UCNumber + 1), 2, True, True, False)
                Call FillNumberTextBox(UCEVsArray(4, UCNumber), Results.Forced.GameEVs.UpcardEVs(UCNumber + 1), 2, True, Results.Forced.ComputeStrat, False)
                PCardEVsArray(0, UCNumber).Text = System.Math.Round(Results.Opt.GameEVs.CardProbs(UCNumber + 1) * 100, 2) & "%"
                Call FillNumberTextBox(PCardEVsArray(1, UCNumber), Results.TD.GameEVs.FirstCardEVs(UCNumber + 1), 2, True, Results.TD.ComputeStrat, False)
                Call FillNumberTextBox(PCardEVsArray(2, UCNumber), Results.TC.GameEVs.FirstCardEVs(UCNumber + 1), 2, True, Results.TC.ComputeStrat, False)
                Call FillNumberTextBox(PCardEVsArray(3, UCNumber), Results.Opt.GameEVs.FirstCardEVs(UCNumber + 1), 2, True, True, False)
                Call FillNumberTextBox(PCardEVsArray(4, UCNumber), Results.Forced.GameEVs.FirstCardEVs(UCNumber + 1), 2, True, Results.Forced.ComputeStrat, False)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a fixed-width plain-text copy of the summary page and shows it in a new BJCATextForm.
    ''' Unlike LoadFormSummaryPage, it checks neither CardProbs &gt; 0 nor ComputeStrat, so every
    ''' column and every strategy row is printed.
    ''' </summary>
    Private Sub TextButtonSummTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextButtonSummTab.Click

        Dim ResultsText As BJCATextForm = New BJCATextForm()
        Dim ResultsString As String

        Dim UCNumber As Integer

        ' Lines are separated with vbCr only. Labels are padded to 11 characters and values to 19,
        ' right-aligned, with 15 decimals after scaling to a percentage.
        ResultsString = "Net Game EVs"
        ResultsString = ResultsString + vbCr
        ResultsString = ResultsString + SetStringSize("TD EV:", 11, 11, Drawing.StringAlignment.Near) + SetStringSize(System.Math.Round(Results.TD.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, Drawing.StringAlignment.Far)
        ResultsString = ResultsString + vbCr
        ResultsString = ResultsString + SetStringSize("2C EV:", 11, 11, Drawing.StringAlignment.Near) + SetStringSize(System.Math.Round(Results.TC.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, Drawing.StringAlignment.Far)
        ResultsString = ResultsString + vbCr
        ResultsString = ResultsString + SetStringSize("CD EV:", 11, 11, Drawing.StringAlignment.Near) + SetStringSize(System.Math.Round(Results.Opt.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, Drawing.StringAlignment.Far)
        ResultsString = ResultsString + vbCr
        ResultsString = ResultsString + SetStringSize("Forced EV:", 11, 11, Drawing.StringAlignment.Near) + SetStringSize(System.Math.Round(Results.Forced.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, Drawing.StringAlignment.Far)
        ResultsString = ResultsString + vbCr
        ResultsString = ResultsString + vbCr

        ResultsString = ResultsString & "Dealer Upcard EVs"
        ResultsString = ResultsString & vbCr

        ' A blank 9-character cell sits above the row labels so the upcard header lines up with
        ' the 9-wide value cells below it.
        ResultsString = ResultsString & SetStringSize("", 9, 9, Drawing.StringAlignment.Far)
        ResultsString = ResultsString & GetUpcardLabelString(9, False)
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("Prob:", 9, 9, Drawing.StringAlignment.Near)
        ' Columns are printed for indices 2 through 10 first and index 1 last. For example,
        ' UCNumber 0 reads index 2, UCNumber 8 reads index 10 and UCNumber 9 reads index 1. This
        ' is the same left-to-right order as the on-screen grid, where index 1 sits in the
        ' rightmost box.
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.CardProbs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.CardProbs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("TD:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TD.GameEVs.UpcardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TD.GameEVs.UpcardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("2C:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TC.GameEVs.UpcardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TC.GameEVs.UpcardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("CD:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.UpcardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.UpcardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("Forced:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Forced.GameEVs.UpcardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Forced.GameEVs.UpcardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next

        ResultsString = ResultsString & vbCr
        ResultsString = ResultsString & vbCr

        ' The player first-card block repeats the upcard block's layout and column order, but
        ' reads FirstCardEVs in place of UpcardEVs. Its probability row uses the same CardProbs
        ' values.
        ResultsString = ResultsString & "Player First Card EVs"
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("", 9, 9, Drawing.StringAlignment.Far)
        ResultsString = ResultsString & GetUpcardLabelString(9, False)
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("Prob:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.CardProbs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.CardProbs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("TD:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TD.GameEVs.FirstCardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TD.GameEVs.FirstCardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("2C:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TC.GameEVs.FirstCardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.TC.GameEVs.FirstCardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("CD:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.FirstCardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Opt.GameEVs.FirstCardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr

        ResultsString = ResultsString & SetStringSize("Forced:", 9, 9, Drawing.StringAlignment.Near)
        For UCNumber = 0 To 9
            If (UCNumber = 9) Then
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Forced.GameEVs.FirstCardEVs(1) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            Else
                ResultsString = ResultsString & SetStringSize(System.Math.Round(Results.Forced.GameEVs.FirstCardEVs(UCNumber + 2) * 100, 2) & "%", 9, 9, Drawing.StringAlignment.Far)
            End If
        Next
        ResultsString = ResultsString & vbCr
        ResultsString = ResultsString & vbCr

        ' The finished string replaces the rich text box's contents, and the form is shown
        ' modeless, so each click opens a separate window.
        ResultsText.RichTextBoxTextForm.Text = ResultsString
        ResultsText.Show()

    End Sub

    ''' <summary>
    ''' Draws the upcard header labels for the two summary grids. Their y positions, 158 and 341,
    ''' are each 28 pixels (one row pitch) above the grids' first rows at 186 and 369, and 56
    ''' matches the grid column width.
    ''' </summary>
    Private Sub PopulateSummaryUpcardLabels()

        Call PopulateUpcardLabels(SummaryTab, 248, 158, 56)
        Call PopulateUpcardLabels(SummaryTab, 248, 341, 56)

    End Sub

    ''' <summary>
    ''' Creates two 5-row by 10-column grids of 56x20 read-only boxes on the summary tab, with rows
    ''' 28 pixels apart. The boxes are stored in UCEVsArray and PCardEVsArray, so both arrays need
    ''' bounds of at least (4, 9).
    ''' </summary>
    Private Sub PopulateSummaryTables()

        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim NewBox As IndexedTextBox

        For rowIndex = 0 To 4

            For colIndex = 0 To 9

                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(56, 20)
                NewBox.ReadOnly = True
                ' TabStop is off so tabbing through the page skips these display-only cells.
                NewBox.TabStop = False
                NewBox.Index = 0
                ' Column 0 goes to the far right. Columns 1 to 9 run from x = 232 to 232 + 8 * 56
                ' = 680, and that last box ends at 736, so column 0 at x = 736 sits right against
                ' it.
                If (colIndex = 0) Then
                    NewBox.Location = New Point(736, 186 + rowIndex * 28)
                Else
                    NewBox.Location = New Point(232 + (colIndex - 1) * 56, 186 + rowIndex * 28)
                End If
                ' Row 0 is the probability row and gets the gray background. The EV rows keep the
                ' default color.
                If (rowIndex = 0) Then
                    NewBox.BackColor = Color.FromArgb(192, 192, 192)
                End If

                Me.SummaryTab.Controls.Add(NewBox)
                UCEVsArray(rowIndex, colIndex) = NewBox

            Next

        Next

        ' The second grid repeats the first one exactly, 183 pixels lower (369 versus 186), and
        ' feeds PCardEVsArray for the player first-card EVs.
        For rowIndex = 0 To 4
            For colIndex = 0 To 9

                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(56, 20)
                NewBox.ReadOnly = True
                NewBox.TabStop = False
                NewBox.Index = 0
                If (colIndex = 0) Then
                    NewBox.Location = New Point(736, 369 + rowIndex * 28)
                Else
                    NewBox.Location = New Point(232 + (colIndex - 1) * 56, 369 + rowIndex * 28)
                End If
                If (rowIndex = 0) Then
                    NewBox.BackColor = Color.FromArgb(192, 192, 192)
                End If

                Me.SummaryTab.Controls.Add(NewBox)
                PCardEVsArray(rowIndex, colIndex) = NewBox

            Next

        Next

    End Sub

    ''' <summary>
    ''' Creates six boxes on the rules tab for loop values 17 through 22. Subtracting 17 stores them
    ''' in PDTiesArray slots 0 to 5 and places them at x = 162 through 162 + 5 * 56 = 442.
    ''' </summary>
    Private Sub PopulatePDTiesTable()

        Dim colIndex As Integer
        Dim NewBox As IndexedTextBox

        For colIndex = 17 To 22

            NewBox = New IndexedTextBox
            NewBox.TextAlign = HorizontalAlignment.Center
            NewBox.Size = New Size(56, 20)
            NewBox.ReadOnly = True
            NewBox.TabStop = False
            NewBox.Index = 0
            NewBox.Location = New Point(162 + 56 * (colIndex - 17), 312)
            Me.RulesTab.Controls.Add(NewBox)
            PDTiesArray(colIndex - 17) = NewBox

        Next

    End Sub

    ''' <summary>
    ''' Creates ten 48-pixel-wide boxes in one row at y = 378 and stores them in SplitsAllowedArray
    ''' slots 0 to 9. They sit at x = 101 through 101 + 9 * 48 = 533.
    ''' </summary>
    Private Sub PopulateSplitsAllowedTable()

        Dim colIndex As Integer
        Dim NewBox As IndexedTextBox

        For colIndex = 0 To 9

            NewBox = New IndexedTextBox
            NewBox.TextAlign = HorizontalAlignment.Center
            NewBox.Size = New Size(48, 20)
            NewBox.ReadOnly = True
            NewBox.TabStop = False
            NewBox.Index = 0
            NewBox.Location = New Point(101 + 48 * colIndex, 378)
            Me.RulesTab.Controls.Add(NewBox)
            SplitsAllowedArray(colIndex) = NewBox

        Next

    End Sub

    ''' <summary>
    ''' Creates an 11-column by 5-row grid inside the ShoeGroupRTab group box, so locations are
    ''' relative to that group. The outer loop is over columns, and each box is stored in
    ''' ShoeArray(row, column).
    ''' </summary>
    Private Sub PopulateShoeTable()

        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim NewBox As IndexedTextBox

        For colIndex = 0 To 10

            For rowIndex = 0 To 4

                NewBox = New IndexedTextBox
                NewBox.TextAlign = HorizontalAlignment.Center
                NewBox.Size = New Size(56, 20)
                NewBox.ReadOnly = True
                NewBox.TabStop = False
                NewBox.Index = 0
                ' Column 10 is placed apart at x = 736. Columns 0 to 9 run from x = 140 to 644,
                ' and the last of them ends at 700, leaving a 36-pixel gap before column 10.
                If (colIndex = 10) Then
                    NewBox.Location = New Point(736, 46 + 28 * rowIndex)
                Else
                    NewBox.Location = New Point(140 + 56 * colIndex, 46 + 28 * rowIndex)
                End If
                ' As in the summary grids, row 0 is shaded gray. The other four rows keep the
                ' default background.
                If (rowIndex = 0) Then
                    NewBox.BackColor = Color.FromArgb(192, 192, 192)
                End If
                ShoeGroupRTab.Controls.Add(NewBox)
                ShoeArray(rowIndex, colIndex) = NewBox

            Next

        Next

    End Sub

#End Region

End Class
