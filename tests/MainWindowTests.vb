' Tests of the main window: its start, rule entry and files, the forced-strategy tab, the menus and real-time analysis.
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Drives the main window by reflection, mostly without showing it: tests set its controls directly
''' and call its private handlers and methods by name through the FormTestHelpers module. A common
''' sequence is to change controls, call GetFormRules to copy the window into FormRules, then
''' inspect that object or write it with SaveObjectFile and read it back through one of the window's
''' Load methods. Temporary files are deleted at the end of each test that makes one. Message boxes
''' are closed by Answering, whose result shows whether one appeared. The realtime test checks
''' ComputeRT's text against a separate ComputeAll on the same rules.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Casts whatever GetMember finds (a field, or the property a WithEvents field becomes) to T. A
    ''' misspelt name throws inside GetMember, and a member of another type makes CType throw, so a
    ''' wrong name fails the test instead of yielding Nothing.
    ''' </summary>
    Private Shared Function Ctl(Of T)(ByVal form As Object, ByVal name As String) As T
        Return CType(GetMember(form, name), T)
    End Function

    ''' <summary>
    ''' Reads FormRules afresh on each call, so a test sees whichever object the window holds at
    ''' that moment; the Assert.Same in OpenRefusesAFileThatIsNoRuleSet relies on this.
    ''' </summary>
    Private Shared Function Rules(ByVal form As Object) As BJCAFormRulesClass
        Return Ctl(Of BJCAFormRulesClass)(form, "FormRules")
    End Function

    <Fact>
    Public Sub StartObjectOpensWindowWithMenusAndTabs()
        ' The program's start object is the class whose Main the executable runs.
        Dim start As Type = GetType(BJCAMainForm).Assembly.EntryPoint.DeclaringType
        ' CreateInstance needs a parameterless constructor, and the cast throws unless the entry
        ' point's class is a Form.
        Using form As Form = CType(Activator.CreateInstance(start), Form)
            Dim menu As MainMenu = form.Menu
            Dim titles As New List(Of String)
            For Each item As MenuItem In menu.MenuItems
                ' Removing "&" drops the mnemonic markers, so a title such as "&File" compares as
                ' "File".
                titles.Add(item.Text.Replace("&", ""))
            Next
            Assert.Equal(New String() {"File", "Options", "Strategies", "Realtime", "Help"}, titles.ToArray())
            For Each name As String In New String() {"NewMenuItem", "OpenRuleSetMenuItem", "SaveRuleSetMenuItem", "SetDefaultsMenuItem", "RestoreDefaultsMenuItem", "PSExceptionsMenuItem", "UseDPDictionaryMenuItem", "SaveDPDictionaryMenuItem", "ComputeTDMenuItem", "ComputeTCMenuItem", "ComputeForcedMenuItem", "CalcNowMenuItem", "StartRTMenuItem", "RTSPL1EstMenuItem", "RTSmallMenuItem", "HelpFileMenuItem", "AboutMenuItem"}
                ' A non-null Parent shows that each item is attached to a menu, not merely
                ' declared as a field.
                Assert.NotNull(Ctl(Of MenuItem)(form, name).Parent)
            Next
            Assert.Equal(7, Ctl(Of TabControl)(form, "MainTabControl").TabCount)
            ' The forced rules are page 4, where the table buttons hide.
            Dim inner As TabControl = Ctl(Of TabControl)(form, "ForcedStratTabControlFSTab")
            inner.SelectedIndex = 4
            Assert.False(Ctl(Of Button)(form, "SaveForcedTablesButtonFSTab").Visible)
            Assert.Same(GetMember(form, "HardCDTabFSTab"), Cell(form, "HardCDForcedTableArray", 35, 0).Parent)
            ' GetValue returns Object, so .Text is late-bound here. The same entry reads "24" in
            ' ForcedShoeFromReferenceShoeIsTheShoeAnalysed after the reference decks change.
            Assert.Equal("96", Ctl(Of Array)(form, "ReferenceShoeArray").GetValue(9).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveNewOpenRestoresTheRuleSet()
        Dim file As String = Path.GetTempFileName()
        Using form As New BJCAMainForm
            Ctl(Of TextBox)(form, "NDecksBoxShTab").Text = "6"
            Ctl(Of RadioButton)(form, "H17ButtonMTab").Checked = True
            Ctl(Of RadioButton)(form, "BBOButtonMTab").Checked = True
            Ctl(Of ComboBox)(form, "SPLComboBoxSTab").SelectedIndex = 3
            Ctl(Of ComboBox)(form, "SurrTypeComboBoxSRTab").SelectedIndex = 1
            Ctl(Of TextBox)(form, "PDTies21BoxSRTab").Text = "1"
            Ctl(Of RadioButton)(form, "DDRLateButtonSTab").Checked = True
            Ctl(Of CheckedListBox)(form, "UpcardsCheckListBoxMTab").SetItemChecked(0, False)
            Ctl(Of TextBox)(form, "Spec10BoxBJTab").Text = "2"
            Cell(form, "HardTDForcedTableArray", 11, 9).Index = 4
            ' What Save Rule Set does once its dialog has a name.
            Run(form, "GetFormRules")
            ' GetFormRules comes first so that the saved FormRules holds the edits above, not the
            ' values the window started with.
            SaveObjectFile(file, Rules(form))

            ' New must bring back the starting values: one deck, S17 and an empty forced cell
            ' (index 0).
            Ctl(Of MenuItem)(form, "NewMenuItem").PerformClick()
            Assert.Equal("1", Ctl(Of TextBox)(form, "NDecksBoxShTab").Text)
            Assert.True(Ctl(Of RadioButton)(form, "S17ButtonMTab").Checked)
            Assert.Equal(0, Cell(form, "HardTDForcedTableArray", 11, 9).Index)

            Assert.True(CBool(Run(form, "LoadRuleSet", file)))
            Assert.Equal("6", Ctl(Of TextBox)(form, "NDecksBoxMTab").Text)
            Assert.True(Ctl(Of RadioButton)(form, "H17ButtonMTab").Checked)
            Assert.True(Ctl(Of RadioButton)(form, "BBOButtonMTab").Checked)
            Assert.Equal(3, Ctl(Of ComboBox)(form, "SPLComboBoxSTab").SelectedIndex)
            ' Index 1 of the surrender combo is the "Late" entry, so the text is compared after
            ' the load.
            Assert.Equal("Late", Ctl(Of ComboBox)(form, "SurrTypeComboBoxSRTab").Text)
            Assert.Equal("1", Ctl(Of TextBox)(form, "PDTies21BoxSRTab").Text)
            Assert.True(Ctl(Of RadioButton)(form, "DDRLateButtonDTab").Checked)
            Assert.False(Ctl(Of CheckedListBox)(form, "UpcardsCheckListBoxMTab").GetItemChecked(0))
            Assert.Equal("2", Ctl(Of TextBox)(form, "Spec10BoxBJTab").Text)
            Assert.Equal("H", Cell(form, "HardTDForcedTableArray", 11, 9).Text)
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub OpenRefusesAFileThatIsNoRuleSet()
        Dim file As String = Path.GetTempFileName()
        ' The file holds a forced-rules list, a valid saved object but not a rule set, so
        ' LoadRuleSet must reject it.
        SaveObjectFile(file, New BJCAForcedRulesListClass)
        Using form As New BJCAMainForm
            Ctl(Of RadioButton)(form, "InfiniteDecksButtonMTab").Checked = True
            Dim before As BJCAFormRulesClass = Rules(form)
            Assert.False(CBool(Run(form, "LoadRuleSet", file)))
            ' On refusal the window keeps its FormRules object and its infinite-deck choice on
            ' both tabs.
            Assert.Same(before, Rules(form))
            Assert.True(Ctl(Of RadioButton)(form, "InfiniteDecksButtonShTab").Checked)
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub SetDefaultsIsWhatNewStartsWithUntilRestored()
        Using form As New BJCAMainForm
            ' DefaultsFileName is where Set Defaults writes. The Finally deletes it, so saved
            ' defaults don't carry over into other tests.
            Dim file As String = CStr(Run(form, "DefaultsFileName"))
            Try
                Ctl(Of CheckBox)(form, "DASCheckDTab").Checked = False
                Ctl(Of MenuItem)(form, "SetDefaultsMenuItem").PerformClick()
                ' Changed after Set Defaults, so the New below must undo it: New starts from the
                ' saved defaults, with DAS and DAN both off.
                Ctl(Of CheckBox)(form, "DANCheckDTab").Checked = True
                Ctl(Of MenuItem)(form, "NewMenuItem").PerformClick()
                Assert.False(Ctl(Of CheckBox)(form, "DASCheckDTab").Checked)
                Assert.False(Ctl(Of CheckBox)(form, "DANCheckDTab").Checked)
                ' Restore Defaults turns DAS back on, so the program's own defaults replace the
                ' ones saved above.
                Ctl(Of MenuItem)(form, "RestoreDefaultsMenuItem").PerformClick()
                Assert.True(Ctl(Of CheckBox)(form, "DASCheckDTab").Checked)
            Finally
                IO.File.Delete(file)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PairsOnTwoTabsStayInStep()
        Using form As New BJCAMainForm
            Ctl(Of CheckBox)(form, "SpanishDecksCheckBoxMTab").Checked = True
            Assert.True(Ctl(Of CheckBox)(form, "SpanishDecksCheckBoxShTab").Checked)
            Ctl(Of RadioButton)(form, "InfiniteDecksButtonMTab").Checked = True
            Assert.True(Ctl(Of RadioButton)(form, "InfiniteDecksButtonShTab").Checked)
            ' With an infinite deck the deck count means nothing, so its box is disabled.
            Assert.False(Ctl(Of TextBox)(form, "NDecksBoxShTab").Enabled)
            Ctl(Of RadioButton)(form, "DDRLateButtonDTab").Checked = True
            Assert.True(Ctl(Of RadioButton)(form, "DDRLateButtonSTab").Checked)
            Assert.False(Ctl(Of RadioButton)(form, "DDREarlyButtonSTab").Checked)
            Ctl(Of CheckBox)(form, "RDAPSCheckSTab").Checked = True
            Assert.True(Ctl(Of CheckBox)(form, "RDAPSCheckDTab").Checked)
            Ctl(Of RadioButton)(form, "AOBBOButtonMTab").Checked = True
            ' Choosing AOBBO enables the player-21 autowin box, which the engine honours only
            ' under BBO, OBBO or AOBBO.
            Assert.True(Ctl(Of CheckBox)(form, "P21AutowinCheckBoxSRTab").Enabled)
            Ctl(Of CheckBox)(form, "P21AutowinCheckBoxSRTab").Checked = True
            Assert.True(Ctl(Of CheckBox)(form, "P21AutowinCheckBoxDTab").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ForcedShoeFromReferenceShoeIsTheShoeAnalysed()
        Using form As New BJCAMainForm
            Ctl(Of CheckBox)(form, "ForcedShoeCheckShTab").Checked = True
            Ctl(Of TextBox)(form, "RefDecksBoxShTab").Text = "2"
            Ctl(Of CheckBox)(form, "SpanishDecksRefCheckBoxShTab").Checked = True
            Assert.Equal("24", Ctl(Of Array)(form, "ReferenceShoeArray").GetValue(9).Text)
            ' Copies the reference shoe into the forced shoe, but the forced shoe's suit split
            ' stays as before until RestoreSuitsButton is clicked.
            Click(form, "CopyRefShoeButtonShTab_Click")
            ' The suits keep the old split until restored, so the shoe is refused.
            Run(form, "GetFormRules")
            ' ShoeProblem returns a message for an unusable shoe and an empty string for a usable
            ' one.
            Assert.NotEqual("", CStr(Run(form, "ShoeProblem")))
            Click(form, "RestoreSuitsButton_Click")
            Run(form, "GetFormRules")
            Assert.Equal("", CStr(Run(form, "ShoeProblem")))
            ' Two Spanish decks of 48 cards give 96, so the forced shoe is exactly the copied
            ' reference shoe.
            Assert.Equal(96, Rules(form).Shoe.CardsLeft)
            Assert.Equal(6, Rules(form).Shoe.Suits(10, 3))
            Assert.Equal("Forced", Rules(form).DeckType)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyShoeIsRefused()
        Using form As New BJCAMainForm
            ' Uses the main tab's forced-shoe box, which stays in step with the shoe tab's box
            ' used above.
            Ctl(Of CheckBox)(form, "ForcedShoeCheckMTab").Checked = True
            Ctl(Of TextBox)(form, "RefDecksBoxShTab").Text = "0"
            Click(form, "CopyRefShoeButtonShTab_Click")
            Click(form, "RestoreSuitsButton_Click")
            Run(form, "GetFormRules")
            ' Zero reference decks copied leave a shoe with no cards, which ShoeProblem reports.
            Assert.Contains("no cards", CStr(Run(form, "ShoeProblem")))
        End Using
    End Sub

    <Fact>
    Public Sub ForcedRulesAddMoveCheckAndDelete()
        Using form As New BJCAMainForm
            Dim list As CheckedListBox = Ctl(Of CheckedListBox)(form, "ForcedRulesCheckListBoxFSTab")
            For Each name As String In New String() {"Hard 16", "Hard 12"}
                Ctl(Of TextBox)(form, "ForcedRuleNameBoxFSTab").Text = name
                ' The total combo starts at total 3, so the index is the total minus 3: "Hard 16"
                ' gives Substring(5) = "16" and index 13, and "Hard 12" gives index 9.
                Ctl(Of ComboBox)(form, "HandTotalComboBoxFSTab").SelectedIndex = CInt(name.Substring(5)) - 3
                ' Sets the rule's strategy through the private field, skipping the strategy combo
                ' the user would open.
                GetType(BJCAMainForm).GetField("CurrentForcedRuleStrat", Flags).SetValue(form, 4)
                Click(form, "AddForcedRuleButtonFSTab_Click")
            Next
            Assert.Equal(2, Rules(form).ForcedStrat.ForcedRulesList.NumRules)
            Assert.Equal(12, Rules(form).ForcedStrat.ForcedRulesList.L(1).Hand.Total)

            list.SelectedIndex = 1
            Click(form, "MoveForcedRulesUpButtonFSTab_Click")
            Assert.Equal("Hard 12", Rules(form).ForcedStrat.ForcedRulesList.L(0).Name)
            Assert.Equal("Hard 12", CStr(list.Items(0)))

            list.SetItemChecked(0, True)
            ' A check mark reaches a rule's RuleOn only through GetFormRules.
            Run(form, "GetFormRules")
            Assert.True(Rules(form).ForcedStrat.ForcedRulesList.L(0).RuleOn)
            Assert.False(Rules(form).ForcedStrat.ForcedRulesList.L(1).RuleOn)

            ' Saved, deleted and loaded back: the rules and their check marks return, and no
            ' message is shown; unticking both split boxes of a rule still shows one.
            Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "MainWindowTests.bjf")
            SaveObjectFile(path, Rules(form).ForcedStrat.ForcedRulesList)
            Run(form, "DeleteAllForcedRules")
            Assert.Equal(0, Rules(form).ForcedStrat.ForcedRulesList.NumRules)
            Assert.Equal(0, list.Items.Count)
            ' With the file name already set, LoadForcedRulesFile(False) reads it without asking
            ' for one.
            Rules(form).FileNames.ForcedRulesFileName = path
            Ctl(Of CheckBox)(form, "PostSplitCheckFSTab").Checked = True
            ' False means no message box appeared while loading.
            Assert.False(Answering(DialogResult.OK, Sub() Run(form, "LoadForcedRulesFile", False)))
            Assert.Equal(2, list.Items.Count)
            Assert.True(list.GetItemChecked(0))
            Ctl(Of CheckBox)(form, "PostSplitCheckFSTab").Checked = False
            ' Unticking pre-split while post-split is already unticked leaves the rule for neither
            ' case, and a message box appears.
            Assert.True(Answering(DialogResult.OK, Sub() Ctl(Of CheckBox)(form, "PreSplitCheckFSTab").Checked = False))
            System.IO.File.Delete(path)
        End Using
    End Sub

    ' An invalid entry left in the box being edited is refused by the box's own check before
    ' Calculate Now, Save Rule Set or Set Defaults reads it.
    <Fact>
    Public Sub InvalidEntryInTheBoxBeingEditedStopsTheMenus()
        Using form As New BJCAMainForm
            Ctl(Of RadioButton)(form, "FiniteDecksButtonMTab").Checked = True
            ' Shown so that the box can be made the window's active control, the one being edited.
            form.Show()
            Dim before As Integer = Application.OpenForms.Count
            For Each box As String In New String() {"BJPaysBoxMTab", "BJSuitedBoxBJTab"}
                Dim entry As String = Ctl(Of TextBox)(form, box).Text
                Ctl(Of TextBox)(form, box).Text = "abc"
                form.ActiveControl = Ctl(Of TextBox)(form, box)
                For Each item As String In New String() {"CalcNowMenuItem", "SaveRuleSetMenuItem", "SetDefaultsMenuItem"}
                    ' Each menu item must show the box's error message, answered OK, instead of
                    ' acting on the bad value.
                    Assert.True(Answering(DialogResult.OK, Sub() Ctl(Of MenuItem)(form, item).PerformClick()))
                Next
                ' No results window opened for either bad box.
                Assert.Equal(before, Application.OpenForms.Count)
                Ctl(Of TextBox)(form, box).Text = entry
            Next
            ' With valid entries restored, Calculate Now opens a results window, which is disposed
            ' at once.
            CalculateNow(form).Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub HandCompositionAndTotalSizeAreOneChoice()
        Using form As New BJCAMainForm
            Dim comp As CheckBox = Ctl(Of CheckBox)(form, "HandCompCheckFSTab")
            Dim size As CheckBox = Ctl(Of CheckBox)(form, "HandTotalSizeCheckFSTab")
            Dim hand As Array = Ctl(Of Array)(form, "ForcedRulesHandArray")
            Assert.True(size.Checked)
            comp.Checked = True
            Assert.False(size.Checked)
            Assert.True(CType(hand.GetValue(0), Control).Enabled)
            Assert.False(Ctl(Of ComboBox)(form, "HandTotalComboBoxFSTab").Enabled)
            size.Checked = True
            Assert.False(comp.Checked)
            Assert.False(CType(hand.GetValue(0), Control).Enabled)
            Assert.True(Ctl(Of ComboBox)(form, "HandTotalComboBoxFSTab").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleTableRoundTripThroughItsFile()
        Dim file As String = Path.GetTempFileName()
        Using form As New BJCAMainForm
            Ctl(Of ComboBox)(form, "DoubleTypeComboBoxDTab").SelectedIndex = 1
            Run(form, "GetFormDoubleTable")
            ' The table is indexed by total and a column; after choosing combo entry 1, a total of
            ' 9 allows doubling and 12 does not.
            Assert.True(Rules(form).DoubleTable(9, 1))
            Assert.False(Rules(form).DoubleTable(12, 1))
            Assert.False(Rules(form).DoubleTable(18, 0))
            SaveObjectFile(file, Rules(form).DoubleTable)

            Run(form, "RestoreDefaultDoubleTable")
            ' The hard list's items start at total 4, so item 12 - 4 is hard 12; the restored
            ' default table has it ticked.
            Assert.True(Ctl(Of CheckedListBox)(form, "DoubleHardCheckListBoxDTab").GetItemChecked(12 - 4))
            Rules(form).FileNames.DoubleTableFileName = file
            ' Loading the file saved above unticks hard 12 again while keeping hard 11.
            Run(form, "LoadDoubleTableFile", False)
            Assert.False(Ctl(Of CheckedListBox)(form, "DoubleHardCheckListBoxDTab").GetItemChecked(12 - 4))
            Assert.True(Ctl(Of CheckedListBox)(form, "DoubleHardCheckListBoxDTab").GetItemChecked(11 - 4))
        End Using
        IO.File.Delete(file)
    End Sub

    ' The remembered forced-tables file holds the tables object the save writes (BJCAMainForm.Files.vb, LoadForcedTablesFile).
    <Fact>
    Public Sub ForcedTablesFileLoadsWithoutItsDialog()
        Dim file As String = Path.GetTempFileName()
        Using form As New BJCAMainForm
            Dim pair As BJCAShared.IndexedTextBox = Cell(form, "PairCDForcedTableArray", 7, 5)
            ' Clicking the cell opens the shared table combo, and choosing entry 7 writes "P" into
            ' the cell.
            Run(form, "PairCDForcedTableArrayHandler_Click", pair, EventArgs.Empty)
            Ctl(Of ComboBox)(form, "ForcedTableComboboxFSTab").SelectedIndex = 7
            Assert.Equal("P", pair.Text)
            Run(form, "GetFormForcedTables")
            Dim tables As New BJCAForcedRulesTableClass
            ' The save writes a BJCAForcedRulesTableClass wrapping the list, the form in which
            ' LoadForcedTablesFile expects the file.
            tables.ForcedTableRulesList = Rules(form).ForcedStrat.ForcedTableRulesList
            SaveObjectFile(file, tables)

            Run(form, "ClearForcedTables")
            Assert.Equal("--", pair.Text)
            Rules(form).FileNames.ForcedTablesFileName = file
            Run(form, "LoadForcedTablesFile", False)
            Assert.Equal("P", pair.Text)
            ' The restored cell takes its colour from the colour table entry with the same index
            ' as its strategy.
            Assert.Equal(Rules(form).ColorTable.C(7), pair.BackColor)
        End Using
        IO.File.Delete(file)
    End Sub

    ' A forced-strategy list stays up while open: a row label, a cell and the rule's strategy box
    ' each take the play picked from it, and closing the list hides its box.
    <Fact>
    Public Sub ForcedStrategyListsStayOpenUntilAPlayIsPicked()
        Using form As New BJCAMainForm
            form.Show()
            Ctl(Of TabControl)(form, "MainTabControl").SelectedIndex = 6
            ' Row labels start at total 5, so index 12 - 5 is the hard 12 row.
            Dim label As Object = Ctl(Of Array)(form, "HardTDForcedTableLabelArray").GetValue(12 - 5)
            Click(form, "HardTDForcedTableLabelArrayHandler_Click", label)
            Dim rowBox As ComboBox = Ctl(Of ComboBox)(form, "HardTDLabelComboboxFSTab")
            Assert.True(rowBox.Visible)
            rowBox.SelectedItem = "D"
            ' Picking from the row label's list fills the row; column 9 is checked, and the list's
            ' box then hides.
            Assert.Equal("D", Cell(form, "HardTDForcedTableArray", 12 - 5, 9).Text)
            Assert.False(rowBox.Visible)

            Dim cellBox As ComboBox = Ctl(Of ComboBox)(form, "ForcedTableComboboxFSTab")
            Click(form, "HardTDForcedTableArrayHandler_Click", Cell(form, "HardTDForcedTableArray", 13 - 5, 0))
            Assert.True(cellBox.Visible)
            ' Closing the cell's list without a pick hides the box and leaves the cell at "--".
            cellBox.DroppedDown = False
            Assert.False(cellBox.Visible)
            Assert.Equal("--", Cell(form, "HardTDForcedTableArray", 13 - 5, 0).Text)

            Ctl(Of TabControl)(form, "ForcedStratTabControlFSTab").SelectedIndex = 4
            Dim strat As TextBox = Ctl(Of TextBox)(form, "ForcedRuleStratBoxFSTab")
            Dim stratBox As ComboBox = Ctl(Of ComboBox)(form, "StrategyComboBoxFSTab")
            Click(form, "ForcedRuleStratBoxFSTab_Click")
            Assert.True(stratBox.Visible)
            stratBox.SelectedItem = "H"
            Assert.Equal("H", strat.Text)
            ' Opening the rule's strategy list again preselects the play already in the box, and
            ' closing it keeps that play.
            Click(form, "ForcedRuleStratBoxFSTab_Click")
            Assert.Equal("H", stratBox.Text)
            stratBox.DroppedDown = False
            Assert.Equal("H", strat.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ColorTableRedrawsCellsAndRestores()
        Using form As New BJCAMainForm
            Dim box As BJCAShared.IndexedTextBox = Cell(form, "SoftTDForcedTableArray", 0, 0)
            box.Index = 1
            ' Changes the colour for index 1, the index given to the cell above, so the repaint by
            ' LoadFormColorTable must show black.
            Rules(form).ColorTable.C(1) = Color.Black
            Run(form, "LoadFormColorTable")
            Assert.Equal(Color.Black, box.BackColor)
            Click(form, "RestoreColorTableButtonFSTab_Click")
            ' Restore puts back the colour a new BJCAColorTableClass holds for index 1.
            Assert.Equal(New BJCAColorTableClass().C(1), box.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub BonusRulesFileFillsTheListAndTurnsBonusesOn()
        Dim file As String = Path.GetTempFileName()
        Dim bonuses As New BJCABonusRulesListClass
        bonuses.L = New BJCABonusRulesClass() {New BJCABonusRulesClass, New BJCABonusRulesClass}
        ' NumRules is set by hand to match the array's two entries.
        bonuses.NumRules = 2
        bonuses.L(0).Name = "Five card 21"
        bonuses.L(1).Name = "Suited 678"
        bonuses.L(1).RuleOn = True
        SaveObjectFile(file, bonuses)
        Using form As New BJCAMainForm
            Rules(form).FileNames.BonusRulesFileName = file
            Run(form, "LoadBonusRulesFile", False)
            Dim list As CheckedListBox = Ctl(Of CheckedListBox)(form, "BonusRulesCheckListBoxBJTab")
            Assert.Equal(2, list.Items.Count)
            Assert.True(list.GetItemChecked(1))
            Run(form, "GetFormRules")
            ' The list's tick on the second rule makes BonusRuleOn true after GetFormRules, and
            ' unticking it makes it false.
            Assert.True(Rules(form).BonusRuleOn)
            list.SetItemChecked(1, False)
            Run(form, "GetFormRules")
            Assert.False(Rules(form).BonusRuleOn)
            Run(form, "DeleteAllBonusRules")
            Assert.Equal(0, Rules(form).BonusRulesList.NumRules)
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub StrategyAndOptionItemsAreCheckMarks()
        Using form As New BJCAMainForm
            For Each name As String In New String() {"ComputeTCMenuItem", "PSExceptionsMenuItem", "UseDPDictionaryMenuItem", "RTSmallMenuItem"}
                Dim item As MenuItem = Ctl(Of MenuItem)(form, name)
                Dim was As Boolean = item.Checked
                item.PerformClick()
                ' Each click flips the item's check mark, in either direction.
                Assert.NotEqual(was, item.Checked)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsTheHelpText()
        ' A missing file would be reported in a message box, which waits for a click.
        Assert.True(IO.File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BJCAHelp.txt")))
        Using form As New BJCAMainForm
            Dim before As Integer = Application.OpenForms.Count
            Ctl(Of MenuItem)(form, "HelpFileMenuItem").PerformClick()
            Assert.Equal(before + 1, Application.OpenForms.Count)
            ' The help window is the last of the open forms; Using disposes it when the test ends.
            Using help As BJCATextForm = CType(Application.OpenForms(Application.OpenForms.Count - 1), BJCATextForm)
                Assert.Contains("Calculate Now", Ctl(Of RichTextBox)(help, "RichTextBoxTextForm").Text)
            End Using
        End Using
    End Sub

    ' Realtime Start's work: 16 against a ten on an infinite deck, with the DP dictionary kept and
    ' read, gives the engine's own play and EV for that hand.
    <Fact>
    Public Sub RealtimeShowsThePlayAndEVsOfTheHand()
        Using form As New BJCAMainForm
            Ctl(Of RadioButton)(form, "InfiniteDecksButtonMTab").Checked = True
            Ctl(Of MenuItem)(form, "UseDPDictionaryMenuItem").Checked = True
            Ctl(Of MenuItem)(form, "SaveDPDictionaryMenuItem").Checked = True
            Run(form, "GetFormRules")
            ' "T6" is the player's hand and "T" the upcard; ComputeRT returns the text the window
            ' shows.
            Dim text As String = CStr(Run(form, "ComputeRT", "T6", "T"))

            Dim results As New BJCA
            results.ComputeAll(Rules(form))
            ' GetStringHand reads the same hand text, so the engine's hand index matches the one
            ' ComputeRT analysed.
            Dim hand As Integer = results.FindPlayerHand(GetStringHand("T6"))
            Dim evs = results.Opt.HandEVs(hand).EVs
            Assert.Contains("Play: " & BJCAGlobalsClass.StratLongText(evs.Strat(10)), text)
            ' The EV appears in the text with six decimals, hence the same format here.
            Assert.Contains("EV " & Format(evs.StratEV(10), "0.000000"), text)
            ' A second call, with the DP dictionary now kept, must give identical text.
            Assert.Equal(text, CStr(Run(form, "ComputeRT", "T6", "T")))

            ' A one-card hand, or an upcard that is not a card, gives Nothing instead of text.
            Assert.Null(Run(form, "ComputeRT", "T", "T"))
            Assert.Null(Run(form, "ComputeRT", "T6", "X"))
        End Using
    End Sub

End Class
