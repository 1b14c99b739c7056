' Tests of the results window's summary, rules, strategy, suited, hand analyzer, hand-size and double analysis tabs and the colour table, opened by the main window's Calculate Now.
Imports System.ComponentModel
Imports System.Linq

Public Class ResultsWindowTests

    ' Infinite deck, S17, DAS, one split: the engine issue's reference game EV, in percent.
    Private Const ReferenceEVPercent As Double = -0.5704

    Private Shared Function Box(ByVal form As Object, ByVal name As String) As TextBox
        Return CType(GetMember(form, name), TextBox)
    End Function

    ''' <summary>
    ''' Sets the main window to an infinite deck, computes TD besides CD, and clicks Calculate Now.
    ''' Returns the results window it opened. disallowedUpcard, when given, is unchecked first, and
    ''' bonusRules loaded.
    ''' </summary>
    Private Shared Function ComputeFromMainWindow(Optional ByVal disallowedUpcard As Integer = 0, Optional ByVal bonusRules As BJCABonusRulesListClass = Nothing) As BJCAResultsForm
        Dim main As New BJCAMainForm
        ' As a loaded bonus rules file gives them.
        If bonusRules IsNot Nothing Then Run(main, "LoadFormBonusRulesList", bonusRules, False)
        CType(GetMember(main, "InfiniteDecksButtonMTab"), RadioButton).Checked = True
        CType(GetMember(main, "ComputeTDMenuItem"), MenuItem).Checked = True
        CType(GetMember(main, "ComputeTCMenuItem"), MenuItem).Checked = False
        CType(GetMember(main, "ComputeForcedMenuItem"), MenuItem).Checked = False
        If disallowedUpcard > 0 Then
            CType(GetMember(main, "UpcardsCheckListBoxMTab"), CheckedListBox).SetItemChecked(disallowedUpcard - 1, False)
        End If
        Return CalculateNow(main)
    End Function

    ''' <summary>
    ''' Brings a page of the results window to the front, as a click on its tab does.
    ''' </summary>
    Private Shared Sub ShowPage(ByVal form As Object, ByVal page As String, Optional ByVal strategyPage As String = Nothing)
        form.Show()
        CType(GetMember(form, "ResultsFormTabControl"), TabControl).SelectedTab = CType(GetMember(form, page), TabPage)
        If strategyPage IsNot Nothing Then
            CType(GetMember(form, "StratTabControlSTab"), TabControl).SelectedTab = CType(GetMember(form, strategyPage), TabPage)
        End If
    End Sub

    ''' <summary>
    ''' Clicks a button and returns the text window it opened.
    ''' </summary>
    Private Shared Function TextOfButton(ByVal form As Object, ByVal button As String) As String
        Dim before As Integer = Application.OpenForms.Count
        CType(GetMember(form, button), Button).PerformClick()
        Assert.Equal(before + 1, Application.OpenForms.Count)
        Using text As BJCATextForm = CType(Application.OpenForms(Application.OpenForms.Count - 1), BJCATextForm)
            Return CType(GetMember(text, "RichTextBoxTextForm"), RichTextBox).Text
        End Using
    End Function

    Private Shared Function PlayerHand(ByVal results As BJCA, ByVal cards As String) As Integer
        Return results.FindPlayerHand(GetStringHand(cards))
    End Function

    <Fact>
    Public Sub CalculateNowShowsEngineGameEVsOnSummary()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim ev As Double = form.Results.Opt.GameEVs.NetGameEV
            Assert.InRange(ev * 100, ReferenceEVPercent - 0.0005, ReferenceEVPercent + 0.0005)
            Assert.Equal(CStr(Math.Round(ev * 100, 15)) & "%", Box(form, "CDEVBoxSummTab").Text)
            Assert.Equal(CStr(Math.Round(form.Results.TD.GameEVs.NetGameEV * 100, 15)) & "%", Box(form, "TDEVBoxSummTab").Text)
            ' Not computed: blank.
            Assert.Equal("", Box(form, "TCEVBoxSummTab").Text)
            ' Upcard 6 is grid column 5, the first card 10 column 9; row 3 is CD.
            Assert.Equal(CStr(Math.Round(form.Results.Opt.GameEVs.UpcardEVs(6) * 100, 2)) & "%", Cell(form, "UCEVsArray", 3, 5).Text)
            Assert.Equal(CStr(Math.Round(form.Results.Opt.GameEVs.FirstCardEVs(10) * 100, 2)) & "%", Cell(form, "PCardEVsArray", 3, 9).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SummaryTextButtonShowsSummaryAsText()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim text As String = TextOfButton(form, "TextButtonSummTab")
            Assert.Contains("CD EV:", text)
            Assert.Contains(CStr(Math.Round(form.Results.Opt.GameEVs.NetGameEV * 100, 15)) & "%", text)
            ' Heading cells are 9 wide, ace last.
            Assert.Contains("    2    ", text)
            Assert.Contains("    T        A    ", text)
        End Using
    End Sub

    <Fact>
    Public Sub RulesTabShowsTheComputedRules()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Assert.Equal("Infinite", Box(form, "NDecksBoxRTab").Text)
            Assert.Equal("S17", Box(form, "StandsOnSoftBoxRTab").Text)
            Assert.Equal("True", Box(form, "DASBoxRTab").Text)
            Assert.Equal("SPL1", Box(form, "SPLBoxRTab").Text)
            ' The shoe grid: tens (column 9) and the total (column 10) of one deck's proportions.
            Assert.Equal(CStr(form.Results.OriginalShoe.Cards(10)), CType(GetMember(form, "ShoeArray"), Array).GetValue(0, 9).Text)
            Assert.Equal("True", CType(GetMember(form, "SplitsAllowedArray"), Array).GetValue(0).Text)
            Assert.Equal("None", CType(GetMember(form, "ForcedRulesBoxRTab"), ListBox).Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub StrategyTablesShowEachStrategysPlays()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ' TD is the starting choice: hard 16 against a ten (column 9) hits, hard 11 against a 6
            ' doubles, soft 18 against a 3 doubles else stands.
            Assert.Equal("H", Cell(form, "HardTDStratTableArray", 16 - 4, 9).Text)
            Assert.Equal("D", Cell(form, "HardTDStratTableArray", 11 - 4, 5).Text)
            Assert.Equal("DS", Cell(form, "SoftTDStratTableArray", 18 - 12, 2).Text)
            ' Every reachable cell has a play.
            For row As Integer = 0 To 35
                For col As Integer = 0 To 9
                    Assert.NotEqual("--", Cell(form, "HardCDStratTableArray", row, col).Text)
                Next
            Next
            ' CD on another sub-tab moves all three: 8,8 against a 6 splits.
            CType(GetMember(form, "CDButtonCDSoftPairsTab"), RadioButton).Checked = True
            Assert.True(CType(GetMember(form, "CDButtonTDHardSoftTab"), RadioButton).Checked)
            Assert.StartsWith("P", Cell(form, "PairCDStratTableArray", 8 - 1, 5).Text)
        End Using
    End Sub

    <Fact>
    Public Sub TwoCardChoiceWithoutTwoCardStrategyClearsTables()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            CType(GetMember(form, "TCButtonTDHardSoftTab"), RadioButton).Checked = True
            ' 2C was not computed: the tables are cleared and 2C stays chosen on all three sub-tabs.
            Assert.True(CType(GetMember(form, "TCButtonCDHardTab"), RadioButton).Checked)
            Assert.Equal("--", Cell(form, "HardTDStratTableArray", 16 - 4, 9).Text)
            Assert.Equal("--", Cell(form, "PairCDStratTableArray", 8 - 1, 5).Text)
        End Using
    End Sub

    <Fact>
    Public Sub StrategyCellClickShowsItsEVs()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim evs As GroupBox = CType(GetMember(form, "EVsBoxSTab"), GroupBox)
            ShowPage(form, "StrategyTab", "SoftPairsCDTabSTab")
            ' 8,8 against a 6 under TD.
            Run(form, "PairCDStratTableArrayHandler_Click", Cell(form, "PairCDStratTableArray", 8 - 1, 5), EventArgs.Empty)
            Dim hand As Integer = PlayerHand(form.Results, "88")
            Assert.True(evs.Visible)
            Assert.Equal(CStr(Math.Round(form.Results.PlayerHands(hand).HandEVs.StandEV(6), 15)), Box(form, "StandEVBoxSTab").Text)
            Assert.Equal(CStr(Math.Round(form.Results.TD.HandEVs(hand).SplitEV(6), 15)), Box(form, "SplitEVBoxSTab").Text)
            Assert.True(Box(form, "SplitEVBoxSTab").Visible)
            ' Then hard 16 by total against a ten: its figures by total, and no split row left over.
            ShowPage(form, "StrategyTab", "HardSoftTDTabSTab")
            Run(form, "HardTDStratTableArrayHandler_Click", Cell(form, "HardTDStratTableArray", 16 - 4, 9), EventArgs.Empty)
            Assert.True(evs.Visible)
            Assert.Equal(CStr(Math.Round(form.Results.TD.StratTD(16, 1).StratStandEV(10), 15)), Box(form, "StandEVBoxSTab").Text)
            Assert.False(Box(form, "SplitEVBoxSTab").Visible)
            Assert.False(Box(form, "BJStandEVBoxSTab").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub StrategyTextButtonShowsTablesAsText()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ShowPage(form, "StrategyTab", "HardCDTabSTab")
            Dim text As String = TextOfButton(form, "TextButton2SummTab")
            Assert.Contains("Total Dependent Strategy", text)
            Assert.Contains("Total Dependent Hard Hands", text)
            ' The hard 16 row of TD: stand against 2 to 6, hit from 7 on.
            Assert.Contains(("16").PadRight(9) & "    S        S        S        S        S        H", text)
        End Using
    End Sub

    <Fact>
    Public Sub SuitedTabShowsSuitedEVsAndClearsForAnUpcardNotAnalysed()
        ' A suited 6-7-8 bonus rule makes 6-7-8 and the hands drawing to it suited hands.
        Dim rule As New BJCABonusRulesClass
        rule.Name = "Suited 678"
        rule.RuleOn = True
        rule.PreSplit = True
        rule.UseSpecificHand = True
        rule.ExactMatch = True
        rule.Hand = GetStringHand("678")
        rule.Suited = True
        rule.PayoffSuited = 2
        Dim rules As New BJCABonusRulesListClass
        rules.L = New BJCABonusRulesClass() {rule}
        rules.NumRules = 1
        Using form As BJCAResultsForm = ComputeFromMainWindow(disallowedUpcard:=9, bonusRules:=rules)
            Dim list As ListBox = CType(GetMember(form, "HandListBoxSTab"), ListBox)
            Assert.Equal(form.Results.NSuitedHands, list.Items.Count)
            Dim hand As Integer = form.Results.SuitedHandsList(1)
            CType(GetMember(form, "UCComboBoxSTab"), ComboBox).SelectedIndex = 10 - 1
            list.SelectedIndex = 0
            Assert.Equal(GetHandString(form.Results.PlayerHands(hand).Hand), Box(form, "HandNameBoxSTab").Text)
            Assert.Equal(CStr(Math.Round(form.Results.PlayerHands(hand).SuitedBonusEVs.SuitedNetEV(10), 13)), Box(form, "NetEVBoxSTab").Text)
            Assert.Equal(CStr(Math.Round(form.Results.PlayerHands(hand).HandEVs.StandEV(10), 13)), Box(form, "StandBoxSTab").Text)
            ' Upcard 9 was not analysed: N/A, and the previous figures are gone.
            CType(GetMember(form, "UCComboBoxSTab"), ComboBox).SelectedIndex = 9 - 1
            Assert.Equal("N/A", Box(form, "NetEVBoxSTab").Text)
            Assert.Equal("0", Box(form, "StandBoxSTab").Text)
            Assert.Equal("0", Cell(form, "SuitedHandEVsArray", 2, 0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub HandAnalyzerFiltersHandsAndShowsEachStrategysPlay()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim list As ListBox = CType(GetMember(form, "HandListBoxHATab"), ListBox)
            CType(GetMember(form, "UCComboBoxHATab"), ComboBox).SelectedIndex = 10 - 1
            CType(GetMember(form, "TotalComboBoxHATab"), ComboBox).SelectedIndex = 16 - 3
            CType(GetMember(form, "EitherCheckHATab"), CheckBox).Checked = False
            CType(GetMember(form, "NCardsComboBoxHATab"), ComboBox).SelectedIndex = 2 - 1
            ' Hard two-card 16s: 6T, 79 and the pair 88.
            Assert.Equal(New String() {"6T", "79", "88"}, list.Items.Cast(Of String)().OrderBy(Function(h) h).ToArray())
            list.SelectedItem = "6T"
            ' The CD play is the CD table's play for 6,T against a ten.
            Dim tableCell As String = ""
            For row As Integer = 0 To 35
                If Cell(form, "HardCDStratTableArray", row, 9).Hand.SameAs(GetStringHand("6T")) Then
                    CType(GetMember(form, "CDButtonCDHardTab"), RadioButton).Checked = True
                    tableCell = Cell(form, "HardCDStratTableArray", row, 9).Text
                End If
            Next
            Assert.Equal(tableCell, Box(form, "CDStratBoxHATab").Text)
            Assert.Equal("H", Box(form, "TDStratBoxHATab").Text)
            ' A typed hand with exact match lists that hand alone.
            Box(form, "HandBoxHATab").Text = "97"
            Run(form, "HandBoxHATab_Validating", Nothing, New CancelEventArgs())
            CType(GetMember(form, "ExactMatchCheckHATab"), CheckBox).Checked = True
            Assert.Equal(New String() {"79"}, list.Items.Cast(Of String)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub HandSizeAnalysisFillsGridByNumberOfCards()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            CType(GetMember(form, "UCComboBoxHSATab"), ComboBox).SelectedIndex = 10 - 1
            CType(GetMember(form, "HandUsedCheckHSATab"), CheckBox).Checked = False
            CType(GetMember(form, "CDButtonHSATab"), RadioButton).Checked = True
            CType(GetMember(form, "TotalComboBoxHSATab"), ComboBox).SelectedIndex = 16 - 4
            ' Infinite deck: every hard 16 stands for the same EV, so each filled row (2+ cards,
            ' exactly 2, 3 ... cards) shows the two-card 16's stand EV, and hits against a ten.
            Dim standEV As String = CStr(Math.Round(form.Results.PlayerHands(PlayerHand(form.Results, "6T")).HandEVs.StandEV(10), 6))
            For row As Integer = 0 To 4
                Assert.Equal(standEV, Cell(form, "HandSizeAnalysisArray", row, 1).Text)
                Assert.Equal("H", Cell(form, "HandSizeAnalysisArray", row, 0).Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DoubleAnalysisShowsHandAndPutsTheShoeBack()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim list As ListBox = CType(GetMember(form, "HandListBoxDATab"), ListBox)
            CType(GetMember(form, "UCComboBoxDATab"), ComboBox).SelectedIndex = 6 - 1
            CType(GetMember(form, "TotalComboBoxDATab"), ComboBox).SelectedIndex = 11 - 3
            Assert.Contains("29", list.Items.Cast(Of String)())
            Dim full() As Integer = CType(form.Results.CurrentShoe.Cards.Clone(), Integer())
            list.SelectedItem = "29"
            Dim hand As Integer = PlayerHand(form.Results, "29")
            Assert.Equal("29", Box(form, "HandNameBoxDATab").Text)
            Assert.Equal(CStr(Math.Round(form.Results.PlayerHands(hand).HandEVs.DEV(6), 13)), Box(form, "DoubleBox2DATab").Text)
            ' Drawing a ten to 2,9 against a 6.
            Assert.Equal(CStr(Math.Round(form.Results.CardProb(10, 6), 13)), Cell(form, "DoubleAnalysisArray", 1, 9).Text)
            Assert.Equal(full, form.Results.CurrentShoe.Cards)
        End Using
    End Sub

    <Fact>
    Public Sub HandAnalyzerRefusesAnInvalidTypedHand()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim list As ListBox = CType(GetMember(form, "HandListBoxHATab"), ListBox)
            Dim all As Integer = list.Items.Count
            Box(form, "HandBoxHATab").Text = "97"
            Run(form, "HandBoxHATab_Validating", Nothing, New CancelEventArgs())
            Assert.True(list.Items.Count < all)
            ' Not a card, then a busted hand: each is refused, emptied, and the list is whole again.
            For Each typed As String In New String() {"9X", "T95"}
                Box(form, "HandBoxHATab").Text = typed
                Dim e As New CancelEventArgs()
                Answering(DialogResult.OK, Sub() Run(form, "HandBoxHATab_Validating", Nothing, e))
                Assert.True(e.Cancel)
                Assert.Equal("", Box(form, "HandBoxHATab").Text)
                Assert.Equal(all, list.Items.Count)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StrategyCellsTakeTheirColoursFromTheColourTable()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ' 2,3 against a ten hits.
            Dim hit As Integer = CInt(Cell(form, "HardCDStratTableArray", 0, 9).Index)
            Dim colours As Array = CType(GetMember(form, "StratColorBoxArray"), Array)
            Assert.Equal(form.FormRules.ColorTable.C(hit), CType(colours.GetValue(hit), TextBox).BackColor)
            Assert.Equal(form.FormRules.ColorTable.C(hit), Cell(form, "HardCDStratTableArray", 0, 9).BackColor)
            ' A new colour for the play, then the tables redrawn by choosing CD.
            form.FormRules.ColorTable.C(hit) = Color.Purple
            CType(GetMember(form, "CDButtonCDHardTab"), RadioButton).Checked = True
            Assert.Equal(Color.Purple, Cell(form, "HardCDStratTableArray", 0, 9).BackColor)
        End Using
    End Sub

End Class
