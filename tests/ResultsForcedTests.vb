' Tests of the results window's forced strategy, exceptions, EOR and splits tabs, through the window's own code.
Imports System.IO
Imports System.Reflection

Public Class ResultsForcedTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Computes a rule set as the main window's CalcNow does and opens the results window on it
    ''' (not shown).
    ''' </summary>
    Private Shared Function OpenResults(ByVal rules As BJCAFormRulesClass) As BJCAResultsForm
        Dim results As New BJCA
        results.TD.ComputeStrat = True
        results.Forced.ComputeStrat = True
        results.ForcedRulesList = CType(CloneObject(rules.ForcedStrat.ForcedRulesList), BJCAForcedRulesListClass)
        results.ForcedTableRulesList = CType(CloneObject(rules.ForcedStrat.ForcedTableRulesList), BJCAForcedRulesListClass)
        results.ForcednCD = rules.ForcedStrat.ForcednCD
        results.ForcedTablePreSplit = rules.ForcedStrat.ForcedTablePreSplit
        results.ForcedTablePostSplit = rules.ForcedStrat.ForcedTablePostSplit
        results.ColorTable = rules.ColorTable
        results.ComputeAll(rules)
        Dim form As New BJCAResultsForm
        form.Results = results
        form.FormRules = rules
        form.InitializeForm()
        form.LoadFormResults()
        Return form
    End Function

    Private Shared Function InfiniteRules() As BJCAFormRulesClass
        Dim rules As New BJCAFormRulesClass
        rules.DeckType = "Infinite"
        rules.InfiniteDeck = True
        Return rules
    End Function

    Private Shared Function GetMember(ByVal target As Object, ByVal name As String) As Object
        Dim field As FieldInfo = target.GetType().GetField(name, Flags)
        If field IsNot Nothing Then Return field.GetValue(target)
        ' WithEvents fields are properties.
        Return target.GetType().GetProperty(name, Flags).GetValue(target, Nothing)
    End Function

    Private Shared Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Private Shared Sub Click(ByVal form As Object, ByVal handler As String, Optional ByVal sender As Object = Nothing)
        Run(form, handler, sender, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Clicks the forced-table cell of hard 16 against a ten and picks a play from its list.
    ''' </summary>
    Private Shared Sub ForceHard16VsTen(ByVal form As BJCAResultsForm, ByVal play As String)
        Dim cell As Object = CType(GetMember(form, "HardTDForcedTableArray"), Array).GetValue(16 - 5, 9)
        Click(form, "HardTDForcedTableArrayHandler_Click", cell)
        CType(GetMember(form, "ForcedTableComboboxFSTab"), ComboBox).SelectedItem = play
    End Sub

    <Fact>
    Public Sub ForcedRuleRecalculatedLowersForcedEV()
        Using form As BJCAResultsForm = OpenResults(InfiniteRules())
            Dim before As Double = form.Results.Forced.GameEVs.NetGameEV
            ' The rule editor: hard 16 by total against a ten, stand.
            CType(GetMember(form, "ForcedRuleNameBoxFSTab"), TextBox).Text = "H16 v T stand"
            CType(GetMember(form, "HandTotalSizeCheckFSTab"), CheckBox).Checked = True
            CType(GetMember(form, "HandTotalComboBoxFSTab"), ComboBox).SelectedIndex = 16 - 3
            CType(GetMember(form, "UpcardComboBoxFSTab"), ComboBox).SelectedIndex = 10
            Click(form, "ForcedRuleStratBoxFSTab_Click")
            CType(GetMember(form, "StrategyComboBoxFSTab"), ComboBox).SelectedItem = "S"
            Click(form, "AddForcedRuleButtonFSTab_Click")
            Dim list As CheckedListBox = CType(GetMember(form, "ForcedRulesCheckListBoxFSTab"), CheckedListBox)
            Assert.Equal(1, list.Items.Count)
            list.SetItemChecked(0, True)

            Click(form, "RecalcForcedStratButtonFSTab_Click")

            Assert.True(form.Results.Forced.GameEVs.NetGameEV < before)
            Assert.Equal("H16 v T stand", CType(GetMember(form, "ForcedRulesBoxRTab"), ListBox).Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub TablesFileSavedHereLoadsInMainWindow()
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ResultsForcedTests.bjt")
        Using form As BJCAResultsForm = OpenResults(InfiniteRules())
            ForceHard16VsTen(form, "S")
            ' What SaveForcedTablesFile writes once its dialog is answered.
            Run(form, "GetFormForcedTables")
            Dim table As New BJCAForcedRulesTableClass
            table.ForcedTableRulesList = form.FormRules.ForcedStrat.ForcedTableRulesList
            table.ForcednCD = 0
            table.ForcedTablePreSplit = True
            table.ForcedTablePostSplit = True
            SaveObjectFile(path, table)

            ' Read back here without a dialog, after clearing the tables.
            Run(form, "ClearForcedTables")
            form.FormRules.FileNames.ForcedTablesFileName = path
            Run(form, "LoadForcedTablesFile", False)
            Dim cell As BJCAShared.IndexedTextBox = CType(CType(GetMember(form, "HardTDForcedTableArray"), Array).GetValue(16 - 5, 9), BJCAShared.IndexedTextBox)
            Assert.Equal("S", cell.Text)
        End Using

        Using main As New BJCAMainForm
            Dim mainRules As BJCAFormRulesClass = CType(GetMember(main, "FormRules"), BJCAFormRulesClass)
            mainRules.FileNames.ForcedTablesFileName = path
            Run(main, "LoadForcedTablesFile", False)
            Assert.Equal(1, mainRules.ForcedStrat.ForcedTableRulesList.NumRules)
            Assert.Equal(16, mainRules.ForcedStrat.ForcedTableRulesList.L(0).Hand.Total)
        End Using
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub CopyTDFillsForcedTableWithTDPlays()
        Using form As BJCAResultsForm = OpenResults(InfiniteRules())
            Click(form, "CopyTDButtonFSTab_Click")
            Dim cell As BJCAShared.IndexedTextBox = CType(CType(GetMember(form, "HardTDForcedTableArray"), Array).GetValue(16 - 5, 9), BJCAShared.IndexedTextBox)
            Assert.Equal(form.Results.TD.StratTD(16, 1).Strat(10), CInt(cell.Index))
        End Using
    End Sub

End Class
