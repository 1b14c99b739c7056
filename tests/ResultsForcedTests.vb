' Tests of the results window's forced strategy, exceptions, EOR and splits tabs, opened by the main window's Calculate Now on one deck.
Imports System.IO
Imports System.Reflection

Public Class ResultsForcedTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function GetMember(ByVal target As Object, ByVal name As String) As Object
        Dim field As FieldInfo = target.GetType().GetField(name, Flags)
        If field IsNot Nothing Then Return field.GetValue(target)
        ' WithEvents fields are properties.
        Return target.GetType().GetProperty(name, Flags).GetValue(target, Nothing)
    End Function

    Private Shared Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Calls a Click or CheckedChanged handler as the control would.
    ''' </summary>
    Private Shared Sub Click(ByVal form As Object, ByVal handler As String, Optional ByVal sender As Object = Nothing)
        Run(form, handler, sender, EventArgs.Empty)
    End Sub

    Private Shared Function Cell(ByVal form As Object, ByVal array As String, ByVal row As Integer, ByVal col As Integer) As BJCAShared.IndexedTextBox
        Return CType(CType(GetMember(form, array), Array).GetValue(row, col), BJCAShared.IndexedTextBox)
    End Function

    ''' <summary>
    ''' The main window's default rules (one deck), with the chosen strategies computed besides CD,
    ''' and Calculate Now clicked. Returns the results window it opened.
    ''' </summary>
    Private Shared Function ComputeFromMainWindow(Optional ByVal allStrategies As Boolean = True) As BJCAResultsForm
        Using main As New BJCAMainForm
            CType(GetMember(main, "FiniteDecksButtonMTab"), RadioButton).Checked = True
            CType(GetMember(main, "ComputeTDMenuItem"), MenuItem).Checked = allStrategies
            CType(GetMember(main, "ComputeTCMenuItem"), MenuItem).Checked = False
            CType(GetMember(main, "ComputeForcedMenuItem"), MenuItem).Checked = allStrategies
            Dim before As Integer = Application.OpenForms.Count
            CType(GetMember(main, "CalcNowMenuItem"), MenuItem).PerformClick()
            Return CType(Application.OpenForms(Application.OpenForms.Count - 1), BJCAResultsForm)
        End Using
    End Function

    <Fact>
    Public Sub ForcedRuleAddedAndRecalculatedLowersForcedEV()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim before As Double = form.Results.Forced.GameEVs.NetGameEV
            ' The rule editor: hard 16 against a ten by total, stand.
            CType(GetMember(form, "ForcedRuleNameBoxFSTab"), TextBox).Text = "H16 v T stand"
            CType(GetMember(form, "HandTotalSizeCheckFSTab"), CheckBox).Checked = True
            CType(GetMember(form, "HandTotalComboBoxFSTab"), ComboBox).SelectedIndex = 16 - 3
            CType(GetMember(form, "UpcardComboBoxFSTab"), ComboBox).SelectedIndex = 10
            CType(GetMember(form, "PreSplitCheckFSTab"), CheckBox).Checked = True
            Click(form, "ForcedRuleStratBoxFSTab_Click")
            CType(GetMember(form, "StrategyComboBoxFSTab"), ComboBox).SelectedItem = "S"
            Click(form, "AddForcedRuleButtonFSTab_Click")
            Dim list As CheckedListBox = CType(GetMember(form, "ForcedRulesCheckListBoxFSTab"), CheckedListBox)
            Assert.Equal(1, list.Items.Count)
            list.SetItemChecked(0, True)

            Click(form, "RecalcForcedStratButtonFSTab_Click")

            Assert.True(form.Results.Forced.GameEVs.NetGameEV < before)
            Assert.Equal(1, form.Results.Forced.StratTD(16, 1).Strat(10))
            Assert.Equal("H16 v T stand", CType(GetMember(form, "ForcedRulesBoxRTab"), ListBox).Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub TablesFileSavedHereLoadsHereAndInMainWindow()
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ResultsForcedTests.bjt")
        Using form As BJCAResultsForm = ComputeFromMainWindow(False)
            ' Hard 16 against a ten set to stand through the cell and its list.
            Click(form, "HardTDForcedTableArrayHandler_Click", Cell(form, "HardTDForcedTableArray", 16 - 5, 9))
            CType(GetMember(form, "ForcedTableComboboxFSTab"), ComboBox).SelectedItem = "S"
            ' What SaveForcedTablesFile writes once its dialog is answered.
            Run(form, "GetFormForcedTables")
            Dim table As New BJCAForcedRulesTableClass
            table.ForcedTableRulesList = form.FormRules.ForcedStrat.ForcedTableRulesList
            table.ForcedTablePreSplit = True
            table.ForcedTablePostSplit = True
            SaveObjectFile(path, table)

            Run(form, "ClearForcedTables")
            Assert.Equal("--", Cell(form, "HardTDForcedTableArray", 16 - 5, 9).Text)
            form.FormRules.FileNames.ForcedTablesFileName = path
            Run(form, "LoadForcedTablesFile", False)
            Assert.Equal("S", Cell(form, "HardTDForcedTableArray", 16 - 5, 9).Text)
        End Using

        Using main As New BJCAMainForm
            Dim mainRules As BJCAFormRulesClass = CType(GetMember(main, "FormRules"), BJCAFormRulesClass)
            mainRules.FileNames.ForcedTablesFileName = path
            Run(main, "LoadForcedTablesFile", False)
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
            Assert.Equal(form.Results.TD.StratTD(16, 1).Strat(10), CInt(Cell(form, "HardTDForcedTableArray", 16 - 5, 9).Index))
            Assert.Equal(form.Results.TD.StratTD(18, 0).Strat(9), CInt(Cell(form, "SoftTDForcedTableArray", 18 - 13, 8).Index))
        End Using
    End Sub

    <Fact>
    Public Sub NCardStrategyComputesIntoTheForcedTables()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            CType(GetMember(form, "ForcednCDBoxFSTab"), TextBox).Text = "2"
            Click(form, "CalcNCardStratButtonFSTab_Click")
            Assert.Equal(2, form.Results.Forced.NCardsCD)
            Assert.True(form.FormRules.ForcedStrat.ForcedTableRulesList.NumRules > 0)
            Assert.Equal(2, form.FormRules.ForcedStrat.ForcednCD)
            Assert.True(form.Results.Forced.ComputeStrat)
        End Using
    End Sub

    <Fact>
    Public Sub ExceptionsListFillsAndShowsBothPlays()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim list As ListBox = CType(GetMember(form, "HandListBoxETab"), ListBox)
            Assert.True(list.Items.Count > 0)
            Assert.Equal(CStr(list.Items.Count), CType(GetMember(form, "ListSizeBoxETab"), TextBox).Text)
            list.SelectedIndex = 0
            Dim basePlay As String = CType(GetMember(form, "BaseStratETab"), TextBox).Text
            Dim exPlay As String = CType(GetMember(form, "ExStratETab"), TextBox).Text
            Assert.NotEqual("", basePlay)
            Assert.NotEqual(basePlay, exPlay)
        End Using
    End Sub

    <Fact>
    Public Sub EORRemovingAFiveHelpsAndATenHurts()
        Using form As BJCAResultsForm = ComputeFromMainWindow(False)
            Click(form, "ComputeEORButtonEORTab_Click")
            Dim eors As Array = CType(GetMember(form, "EORs"), Array)
            Dim full As Double = CType(eors.GetValue(0), BJCAEORsClass).CDNetGameEV
            Assert.True(CType(eors.GetValue(5), BJCAEORsClass).CDNetGameEV > full)
            Assert.True(CType(eors.GetValue(10), BJCAEORsClass).CDNetGameEV < full)
            ' The summary page's change row for CD.
            Assert.False(Cell(form, "EORNetEVsArray", 0, 5).Text.StartsWith("-"))
            Assert.True(Cell(form, "EORNetEVsArray", 0, 10).Text.StartsWith("-"))
            ' The by-hand page lists hands for the removed card.
            CType(GetMember(form, "CardRemovedComboBoxEORTab"), ComboBox).SelectedIndex = 4
            Assert.True(CType(GetMember(form, "HandListBoxEORTab"), ListBox).Items.Count > 0)
        End Using
    End Sub

    <Fact>
    Public Sub SplitsTabShowsTheChosenStrategysSplitEVs()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            CType(GetMember(form, "CDButtonSplitTab"), RadioButton).Checked = True
            Dim aces As Integer = form.Results.FindPlayerHand(GetStringHand("AA"))
            ' Row 0 is A,A split once; upcard 6 is column 5.
            Assert.Equal(CStr(Math.Round(form.Results.Opt.HandEVs(aces).SPLEV(6, 1) * 100, 2)) & "%", Cell(form, "SplitsTableArray", 0, 5).Text)
            ' Splits beyond SPL are not computed.
            Assert.Equal("", Cell(form, "SplitsTableArray", 1, 5).Text)
            CType(GetMember(form, "SixToTButtonSplitTab"), RadioButton).Checked = True
            Dim eights As Integer = form.Results.FindPlayerHand(GetStringHand("88"))
            Assert.Equal(CStr(Math.Round(form.Results.Opt.HandEVs(eights).SPLEV(10, 1) * 100, 2)) & "%", Cell(form, "SplitsTableArray", 6, 9).Text)
        End Using
    End Sub

End Class
