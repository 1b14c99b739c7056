' Tests of the results window's forced strategy, exceptions, EOR and splits tabs, opened by the main window's Calculate Now on one deck.
Imports System.IO
Imports System.Linq

''' <summary>
''' Each test builds its own one-deck results window through ComputeFromMainWindow and disposes it,
''' so tests share no window state. The only thing they share on disk is the temporary tables file.
''' </summary>
Public Class ResultsForcedTests

    ''' <summary>
    ''' The main window's default rules (one deck), with TD and Forced computed besides CD unless
    ''' allStrategies is False, and Calculate Now clicked. Returns the results window it opened.
    ''' </summary>
    Private Shared Function ComputeFromMainWindow(Optional ByVal allStrategies As Boolean = True) As BJCAResultsForm
        ' The main window is disposed when the function returns. The results window it opened is
        ' handed back and must be disposed by the caller, which every test does with its own
        ' Using.
        Using main As New BJCAMainForm
            CType(GetMember(main, "FiniteDecksButtonMTab"), RadioButton).Checked = True
            CType(GetMember(main, "ComputeTDMenuItem"), MenuItem).Checked = allStrategies
            ' TC is switched off in both modes, so only CD is always computed. TD and Forced are
            ' computed only when allStrategies is True.
            CType(GetMember(main, "ComputeTCMenuItem"), MenuItem).Checked = False
            CType(GetMember(main, "ComputeForcedMenuItem"), MenuItem).Checked = allStrategies
            ' CalculateNow clicks Calculate Now on the finished rule set and returns the results
            ' window that click produced.
            Return CalculateNow(main)
        End Using
    End Function

    ''' <summary>
    ''' Fills the rule editor with a rule by total against a ten, before splits, playing strat.
    ''' </summary>
    Private Shared Sub EditRule(ByVal form As Object, ByVal name As String, ByVal total As Integer, ByVal strat As String)
        CType(GetMember(form, "ForcedRuleNameBoxFSTab"), TextBox).Text = name
        CType(GetMember(form, "HandTotalSizeCheckFSTab"), CheckBox).Checked = True
        ' The total list starts at 3, so a total of 16 selects index 13 and a total of 15 selects
        ' index 12.
        CType(GetMember(form, "HandTotalComboBoxFSTab"), ComboBox).SelectedIndex = total - 3
        CType(GetMember(form, "UpcardComboBoxFSTab"), ComboBox).SelectedIndex = 10
        CType(GetMember(form, "PreSplitCheckFSTab"), CheckBox).Checked = True
        ' The strategy box is clicked before its list is set because the click is what brings up
        ' StrategyComboBoxFSTab. The later row-label test checks that this list becomes visible.
        Click(form, "ForcedRuleStratBoxFSTab_Click")
        CType(GetMember(form, "StrategyComboBoxFSTab"), ComboBox).SelectedItem = strat
    End Sub

    <Fact>
    Public Sub ForcedRuleAddedAndRecalculatedLowersForcedEV()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ' The Forced net EV is read before any rule exists because the recalculation replaces
            ' the Forced results.
            Dim before As Double = form.Results.Forced.GameEVs.NetGameEV
            ' The rule editor: hard 16 against a ten by total, stand.
            EditRule(form, "H16 v T stand", 16, "S")
            Click(form, "AddForcedRuleButtonFSTab_Click")
            Dim list As CheckedListBox = CType(GetMember(form, "ForcedRulesCheckListBoxFSTab"), CheckedListBox)
            Assert.Equal(1, list.Items.Count)
            ' The rule is checked so the recalculation uses it; adding a rule alone does not apply
            ' it.
            list.SetItemChecked(0, True)

            Click(form, "RecalcForcedStratButtonFSTab_Click")

            ' A strict drop shows that the forced stand changed the strategy. The Strat value 1 is
            ' the same code that the table tests pair with the text "S". The second StratTD index
            ' is 1 for this hard total and 0 for the soft 18 further down.
            Assert.True(form.Results.Forced.GameEVs.NetGameEV < before)
            Assert.Equal(1, form.Results.Forced.StratTD(16, 1).Strat(10))
            ' The results tab lists applied rules by name, so the first entry names the rule just
            ' used.
            Assert.Equal("H16 v T stand", CType(GetMember(form, "ForcedRulesBoxRTab"), ListBox).Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub TablesFileSavedHereLoadsHereAndInMainWindow()
        ' A fixed name in the temp folder is used, and the file is deleted once both windows have
        ' loaded it.
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ResultsForcedTests.bjt")
        ' False skips TD and Forced, which table editing and saving do not need.
        Using form As BJCAResultsForm = ComputeFromMainWindow(False)
            ' Hard 16 against a ten set to stand through the cell and its list.
            Click(form, "HardTDForcedTableArrayHandler_Click", Cell(form, "HardTDForcedTableArray", 16 - 5, 9))
            CType(GetMember(form, "ForcedTableComboboxFSTab"), ComboBox).SelectedItem = "S"
            ' What SaveForcedTablesFile writes once its dialog is answered.
            Run(form, "GetFormForcedTables")
            Dim table As New BJCAForcedRulesTableClass
            table.ForcedTableRulesList = form.FormRules.ForcedStrat.ForcedTableRulesList
            ' Marking both before and after splits applies the table rule in either case when
            ' loaded.
            table.ForcedTablePreSplit = True
            table.ForcedTablePostSplit = True
            SaveObjectFile(path, table)

            ' Clearing first shows that the "S" seen after loading came from the file and not from
            ' the earlier edit.
            Run(form, "ClearForcedTables")
            Assert.Equal("--", Cell(form, "HardTDForcedTableArray", 16 - 5, 9).Text)
            form.FormRules.FileNames.ForcedTablesFileName = path
            Run(form, "LoadForcedTablesFile", False)
            Assert.Equal("S", Cell(form, "HardTDForcedTableArray", 16 - 5, 9).Text)
        End Using

        ' Loading the same file in a fresh main window checks that both windows read one file
        ' format.
        Using main As New BJCAMainForm
            Dim mainRules As BJCAFormRulesClass = CType(GetMember(main, "FormRules"), BJCAFormRulesClass)
            mainRules.FileNames.ForcedTablesFileName = path
            Run(main, "LoadForcedTablesFile", False)
            ' Only one cell was set, so exactly one table rule comes back: total 16 with strategy
            ' code 1, the stand code.
            Assert.Equal(1, mainRules.ForcedStrat.ForcedTableRulesList.NumRules)
            Assert.Equal(16, mainRules.ForcedStrat.ForcedTableRulesList.L(0).Hand.Total)
            Assert.Equal(1, mainRules.ForcedStrat.ForcedTableRulesList.L(0).Strat)
        End Using
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub CopyTDPutsTheTDStrategyInTheForcedTables()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Click(form, "CopyTDButtonFSTab_Click")
            ' A cell's Index holds the strategy code, so it is compared with TD's code. The soft
            ' 18 against 9 cell is row 18 - 13 and column 9 - 1.
            Assert.Equal(form.Results.TD.StratTD(16, 1).Strat(10), CInt(Cell(form, "HardTDForcedTableArray", 16 - 5, 9).Index))
            Assert.Equal(form.Results.TD.StratTD(18, 0).Strat(9), CInt(Cell(form, "SoftTDForcedTableArray", 18 - 13, 8).Index))
        End Using
    End Sub

    <Fact>
    Public Sub NCardStrategyComputesIntoTheForcedTables()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ' The n-card strategy is computed from 2-card compositions here.
            CType(GetMember(form, "ForcednCDBoxFSTab"), TextBox).Text = "2"
            Click(form, "CalcNCardStratButtonFSTab_Click")
            Assert.Equal(2, form.Results.Forced.NCardsCD)
            ' A non-zero rule count shows that the computed strategy was written into the forced
            ' tables as table rules.
            Assert.True(form.FormRules.ForcedStrat.ForcedTableRulesList.NumRules > 0)
            Assert.Equal(2, form.FormRules.ForcedStrat.ForcednCD)
            ' The Forced results are flagged to compute a strategy rather than only play a given
            ' one.
            Assert.True(form.Results.Forced.ComputeStrat)
        End Using
    End Sub

    <Fact>
    Public Sub ForcedRulesListAddsUpdatesMovesUnchecksAndDeletes()
        Using form As BJCAResultsForm = ComputeFromMainWindow(False)
            Dim list As CheckedListBox = CType(GetMember(form, "ForcedRulesCheckListBoxFSTab"), CheckedListBox)
            ' This reference is read after every click, so the test relies on the form editing
            ' this same list object in place.
            Dim rules As BJCAForcedRulesListClass = form.FormRules.ForcedStrat.ForcedRulesList
            EditRule(form, "H16 v T", 16, "S")
            Click(form, "AddForcedRuleButtonFSTab_Click")
            EditRule(form, "H15 v T", 15, "S")
            Click(form, "AddForcedRuleButtonFSTab_Click")
            Assert.Equal(2, rules.NumRules)
            ' Same name, now hit: the stored rule changes.
            EditRule(form, "H16 v T", 16, "H")
            Click(form, "UpdateForcedRuleButtonFSTab_Click")
            ' StratShortText turns the stored code back into its letter, so "H" confirms that the
            ' update replaced the rule with the same name instead of adding another.
            Assert.Equal("H", form.Results.C.StratShortText(rules.L(0).Strat))
            ' The checked second rule moves up, then down: the stored list and check mark follow.
            list.SetItemChecked(1, True)
            list.SelectedIndex = 1
            Click(form, "MoveForcedRulesUpButtonFSTab_Click")
            Assert.Equal("H15 v T", list.Items(0))
            Assert.Equal("H15 v T", rules.L(0).Name)
            Assert.True(list.GetItemChecked(0))
            ' Moving back down restores the order, and the check mark again follows the rule to
            ' index 1.
            Click(form, "MoveForcedRulesDownButtonFSTab_Click")
            Assert.Equal("H15 v T", rules.L(1).Name)
            Assert.True(list.GetItemChecked(1))
            list.SetItemChecked(0, True)
            ' Uncheck All clears every mark, including the one just set on item 0.
            Click(form, "UncheckAllForcedRulesButtonFSTab_Click")
            Assert.Equal(0, list.CheckedItems.Count)
            ' Deleting the first, answering yes.
            list.SelectedIndex = 0
            ' Answering supplies Yes to the confirmation dialog that the delete button raises; the
            ' rule is removed only after that answer.
            Answering(DialogResult.Yes, Sub() Click(form, "DeleteForcedRuleButtonFSTab_Click"))
            Assert.Equal(1, rules.NumRules)
            Assert.Equal("H15 v T", rules.L(0).Name)
            ' Only "H15 v T" should remain, in both the stored list and the visible list.
            Assert.Equal(New Object() {"H15 v T"}, list.Items.Cast(Of Object)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub HandCompositionAndTotalChoicesStayOppositeAndEnableTheirBoxes()
        Using form As BJCAResultsForm = ComputeFromMainWindow(False)
            Dim byComp As CheckBox = CType(GetMember(form, "HandCompCheckFSTab"), CheckBox)
            Dim byTotal As CheckBox = CType(GetMember(form, "HandTotalSizeCheckFSTab"), CheckBox)
            Dim totalBox As ComboBox = CType(GetMember(form, "HandTotalComboBoxFSTab"), ComboBox)
            Dim aceBox As TextBox = CType(CType(GetMember(form, "ForcedRulesHandArray"), Array).GetValue(0), TextBox)
            ' By total is set first so that the switch to by composition is the change under test.
            byTotal.Checked = True
            byComp.Checked = True
            Assert.False(byTotal.Checked)
            Assert.False(totalBox.Enabled)
            ' Element 0 of ForcedRulesHandArray is the composition box used here. It is enabled
            ' only while the rule is described by composition.
            Assert.True(aceBox.Enabled)
            byTotal.Checked = True
            Assert.False(byComp.Checked)
            Assert.True(totalBox.Enabled)
            Assert.False(aceBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ForcedTableRowLabelSetsTheWholeRow()
        Using form As BJCAResultsForm = ComputeFromMainWindow(False)
            Dim pages As TabControl = CType(GetMember(form, "ForcedStratTabControlFSTab"), TabControl)
            ' Both tab pages are selected because a control reports Visible as True only when its
            ' parents are shown.
            CType(GetMember(form, "ResultsFormTabControl"), TabControl).SelectedTab = CType(pages.Parent, TabPage)
            pages.SelectedTab = CType(CType(GetMember(form, "HardTDGroupFSTab"), Control).Parent, TabPage)
            Dim label As Object = CType(GetMember(form, "HardTDForcedTableLabelArray"), Array).GetValue(16 - 5)
            ' Clicking the label of row 16 - 5 opens HardTDLabelComboboxFSTab, whose choice then
            ' applies to the whole row.
            Click(form, "HardTDForcedTableLabelArrayHandler_Click", label)
            ' The lists stay up while open: the row's, a cell's and the rule strategy's.
            Assert.True(CType(GetMember(form, "HardTDLabelComboboxFSTab"), ComboBox).Visible)
            CType(GetMember(form, "HardTDLabelComboboxFSTab"), ComboBox).SelectedItem = "S"
            ' A cell in row 15 is clicked, but the next assertions check only that its list
            ' appears; no value is chosen, so row 15 must stay "--".
            Click(form, "HardTDForcedTableArrayHandler_Click", Cell(form, "HardTDForcedTableArray", 15 - 5, 9))
            Assert.True(CType(GetMember(form, "ForcedTableComboboxFSTab"), ComboBox).Visible)
            pages.SelectedTab = CType(CType(GetMember(form, "ForcedRuleDetailsGroupFSTab"), Control).Parent, TabPage)
            Click(form, "ForcedRuleStratBoxFSTab_Click")
            Assert.True(CType(GetMember(form, "StrategyComboBoxFSTab"), ComboBox).Visible)
            ' The strategy list is closed without a choice so the rule editor changes nothing in
            ' the table.
            CType(GetMember(form, "StrategyComboBoxFSTab"), ComboBox).DroppedDown = False
            For col As Integer = 0 To 9
                Assert.Equal("S", Cell(form, "HardTDForcedTableArray", 16 - 5, col).Text)
                ' Every column, ace through ten, holds "S" with code 1, so one label choice set
                ' all ten cells.
                Assert.Equal(1, CInt(Cell(form, "HardTDForcedTableArray", 16 - 5, col).Index))
            Next
            Assert.Equal("--", Cell(form, "HardTDForcedTableArray", 15 - 5, 9).Text)
        End Using
    End Sub

    <Fact>
    Public Sub NCardExceptionsAddOneAndAllAsForcedRules()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim list As ListBox = CType(GetMember(form, "HandListBoxNCETab"), ListBox)
            ' CurrentNCEList maps each list position to an index in NCardExceptionsList. The test
            ' reads the exception behind a row through it.
            Dim shown As Array = CType(GetMember(form, "CurrentNCEList"), Array)
            Dim rules As BJCAForcedRulesListClass = form.FormRules.ForcedStrat.ForcedRulesList
            Assert.True(list.Items.Count > 1)
            list.SelectedIndex = 0
            Click(form, "ExForcedButtonNCETab_Click")
            Dim ex As Object = form.Results.NCardExceptionsList.L(CInt(shown.GetValue(0)))
            Assert.Equal(1, rules.NumRules)
            Assert.Equal(ex.ExceptionName, rules.L(0).Name)
            Assert.Equal(ex.Strat, rules.L(0).Strat)
            Assert.Equal(ex.Total, rules.L(0).Hand.Total)
            Assert.Equal(ex.NCards, rules.L(0).Hand.NumCards)
            ' The added rule copies the exception's name, strategy, total, card count and upcard.
            Assert.Equal(ex.Upcard, rules.L(0).Upcard)
            ' All of them: one rule per listed name, the first not repeated.
            Click(form, "ExAllForcedButtonNCETab_Click")
            Dim names As New List(Of String)
            For i As Integer = 0 To list.Items.Count - 1
                names.Add(form.Results.NCardExceptionsList.L(CInt(shown.GetValue(i))).ExceptionName)
            Next
            ' Distinct names are counted because the first exception was already added and is not
            ' added again, and duplicate names within the list count once.
            Assert.Equal(names.Distinct().Count(), rules.NumRules)
            ' The checked list on the forced tab shows one entry per stored rule.
            Assert.Equal(rules.NumRules, CType(GetMember(form, "ForcedRulesCheckListBoxFSTab"), CheckedListBox).Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExceptionsListFillsAndShowsBothPlays()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim list As ListBox = CType(GetMember(form, "HandListBoxETab"), ListBox)
            Assert.True(list.Items.Count > 0)
            ' The size box shows the count of listed exceptions as text.
            Assert.Equal(CStr(list.Items.Count), CType(GetMember(form, "ListSizeBoxETab"), TextBox).Text)
            list.SelectedIndex = 0
            Dim basePlay As String = CType(GetMember(form, "BaseStratETab"), TextBox).Text
            Dim exPlay As String = CType(GetMember(form, "ExStratETab"), TextBox).Text
            Assert.NotEqual("", basePlay)
            ' An exception is a hand whose play differs from the base strategy, so the two texts
            ' must differ.
            Assert.NotEqual(basePlay, exPlay)
            ' Added as a forced rule: that hand's exception play against that upcard.
            Click(form, "ExForcedButtonETab_Click")
            Dim ex As Object = form.Results.ExceptionsList.L(CInt(CType(GetMember(form, "CurrentEList"), Array).GetValue(0)))
            Dim rule As BJCAForcedRulesClass = form.FormRules.ForcedStrat.ForcedRulesList.L(0)
            Assert.Equal(1, CType(GetMember(form, "ForcedRulesCheckListBoxFSTab"), CheckedListBox).Items.Count)
            Assert.Equal(exPlay, form.Results.C.StratShortText(rule.Strat))
            Assert.Equal(ex.Upcard, rule.Upcard)
            ' The rule's hand must match the player hand that the exception indexes, card for
            ' card.
            Assert.True(rule.Hand.SameAs(form.Results.PlayerHands(ex.Index).Hand))
        End Using
    End Sub

    <Fact>
    Public Sub EORRemovingAFiveHelpsAndATenHurts()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ' The EORs array holds the full shoe at index 0 and the shoe with one card of each
            ' rank removed at that rank's index, such as 5 or 10.
            Click(form, "ComputeEORButtonEORTab_Click")
            Dim eors As Array = CType(GetMember(form, "EORs"), Array)
            Dim full As Double = CType(eors.GetValue(0), BJCAEORsClass).CDNetGameEV
            Assert.True(CType(eors.GetValue(5), BJCAEORsClass).CDNetGameEV > full)
            Assert.True(CType(eors.GetValue(10), BJCAEORsClass).CDNetGameEV < full)
            ' The forced strategy of the full shoe, played on each shoe with a card removed.
            full = CType(eors.GetValue(0), BJCAEORsClass).ForcedNetGameEV
            ' The forced EV at index 0 is compared exactly with the Forced result, because the
            ' full shoe is played with the same strategy.
            Assert.Equal(form.Results.Forced.GameEVs.NetGameEV, full)
            Assert.True(CType(eors.GetValue(5), BJCAEORsClass).ForcedNetGameEV > full)
            Assert.True(CType(eors.GetValue(10), BJCAEORsClass).ForcedNetGameEV < full)
            ' The summary page's change row for CD.
            Assert.False(Cell(form, "EORNetEVsArray", 0, 5).Text.StartsWith("-"))
            Assert.True(Cell(form, "EORNetEVsArray", 0, 10).Text.StartsWith("-"))
            ' The by-hand page lists hands for the removed card.
            CType(GetMember(form, "CardRemovedComboBoxEORTab"), ComboBox).SelectedIndex = 4
            Assert.True(CType(GetMember(form, "HandListBoxEORTab"), ListBox).Items.Count > 0)
            ' The by-total page: TD, a ten up, a five removed; soft totals, then hard.
            CType(GetMember(form, "ResultsFormTabControl"), TabControl).SelectedTab = CType(GetMember(form, "EORTab"), TabPage)
            CType(GetMember(form, "EORTabControlEORTab"), TabControl).SelectedTab = CType(GetMember(form, "TotalTabEORTab"), TabPage)
            CType(GetMember(form, "TDButtonEORTab"), RadioButton).Checked = True
            ' Both lists on this page use card minus one, so index 9 is a ten up and index 4 is a
            ' removed five.
            CType(GetMember(form, "UCTotalComboBoxEORTab"), ComboBox).SelectedIndex = 10 - 1
            CType(GetMember(form, "CardRemovedTotalComboBoxEORTab"), ComboBox).SelectedIndex = 5 - 1
            CType(GetMember(form, "SoftButtonEORTab"), RadioButton).Checked = True
            Dim stand16 As BJCAShared.IndexedTextBox = Cell(form, "EORHardTotalArray", 16 - 4, 4)
            ' While soft totals are shown, the hard cells stay hidden; the soft 18 cell is row 18
            ' - 12.
            Assert.False(stand16.Visible)
            Assert.True(Cell(form, "EORSoftTotalArray", 18 - 12, 4).Visible)
            CType(GetMember(form, "HardButtonEORTab"), RadioButton).Checked = True
            Assert.True(stand16.Visible)
            ' Column 4 shows the stand EV with a five removed, and column 3 shows the full-shoe TD
            ' value. Both are rounded to 3 places, which is why each is built with Math.Round and
            ' CStr.
            Assert.Equal(CStr(Math.Round(CType(eors.GetValue(5), BJCAEORsClass).TDStratTD(16, 1).StratStandEV(10), 3)), stand16.Text)
            Assert.Equal(CStr(Math.Round(form.Results.TD.StratTD(16, 1).StratStandEV(10), 3)), Cell(form, "EORHardTotalArray", 16 - 4, 3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SplitsTabShowsTheChosenStrategysSplitEVs()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            CType(GetMember(form, "CDButtonSplitTab"), RadioButton).Checked = True
            ' FindPlayerHand returns the hand's index into HandEVs, and GetStringHand builds that
            ' hand from its text.
            Dim aces As Integer = form.Results.FindPlayerHand(GetStringHand("AA"))
            ' Row 0 is A,A split once; upcard 6 is column 5.
            Assert.Equal(CStr(Math.Round(form.Results.Opt.HandEVs(aces).SPLEV(6, 1) * 100, 2)) & "%", Cell(form, "SplitsTableArray", 0, 5).Text)
            ' Splits beyond SPL are not computed.
            Assert.Equal("", Cell(form, "SplitsTableArray", 1, 5).Text)
            ' This choice switches the table to other pairs. In that layout, row 6, column 9 is
            ' 8,8 split once against a ten.
            CType(GetMember(form, "SixToTButtonSplitTab"), RadioButton).Checked = True
            Dim eights As Integer = form.Results.FindPlayerHand(GetStringHand("88"))
            Assert.Equal(CStr(Math.Round(form.Results.Opt.HandEVs(eights).SPLEV(10, 1) * 100, 2)) & "%", Cell(form, "SplitsTableArray", 6, 9).Text)
        End Using
    End Sub

End Class
