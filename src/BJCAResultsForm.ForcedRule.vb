' Manages the forced-strategy tab of the results form. It draws the forced table rules in
' FormRules.ForcedStrat into five colored grids: hard and soft by total, and hard, soft and pair
' by composition. It saves and loads those rules, along with the nCD and split settings, through
' file dialogs, and it edits one named forced rule at a time in the shared ForcedRule field.
' Selecting a list entry copies that rule into ForcedRule and LoadFormForcedRule draws it; the ten
' per-rank boxes recompute its hand on validation; GetFormCurrentForcedRule reads the form back
' into it. CurrentForcedRuleStrat holds the strategy shown in the rule box.
' PopulateForcedRulesHandRulesTable must run before any code that touches ForcedRulesHandArray.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region "Sub LoadFormForcedTables"
    ''' <summary>
    ''' Redraws every grid from FormRules.ForcedStrat.ForcedTableRulesList, setting each matching
    ''' cell's Index, short text and color to the rule's Strat; it is called again after each load
    ''' or restore of that list.
    ''' </summary>
    Private Sub LoadFormForcedTables()

        ' The grids are cleared first so the cells written below are laid over the cleared grids.
        ClearForcedTables()

        Dim i As Integer
        For i = 0 To FormRules.ForcedStrat.ForcedTableRulesList.NumRules - 1 'Loop over all of the rules in the initialized rules object
            ' Only rules with NumCards 0 (total-dependent) or 2 (composition-dependent) have a
            ' grid cell; rules with any other card count are not drawn. Columns are Upcard - 1, so
            ' upcard 1 fills column 0.
            Select Case FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.NumCards 'Branch based on the number of cards in the hand
                Case 0 ' Unspecified Hand -> Hard/Soft Table
                    ' Rows are offset by the lowest total each grid holds: hard total 5 maps to
                    ' row 0, and soft total 13 maps to row 0 (soft 18 maps to row 5).
                    If Not FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Soft Then ' Unspecified Hard Hand -> Hard Table
                        HardTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 5, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat
                        HardTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 5, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Text = Constants.StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                        HardTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 5, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                    Else ' Unspecified Soft Hand -> Soft Table
                        SoftTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat
                        SoftTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Text = Constants.StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                        SoftTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                    End If
                Case 2
                    ' Hard two-card hands, and two aces (Cards(1) = 2) even though they count as
                    ' soft, go to the hard/pair branch; other soft two-card hands go to the soft
                    ' composition grid by total, for example A,7 (soft 18) to row 5.
                    If Not FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Soft Or (FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Cards(1) = 2) Then
                        ' Unspecified Hard Hand -> Start with Hard Table, if Pair -> Pair Table
                        Dim j As Integer
                        Dim NotInHardTable As Boolean = False
                        ' Looks for a rank held twice; Exit For leaves j at that rank, and the
                        ' pair grid uses row j - 1, so 8,8 lands in row 7.
                        For j = 1 To 10
                            If FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Cards(j) = 2 Then
                                NotInHardTable = True
                                Exit For
                            End If
                        Next
                        If Not NotInHardTable Then
                            ' regular hard hand - goes in hard table
                            Dim k As Integer
                            ' Scans the 36 rows of the hard composition grid for the cell whose
                            ' Hand matches the rule's hand; the first match is filled, and a hand
                            ' with no matching cell is not drawn.
                            For k = 0 To 35
                                If FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.SameAs(HardCDForcedTableArray(k, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Hand) Then
                                    HardCDForcedTableArray(k, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat
                                    HardCDForcedTableArray(k, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Text = Constants.StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                                    HardCDForcedTableArray(k, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                                    Exit For
                                End If
                            Next
                        Else
                            ' matches pair table
                            PairCDForcedTableArray(j - 1, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat
                            PairCDForcedTableArray(j - 1, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Text = Constants.StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                            PairCDForcedTableArray(j - 1, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                        End If
                    Else
                        SoftCDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat
                        SoftCDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).Text = Constants.StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                        SoftCDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(i).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(i).Strat)
                    End If
            End Select
        Next
    End Sub
#End Region

    ' Handles clicking the save button
    Private Sub SaveForcedTablesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveForcedTablesButtonFSTab.Click
        SaveForcedTablesFile()
    End Sub

    ' Handles clicking the load button
    Private Sub LoadForcedTablesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadForcedTablesButtonFSTab.Click
        LoadForcedTablesFile()
    End Sub

#Region " Sub SaveForcedTablesFile()"
    ''' <summary>
    ''' Shows a save dialog and only on OK reads the grids back into the rules, packs the table rule
    ''' list with the nCD value and the pre/post split flags into one object, and writes it with
    ''' SaveObjectFile; Cancel leaves the rules and remembered paths as they were.
    ''' </summary>
    Private Sub SaveForcedTablesFile()

        Dim Saver As SaveFileDialog = New SaveFileDialog
        Dim ForcedRulesTable As BJCAForcedRulesTableClass

        ForcedRulesTable = New BJCAForcedRulesTableClass
        Saver.OverwritePrompt = True
        Saver.CheckPathExists = True
        Saver.AddExtension = True
        Saver.DefaultExt = Filenames.ForcedTablesFileExt
        Saver.FileName = GetFileName(Filenames.ForcedTablesFileName)
        Saver.InitialDirectory = Filenames.DefaultPath
        Saver.Filter = "Forced Tables Files (*" + Filenames.ForcedTablesFileExt + ")|*" + Filenames.ForcedTablesFileExt
        Saver.ValidateNames = True
        If Saver.ShowDialog() = DialogResult.OK Then
            ' Pulls any edits made on the grids into FormRules before the list is copied for
            ' saving.
            GetFormForcedTables()
            ForcedRulesTable.ForcedTableRulesList = CType(CloneObject(FormRules.ForcedStrat.ForcedTableRulesList), BJCAForcedRulesListClass)
            ForcedRulesTable.ForcednCD = CInt(ForcednCDBoxFSTab.Text)
            ForcedRulesTable.ForcedTablePreSplit = ForcedTablePreCheckFSTab.Checked
            ForcedRulesTable.ForcedTablePostSplit = ForcedTablePostCheckFSTab.Checked
            SaveObjectFile(Saver.FileName, ForcedRulesTable)
            ' Remembering the file name and folder makes the next save or load dialog open there.
            Filenames.ForcedTablesFileName = Saver.FileName
            Filenames.DefaultPath = GetPath(Saver.FileName)
        End If

        ' Dispose of this dialog
        Saver.Dispose()
    End Sub
#End Region

#Region " Sub LoadForcedTablesFile(Optional ByVal GetName As boolean = True)"
    ''' <summary>
    ''' With GetName True the user picks a file and the nCD box and split check boxes are restored
    ''' along with the rules; with GetName False the remembered file is reloaded silently and only
    ''' the table rules list is replaced.
    ''' </summary>
    Private Sub LoadForcedTablesFile(Optional ByVal GetName As Boolean = True)

        ' GetName represents whether we call the load dialog by default
        Dim Loader As OpenFileDialog
        Dim ForcedRulesTable As BJCAForcedRulesTableClass
        Dim LoadOK As Boolean

        If Not GetName Then
            Try
                ' A file that cannot be read or is not a forced-rules table object throws here and
                ' falls to the Catch.
                FormRules.ForcedStrat.ForcedTableRulesList = CType(LoadObjectFile(Filenames.ForcedTablesFileName), BJCAForcedRulesTableClass).ForcedTableRulesList
                LoadFormForcedTables()
                Exit Sub
            Catch
                MsgBox("The file: " + GetFileName(Filenames.ForcedTablesFileName) + " is not a valid Forced Tables file.")
                ' A failed silent reload falls back to an empty rule list named "Default" instead
                ' of keeping whatever was partly loaded.
                RestoreDefaultForcedTables()
                Exit Sub
            Finally
            End Try
        End If

        ' Dialog path, reached only when GetName is True.
        Loader = New OpenFileDialog()
        ' Only allow files to be selected that exist.
        Loader.CheckFileExists = True
        Loader.CheckPathExists = True
        Loader.AddExtension = True
        Loader.DefaultExt = Filenames.ForcedTablesFileExt
        Loader.FileName = GetFileName(Filenames.ForcedTablesFileName)
        Loader.InitialDirectory = Filenames.DefaultPath
        Loader.Filter = "Forced Tables Files (*" + Filenames.ForcedTablesFileExt + ")|*" + Filenames.ForcedTablesFileExt
        Loader.ValidateNames = True

        If Loader.ShowDialog() = DialogResult.OK Then
            Try
                ' The cast to the table class is the check for a valid file; if it throws,
                ' FormRules and the form controls are left untouched.
                ForcedRulesTable = CType(LoadObjectFile(Loader.FileName), BJCAForcedRulesTableClass)
                FormRules.ForcedStrat.ForcedTableRulesList = CType(CloneObject(ForcedRulesTable.ForcedTableRulesList), BJCAForcedRulesListClass)
                ForcednCDBoxFSTab.Text = CStr(ForcedRulesTable.ForcednCD)
                ForcedTablePreCheckFSTab.Checked = ForcedRulesTable.ForcedTablePreSplit
                ForcedTablePostCheckFSTab.Checked = ForcedRulesTable.ForcedTablePostSplit
                Filenames.ForcedTablesFileName = Loader.FileName
                Filenames.DefaultPath = GetPath(Loader.FileName)
                LoadOK = True
            Catch
                MsgBox("The file: " + GetFileName(Loader.FileName) + " is not a valid Forced Tables file.")
                LoadOK = False
            End Try
            ' LoadOK keeps the grids from being redrawn after a failed load.
            If LoadOK Then
                LoadFormForcedTables()
            End If
        End If
        Loader.Dispose()
    End Sub
#End Region

#Region " Sub RestoreDefaultForcedTables()"
    ''' <summary>
    ''' Empties the table rules, marks the file name as "Default" and redraws, so every grid is
    ''' shown with no forced cells.
    ''' </summary>
    Private Sub RestoreDefaultForcedTables()
        FormRules.ForcedStrat.ForcedTableRulesList.Empty()
        Filenames.ForcedTablesFileName = "Default"
        LoadFormForcedTables()
    End Sub
#End Region

    ''' <summary>
    ''' Creates the ten hand-composition boxes, one per card rank in index order from ace (0) to ten
    ''' (9), and routes all of them to one Validating handler that tells them apart by Index.
    ''' </summary>
    Private Sub PopulateForcedRulesHandRulesTable()
        Dim i As Integer
        For i = 0 To 9
            Dim NewTextBox As IndexedTextBox
            NewTextBox = New IndexedTextBox()
            NewTextBox.ImeMode = ImeMode.On
            NewTextBox.TextAlign = HorizontalAlignment.Center
            ' Boxes are 32 wide and step 32 to the right from x = 288, so they sit edge to edge;
            ' box 9 starts at x = 576.
            NewTextBox.Location = New Point(288 + 32 * i, 120)
            NewTextBox.Size = New Size(32, 20)
            NewTextBox.Index = i
            ForcedRulesHandArray(i) = NewTextBox
            ForcedRuleDetailsGroupFSTab.Controls.Add(ForcedRulesHandArray(i))
            AddHandler ForcedRulesHandArray(i).Validating, AddressOf ForcedRulesHandArrayHandler_Validating
        Next
    End Sub

    ''' <summary>
    ''' Rejects a count outside 0 to MaxHandNumCards for that rank, then recomputes the hand from
    ''' all ten boxes and copies the composition, total, softness and card count into
    ''' ForcedRule.Hand and the display boxes.
    ''' </summary>
    Private Sub ForcedRulesHandArrayHandler_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ForcedRulesHandArrayHandler.Validating
        ' gets called when text box for the hand is validated (on leaving the text box)
        If Not CheckValidInteger(CType(sender, TextBox).Text, 0, Constants.MaxHandNumCards(CType(sender, IndexedTextBox).Index), True) Then
            CType(sender, IndexedTextBox).Text = CStr(0)
            ' Cancelling keeps focus in the box, which has been reset to 0.
            e.Cancel = True
        Else
            Dim DealtTotal As Integer = 0
            Dim AceAvailable As Boolean = False
            Dim DealtNCards As Integer = 0
            Dim Number As Integer
            Dim CardNCards As Integer
            Dim k As Integer
            For k = 1 To 10
                CardNCards = CInt(ForcedRulesHandArray(k - 1).Text)
                ' Aces count 1 here; for example one ace and one six give a total of 7 and two
                ' cards.
                DealtTotal += CardNCards * k
                DealtNCards += CardNCards
            Next
            ' One ace is promoted to 11 when that keeps the total at 21 or below: 7 becomes soft
            ' 17, and two aces with a nine (11) become soft 21.
            If (DealtTotal < 12) And (CDbl(ForcedRulesHandArray(0).Text) > 0) Then
                AceAvailable = True
                DealtTotal += 10
            End If
            ' A hand over 21 is refused, and ForcedRule.Hand and the display boxes keep their
            ' previous values.
            If DealtTotal > 21 Then
                MsgBox("Total of hand must be <=21.")
                CType(sender, IndexedTextBox).Text = CStr(0)
                e.Cancel = True
            Else
                With ForcedRule.Hand
                    For Number = 1 To 10
                        .Cards(Number) = CInt(ForcedRulesHandArray(Number - 1).Text)
                    Next
                    .Total = DealtTotal
                    .Soft = AceAvailable
                    .NumCards = DealtNCards
                End With
                TotalBoxFSTab.Text = CStr(DealtTotal)
                SoftCheckFSTab.Checked = AceAvailable
                NCardsBoxFSTab.Text = CStr(DealtNCards)
            End If
            ' Strategy codes 7, 8, 9, 10, 11 and 16 are kept only for a pair: exactly two cards,
            ' with every rank count 0 or 2. So 8,8 keeps the code, while 8,3 or a three-card hand
            ' resets the strategy to StratBlank.
            If CurrentForcedRuleStrat = 7 Or CurrentForcedRuleStrat = 8 Or CurrentForcedRuleStrat = 9 Or CurrentForcedRuleStrat = 10 Or CurrentForcedRuleStrat = 11 Or CurrentForcedRuleStrat = 16 Then
                If CDbl(NCardsBoxFSTab.Text) <> 2 Then
                    ForcedRuleStratBoxFSTab.Text = Constants.StratShortText(StratBlank)
                    ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(StratBlank)
                    CurrentForcedRuleStrat = StratBlank
                Else
                    For Number = 1 To 10
                        If Not (ForcedRule.Hand.Cards(Number) = 0) And Not (ForcedRule.Hand.Cards(Number) = 2) Then
                            ForcedRuleStratBoxFSTab.Text = Constants.StratShortText(StratBlank)
                            ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(StratBlank)
                            CurrentForcedRuleStrat = StratBlank
                            Exit For
                        End If
                    Next
                End If
            End If
            If CurrentForcedRuleStrat = 7 Or CurrentForcedRuleStrat = 8 Or CurrentForcedRuleStrat = 9 Or CurrentForcedRuleStrat = 10 Or CurrentForcedRuleStrat = 11 Or CurrentForcedRuleStrat = 16 Then
                ' A strategy code that survived the pair check forces ExactMatch on.
                ExactMatchCheckFSTab.Checked = True
            End If
            ' Deselects the list entry because the form no longer matches a stored rule.
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Resets the working rule and draws it with no list entry selected.
    ''' </summary>
    Private Sub ClearForcedRule()
        ForcedRule.Empty()
        LoadFormForcedRule(-1)
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

    Private Sub ClearForcedRuleButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearForcedRuleButtonFSTab.Click
        ClearForcedRule()
    End Sub

    ''' <summary>
    ''' Fills the rule list and its check list box from frList, either replacing the current rules
    ''' or appending after them. Rules and list items are added in the same order, so list index i
    ''' always names ForcedRulesList.L(i).
    ''' </summary>
    Private Sub LoadFormForcedRulesList(ByRef frList As BJCAForcedRulesListClass, Optional ByVal append As Boolean = False)
        ' Loads the form from the ruleslist object to the form.
        Dim i As Integer
        ' The loop reads this clone of frList, so the rules being iterated are separate from the
        ' list that is replaced below.
        Dim temp As BJCAForcedRulesListClass = CType(CloneObject(frList), BJCAForcedRulesListClass)

        If Not append Then
            DeleteAllForcedRules()
        End If
        ' With append, the rules from frList go after those already in place.
        If Not append Then FormRules.ForcedStrat.ForcedRulesList = New BJCAForcedRulesListClass

        For i = 0 To temp.NumRules - 1
            FormRules.ForcedStrat.ForcedRulesList.AddForcedRule(temp.L(i))
            ' Each item's check state shows the rule's RuleOn flag.
            ForcedRulesCheckListBoxFSTab.Items.Add(temp.L(i).Name, temp.L(i).RuleOn)
        Next

        ClearForcedRule()
    End Sub

    ''' <summary>
    ''' Copies the rule editor's controls into ForcedRule; the inverse of LoadFormForcedRule.
    ''' </summary>
    Private Sub GetFormCurrentForcedRule()
        Dim i As Integer
        With ForcedRule
            .Name = ForcedRuleNameBoxFSTab.Text
            ' A rule read from the form always starts switched off.
            .RuleOn = False
            .UseSpecificHand = HandCompCheckFSTab.Checked
            For i = 0 To 9
                ' Card counts are read even in total/size mode, where LoadFormForcedRule has
                ' disabled those boxes.
                .Hand.Cards(i + 1) = CInt(ForcedRulesHandArray(i).Text)
            Next
            If Not HandCompCheckFSTab.Checked Then
                If HandTotalComboBoxFSTab.SelectedIndex = 0 Then
                    .Hand.Total = 0
                Else
                    ' Total combo index 0 means any total (0); otherwise the total is index + 3,
                    ' so index 1 is 4 and index 18 is 21.
                    .Hand.Total = HandTotalComboBoxFSTab.SelectedIndex + 3
                End If
                .Hand.Soft = HandSoftCheckFSTab.Checked
                If HandNCardsComboBoxFSTab.SelectedIndex = 0 Then
                    .Hand.NumCards = 0
                Else
                    ' Card-count combo index 0 means any count (0); otherwise the count is index +
                    ' 1, so index 1 is two cards.
                    .Hand.NumCards = HandNCardsComboBoxFSTab.SelectedIndex + 1
                End If
            Else
                .Hand.Total = CInt(TotalBoxFSTab.Text)
                .Hand.NumCards = CInt(NCardsBoxFSTab.Text)
                .Hand.Soft = SoftCheckFSTab.Checked
            End If
            .ExactMatch = ExactMatchCheckFSTab.Checked
            .OrMore = OrMoreCheckFSTab.Checked
            .OrLess = OrLessCheckFSTab.Checked
            .PreSplit = PreSplitCheckFSTab.Checked
            .PostSplit = PostSplitCheckFSTab.Checked
            .Upcard = UpcardComboBoxFSTab.SelectedIndex
            .Strat = CurrentForcedRuleStrat
        End With
    End Sub

    ''' <summary>
    ''' Draws ForcedRule on the editor, enabling either the total/size controls or the per-rank
    ''' composition controls according to UseSpecificHand, then selects list entry index (-1 for
    ''' none).
    ''' </summary>
    Private Sub LoadFormForcedRule(ByVal index As Integer)

        ForcedRuleNameBoxFSTab.Text = ForcedRule.Name
        Dim Number As Integer
        ' In total/size mode only the mode check boxes are set here; the matching controls are
        ' enabled by the HandCompCheckFSTab test below.
        If Not ForcedRule.UseSpecificHand Then
            HandTotalSizeCheckFSTab.Checked = True
            HandCompCheckFSTab.Checked = False
        Else
            HandTotalSizeCheckFSTab.Checked = False
            HandCompCheckFSTab.Checked = True
            HandTotalLabelFSTab.Enabled = False
            HandSoftLabelFSTab.Enabled = False
            HandNCardsLabelFSTab.Enabled = False
            HandTotalComboBoxFSTab.Enabled = False
            HandSoftCheckFSTab.Enabled = False
            HandNCardsComboBoxFSTab.Enabled = False
            OrMoreCheckFSTab.Enabled = False
            OrLessCheckFSTab.Enabled = False
            CAceLabelFSTab.Enabled = True
            C2LabelFSTab.Enabled = True
            C3LabelFSTab.Enabled = True
            C4LabelFSTab.Enabled = True
            C5LabelFSTab.Enabled = True
            C6LabelFSTab.Enabled = True
            C7LabelFSTab.Enabled = True
            C8LabelFSTab.Enabled = True
            C9LabelFSTab.Enabled = True
            C10LabelFSTab.Enabled = True
            TotalLabelFSTab.Enabled = True
            SoftLabelFSTab.Enabled = True
            NCardsLabelFSTab.Enabled = True
            For Number = 0 To 9
                ForcedRulesHandArray(Number).Enabled = True
            Next
            ExactMatchCheckFSTab.Enabled = True
        End If
        If Not HandCompCheckFSTab.Checked Then
            If ForcedRule.Hand.Total = 0 Then
                HandTotalComboBoxFSTab.SelectedIndex = 0
            Else
                ' Inverses of the index + 3 and index + 1 mappings in GetFormCurrentForcedRule:
                ' total 21 gives index 18, and two cards give index 1.
                HandTotalComboBoxFSTab.SelectedIndex = ForcedRule.Hand.Total - 3
            End If
            HandSoftCheckFSTab.Checked = ForcedRule.Hand.Soft
            If ForcedRule.Hand.NumCards = 0 Then
                HandNCardsComboBoxFSTab.SelectedIndex = 0
            Else
                HandNCardsComboBoxFSTab.SelectedIndex = ForcedRule.Hand.NumCards - 1
            End If
            TotalBoxFSTab.Text = CStr(0)
            SoftCheckFSTab.Checked = False
            NCardsBoxFSTab.Text = CStr(0)
            HandTotalLabelFSTab.Enabled = True
            HandSoftLabelFSTab.Enabled = True
            HandNCardsLabelFSTab.Enabled = True
            HandTotalComboBoxFSTab.Enabled = True
            HandSoftCheckFSTab.Enabled = True
            HandNCardsComboBoxFSTab.Enabled = True
            ' Index 0 (any count) allows neither OrMore nor OrLess, index 1 (two cards) only
            ' OrMore, and index 20 (21 cards) only OrLess.
            If HandNCardsComboBoxFSTab.SelectedIndex = 0 Then
                OrMoreCheckFSTab.Enabled = False
                OrLessCheckFSTab.Enabled = False
            ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 1 Then
                OrMoreCheckFSTab.Enabled = True
                OrLessCheckFSTab.Enabled = False
            ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 20 Then
                OrMoreCheckFSTab.Enabled = False
                OrLessCheckFSTab.Enabled = True
            Else
                OrMoreCheckFSTab.Enabled = True
                OrLessCheckFSTab.Enabled = True
            End If
            CAceLabelFSTab.Enabled = False
            C2LabelFSTab.Enabled = False
            C3LabelFSTab.Enabled = False
            C4LabelFSTab.Enabled = False
            C5LabelFSTab.Enabled = False
            C6LabelFSTab.Enabled = False
            C7LabelFSTab.Enabled = False
            C8LabelFSTab.Enabled = False
            C9LabelFSTab.Enabled = False
            C10LabelFSTab.Enabled = False
            TotalLabelFSTab.Enabled = False
            SoftLabelFSTab.Enabled = False
            NCardsLabelFSTab.Enabled = False
            For Number = 0 To 9
                ForcedRulesHandArray(Number).Enabled = False
            Next
            ExactMatchCheckFSTab.Enabled = False
        Else
            TotalBoxFSTab.Text = CStr(ForcedRule.Hand.Total)
            SoftCheckFSTab.Checked = ForcedRule.Hand.Soft
            NCardsBoxFSTab.Text = CStr(ForcedRule.Hand.NumCards)
            ' Composition mode resets the total/size combos to "any" so they don't hold a stale
            ' value.
            HandTotalComboBoxFSTab.SelectedIndex = 0
            HandSoftCheckFSTab.Checked = False
            HandNCardsComboBoxFSTab.SelectedIndex = 0
        End If

        For Number = 1 To 10
            ForcedRulesHandArray(Number - 1).Text = CStr(ForcedRule.Hand.Cards(Number))
        Next
        ExactMatchCheckFSTab.Checked = ForcedRule.ExactMatch
        OrMoreCheckFSTab.Checked = ForcedRule.OrMore
        OrLessCheckFSTab.Checked = ForcedRule.OrLess
        ' Orders the two split assignments by which box is already checked. When the rule has at
        ' least one flag set, the form never passes through a state with both boxes unchecked
        ' between the assignments. For example, with only Pre checked and a rule that is Post
        ' only, Post is checked before Pre is cleared.
        If Not PostSplitCheckFSTab.Checked Then
            If ForcedRule.PreSplit Then
                PreSplitCheckFSTab.Checked = ForcedRule.PreSplit
                PostSplitCheckFSTab.Checked = ForcedRule.PostSplit
            Else
                PostSplitCheckFSTab.Checked = ForcedRule.PostSplit
                PreSplitCheckFSTab.Checked = ForcedRule.PreSplit
            End If
        ElseIf Not PreSplitCheckFSTab.Checked Then
            If ForcedRule.PostSplit Then
                PostSplitCheckFSTab.Checked = ForcedRule.PostSplit
                PreSplitCheckFSTab.Checked = ForcedRule.PreSplit
            Else
                PreSplitCheckFSTab.Checked = ForcedRule.PreSplit
                PostSplitCheckFSTab.Checked = ForcedRule.PostSplit
            End If
        Else
            PostSplitCheckFSTab.Checked = ForcedRule.PostSplit
            PreSplitCheckFSTab.Checked = ForcedRule.PreSplit
        End If
        ' Upcard is stored as the combo's SelectedIndex with no offset.
        UpcardComboBoxFSTab.SelectedIndex = ForcedRule.Upcard
        CurrentForcedRuleStrat = ForcedRule.Strat
        ForcedRuleStratBoxFSTab.Text = Constants.StratShortText(CurrentForcedRuleStrat)
        ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(CurrentForcedRuleStrat)
        ForcedRulesCheckListBoxFSTab.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Loads the clicked rule into the editor; SelectedIndex -1, set by ClearForcedRule and the
    ''' Validating handler, is ignored.
    ''' </summary>
    Private Sub ForcedRulesCheckListBoxFSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedRulesCheckListBoxFSTab.SelectedIndexChanged
        If ForcedRulesCheckListBoxFSTab.SelectedIndex >= 0 Then
            ' The editor works on the CloneObject result, not on the list entry itself.
            ForcedRule = CType(CloneObject(FormRules.ForcedStrat.ForcedRulesList.L(ForcedRulesCheckListBoxFSTab.SelectedIndex)), BJCAForcedRulesClass)
            LoadFormForcedRule(ForcedRulesCheckListBoxFSTab.SelectedIndex)
        End If
    End Sub
End Class
