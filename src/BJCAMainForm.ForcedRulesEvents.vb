Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents ForcedRuleDetailsGroupFSTab As System.Windows.Forms.GroupBox
    Friend WithEvents ExactMatchCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents PostSplitCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents PreSplitCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents ForcedRuleNameBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents HandCompCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents OrMoreCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents ForcedRulesCheckListBoxFSTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents ForcedStratTabControlFSTab As System.Windows.Forms.TabControl
    Friend WithEvents LoadForcedTablesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents SaveForcedTablesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents ClearForcedTablesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents ForcedRuleStratBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents StrategyComboBoxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents PostDoubleCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents HandNCardsComboBoxFSTab As System.Windows.Forms.ComboBox

#End Region

#Region " Class-level variable declarations "

    Dim ForcedRule As BJCAForcedRulesClass
    Dim Rules As BJCARulesClass
    ''' <summary>
    ''' This is an index into StratShortText and ColorTable. Code 0 is the value every invalid
    ''' choice falls back to.
    ''' </summary>
    Dim CurrentForcedRuleStrat As Integer

#End Region

#Region " Window Events "

    ''' <summary>
    ''' Swaps the selected rule with the one above it, keeping each row's check mark. Example:
    ''' A,B,C,D with C selected (2) becomes A,C,B,D with index 1 selected.
    ''' </summary>
    Private Sub MoveForcedRulesUpButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MoveForcedRulesUpButtonFSTab.Click

        Dim CurrentIndex As Integer ' Index of the rule selected
        Dim NumItems As Integer ' Total number of items in checked listbox
        Dim Counter As Integer
        ' Temporary checked list box used to move items
        Dim TempCheckListBox As New CheckedListBox

        ' Local variables set to current item and list box count
        NumItems = ForcedRulesCheckListBoxFSTab.Items.Count
        CurrentIndex = ForcedRulesCheckListBoxFSTab.SelectedIndex

        ' Sort the rules if the current index is between 0 and boxcount
        If CurrentIndex > 0 And NumItems > 1 Then
            ' The stored list is reordered first. The listbox is then rebuilt to match, because
            ' each listbox row must stay at the same index as its rule.
            FormRules.ForcedStrat.ForcedRulesList.MoveForcedRuleUp(CurrentIndex)

            ' Move rules to appropriate place in temp box
            For Counter = 0 To CurrentIndex - 2
                ' Copies the rows before the swapped pair. When CurrentIndex is 1 this loop does
                ' not run.
                TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(Counter), ForcedRulesCheckListBoxFSTab.GetItemChecked(Counter))
            Next Counter

            TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(CurrentIndex), ForcedRulesCheckListBoxFSTab.GetItemChecked(CurrentIndex))
            TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(CurrentIndex - 1), ForcedRulesCheckListBoxFSTab.GetItemChecked(CurrentIndex - 1))

            For Counter = CurrentIndex + 1 To NumItems - 1
                TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(Counter), ForcedRulesCheckListBoxFSTab.GetItemChecked(Counter))
            Next Counter

            ' Delete all items from Forced Rule list
            For Counter = NumItems - 1 To 0 Step -1
                ' Rows are removed from the end so the remaining indices stay valid during the
                ' loop.
                ForcedRulesCheckListBoxFSTab.Items.RemoveAt(Counter)
            Next Counter

            ' Copy temp listbox into Forced Rules listbox
            For Counter = 0 To NumItems - 1
                ' Items are re-added with their checked state so each rule's on/off mark survives
                ' the move.
                ForcedRulesCheckListBoxFSTab.Items.Add(TempCheckListBox.Items(Counter), TempCheckListBox.GetItemChecked(Counter))
            Next Counter

            ' Display new index
            ForcedRulesCheckListBoxFSTab.SelectedIndex = CurrentIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected rule with the one below it. Example: A,B,C,D with B selected (1) becomes
    ''' A,C,B,D with index 2 selected.
    ''' </summary>
    Private Sub MoveForcedRulesDownButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MoveForcedRulesDownButtonFSTab.Click

        Dim CurrentIndex As Integer ' Index of the rule selected
        Dim NumItems As Integer ' Total number of items in checked listbox
        Dim Counter As Integer
        ' Temporary checked list box used to move items
        Dim TempCheckListBox As New CheckedListBox

        ' Local variables set to current item and list box count
        NumItems = ForcedRulesCheckListBoxFSTab.Items.Count
        CurrentIndex = ForcedRulesCheckListBoxFSTab.SelectedIndex

        ' Sort the rules if the current index is between 0 and boxcount
        If CurrentIndex >= 0 And CurrentIndex < NumItems - 1 And NumItems > 1 Then
            FormRules.ForcedStrat.ForcedRulesList.MoveForcedRuleDown(CurrentIndex)

            ' Move rules to appropriate place in temp box
            For Counter = 0 To CurrentIndex - 1
                TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(Counter), ForcedRulesCheckListBoxFSTab.GetItemChecked(Counter))
            Next Counter

            TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(CurrentIndex + 1), ForcedRulesCheckListBoxFSTab.GetItemChecked(CurrentIndex + 1))
            TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(CurrentIndex), ForcedRulesCheckListBoxFSTab.GetItemChecked(CurrentIndex))

            ' Copies the rows after the swapped pair. When the pair ends the list, this loop does
            ' not run.
            For Counter = CurrentIndex + 2 To NumItems - 1
                TempCheckListBox.Items.Add(ForcedRulesCheckListBoxFSTab.Items(Counter), ForcedRulesCheckListBoxFSTab.GetItemChecked(Counter))
            Next Counter

            ' Delete all items from Forced Rule list
            For Counter = NumItems - 1 To 0 Step -1
                ForcedRulesCheckListBoxFSTab.Items.RemoveAt(Counter)
            Next Counter

            ' Copy temp listbox into Forced Rules listbox
            For Counter = 0 To NumItems - 1
                ForcedRulesCheckListBoxFSTab.Items.Add(TempCheckListBox.Items(Counter), TempCheckListBox.GetItemChecked(Counter))
            Next Counter

            ' Display new index
            ForcedRulesCheckListBoxFSTab.SelectedIndex = CurrentIndex + 1
        End If
    End Sub

    Private Sub DeleteForcedRuleButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles DeleteForcedRuleButtonFSTab.Click

        Dim RuleNo As Integer = ForcedRulesCheckListBoxFSTab.SelectedIndex

        ' -1 means no row is selected.
        If RuleNo = -1 Then
            MsgBox("Please select a forced rule you would like to delete.")
        Else
            If MsgBox("Are you sure you would like to delete the Forced Rule: " & FormRules.ForcedStrat.ForcedRulesList.L(RuleNo).Name & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The rule is deleted from the list and the listbox at the same index so the two
                ' stay aligned.
                FormRules.ForcedStrat.ForcedRulesList.DeleteForcedRule(RuleNo)
                ForcedRulesCheckListBoxFSTab.Items.RemoveAt(RuleNo)
                ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
            End If
        End If
    End Sub

    Private Sub UpdateForcedRuleButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles UpdateForcedRuleButtonFSTab.Click

        Dim RuleNameExists As Boolean = False
        Dim Counter As Integer
        Dim RuleNo As Integer

        ' Test if rule name already exists in a rule in the rules list
        For Counter = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            If FormRules.ForcedStrat.ForcedRulesList.L(Counter).Name = ForcedRuleNameBoxFSTab.Text Then
                RuleNameExists = True
                RuleNo = Counter
            End If
        Next

        ' If the rule exists then update it in the Forced Rule list
        If RuleNameExists Then
            GetFormCurrentForcedRule()

            ' Create a popup that states that the rule must be non null
            ' ie contain a condition before it can be entered
            If (ForcedRule.Hand.NumCards <= 0 And ForcedRule.Hand.Total <= 0 And Not ForcedRule.Hand.Soft) Then
                MsgBox("This rule is empty.")
            Else
                ' The list stores the result of CloneObject rather than ForcedRule itself, which
                ' later form edits keep modifying. The listbox row is left as is, because the name
                ' and check mark are unchanged.
                FormRules.ForcedStrat.ForcedRulesList.L(RuleNo) = BJCAShared.CloneObject(ForcedRule)

                ' Set the listbox current index to the updated rule
                ForcedRulesCheckListBoxFSTab.SelectedIndex = RuleNo
            End If
        Else ' no rule by this name then open a popup that says so
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
            MsgBox("The rule name does not match any names in the current rules list.")
        End If

    End Sub

    Private Sub AddForcedRuleButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles AddForcedRuleButtonFSTab.Click

        Dim RuleNameExists As Boolean = False
        Dim Counter As Integer

        ' Test if rule name already exists in a rule in the rules list
        For Counter = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            If FormRules.ForcedStrat.ForcedRulesList.L(Counter).Name = ForcedRuleNameBoxFSTab.Text Then
                RuleNameExists = True
                Exit For
            End If
        Next Counter

        ' If rule name exists then open a popup stating so
        If RuleNameExists Then
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
            MsgBox("A rule by this name already exists.")
        Else ' otherwise add the form rule to the Forced Rules list
            GetFormCurrentForcedRule()

            ' Create a popup that states that the rule must be non null
            ' ie contain a condition before it can be entered
            If ForcedRule.Hand.NumCards <= 0 And ForcedRule.Hand.Total <= 0 And Not ForcedRule.Hand.Soft Then
                MsgBox("This rule is empty.")
            Else
                ' New rules start switched off, and the listbox check mark is set from the same
                ' value.
                ForcedRule.RuleOn = False ' Default rule turned off
                ' Add the rule to the master Rules list and the Forced Rules listbox
                FormRules.ForcedStrat.ForcedRulesList.AddForcedRule(ForcedRule)
                ForcedRulesCheckListBoxFSTab.Items.Add(ForcedRule.Name, ForcedRule.RuleOn)

                ' Set the listbox current index to the added rule
                ForcedRulesCheckListBoxFSTab.SelectedIndex = FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            End If
        End If

    End Sub

    Private Sub RestoreDefaultForcedRulesButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles RestoreDefaultForcedRulesButtonFSTab.Click

        Dim Counter1, Counter2 As Integer
        Dim RuleExists As Boolean = False

        ' Only defaults whose name is not already in the list are added. An existing rule with a
        ' default's name keeps its current conditions and on/off state.
        For Counter1 = 0 To FormRules.DefaultForcedRulesList.NumRules - 1
            RuleExists = False

            ' Test if rule already exists in the rules list
            For Counter2 = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
                If FormRules.DefaultForcedRulesList.L(Counter1).Name = FormRules.ForcedStrat.ForcedRulesList.L(Counter2).Name Then
                    RuleExists = True
                    Exit For
                End If
            Next Counter2

            ' If the rule does not already exist then add it to the rules list
            If Not RuleExists Then
                FormRules.ForcedStrat.ForcedRulesList.AddForcedRule(FormRules.DefaultForcedRulesList.L(Counter1))
                ' The check mark follows the default rule's own RuleOn value, not the off default
                ' used by Add.
                ForcedRulesCheckListBoxFSTab.Items.Add(FormRules.DefaultForcedRulesList.L(Counter1).Name, FormRules.DefaultForcedRulesList.L(Counter1).RuleOn)

                ' Set the listbox current index to the added rule
                ForcedRulesCheckListBoxFSTab.SelectedIndex = FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            End If
        Next Counter1
        ClearForcedRule()
    End Sub

    Private Sub UncheckAllForcedRulesButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles UncheckAllForcedRulesButtonFSTab.Click
        ' Loop through all forced rule checkboxes and set them to false
        Dim Counter As Integer
        ' This loops over the stored rule count, so it relies on the listbox holding exactly one
        ' row per rule.
        For Counter = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            ForcedRulesCheckListBoxFSTab.SetItemChecked(Counter, False)
        Next
    End Sub

    Private Sub LoadStrategyComboBoxFSTab()
        ' Load the strategy combo box with the possible strategies
        Dim Counter As Integer
        ' Strategy 0 is skipped, so combo index i holds strategy i + 1. This needs NumStrats of at
        ' least 2, or setting SelectedIndex to 0 has no item to select.
        For Counter = 1 To Constants.NumStrats - 1
            StrategyComboBoxFSTab.Items.Add(Constants.StratLongText(Counter))
        Next Counter
        StrategyComboBoxFSTab.SelectedIndex = 0
    End Sub

    Private Sub ForcedStratTabControlFSTab_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ForcedStratTabControlFSTab.SelectedIndexChanged

        ' If the forced strategy table is being displayed then hide the load/save/clear form buttons,
        ' otherwise display them
        If ForcedStratTabControlFSTab.SelectedIndex = 4 Then
            ClearForcedTablesButtonFSTab.Visible = False
            SaveForcedTablesButtonFSTab.Visible = False
            LoadForcedTablesButtonFSTab.Visible = False
        Else
            ClearForcedTablesButtonFSTab.Visible = True
            SaveForcedTablesButtonFSTab.Visible = True
            LoadForcedTablesButtonFSTab.Visible = True
        End If
    End Sub

    Private Sub DeleteAllForcedRules()
        ' Delete all the forced rules in the forced rules form combo box
        Dim Counter As Integer

        ' Test if there are rules to delete
        If ForcedRulesCheckListBoxFSTab.Items.Count > 0 Then
            ForcedRulesCheckListBoxFSTab.Items.Clear()

            ' Delete all rules from the Actual List
            For Counter = FormRules.ForcedStrat.ForcedRulesList.NumRules - 1 To 0 Step -1
                FormRules.ForcedStrat.ForcedRulesList.DeleteForcedRule(Counter)
            Next Counter
        End If
    End Sub

    Private Sub DeleteAllForcedRulesButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles DeleteAllForcedRulesButtonFSTab.Click
        ' Delete all forced rules
        If MsgBox("Are you sure you would like to delete all the Forced Rules in the list?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            DeleteAllForcedRules()
        End If
    End Sub

    Private Sub RenameRuleButtonFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles RenameRuleButtonFSTab.Click
        ' Rename the currently selected forced rule and display in the listbox
        Dim RenameForm As New BJCARenameForm
        Dim CurrentIndex As Integer = ForcedRulesCheckListBoxFSTab.SelectedIndex

        If CurrentIndex = -1 Then
            MsgBox("Please select a rule to rename")
        Else
            RenameForm.CurrentNameBoxRForm.Text = FormRules.ForcedStrat.ForcedRulesList.L(CurrentIndex).Name
            RenameForm.ShowDialog()
            If RenameForm.RenameOK Then
                ' The listbox text and the stored name are both changed so they keep matching.
                ForcedRulesCheckListBoxFSTab.Items(CurrentIndex) = RenameForm.NewNameBoxRForm.Text
                FormRules.ForcedStrat.ForcedRulesList.L(CurrentIndex).Name = RenameForm.NewNameBoxRForm.Text

                ' Set the current forced rule to this rule
                ForcedRule = BJCAShared.CloneObject(FormRules.ForcedStrat.ForcedRulesList.L(CurrentIndex))
                LoadFormForcedRule(ForcedRulesCheckListBoxFSTab.SelectedIndex)
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        RenameForm.Dispose()
    End Sub

#Region " ForcedRuleStratBoxFSTab Window Events "

    Private Sub ForcedRuleStratBoxFSTab_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ForcedRuleStratBoxFSTab.Click

        ' Set the reference to the value of a lost focus event if it occurs
        PreviousObject = ForcedRuleStratBoxFSTab
        ' These references tell the combo handlers which box to write the chosen code and colour
        ' into, and where to return focus.
        PreviousGroup = ForcedRuleDetailsGroupFSTab

        ' Set the strategy combo box to show only the possible 16 values
        StrategyComboBoxFSTab.Items.Clear()
        ' The combo is refilled with these codes. The handlers map the chosen text to an index by
        ' matching it against StratShortText.
        StrategyComboBoxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", _
                                          "P", "PS", "PD", "PH", _
                                          "xS", "xD", "xH", "xR", "xP"})

        ' Initialise the value of the combo box to be the current value in the text box
        StrategyComboBoxFSTab.Text = Constants.StratShortText(CurrentForcedRuleStrat)

        ' Make the combo box on show, drop down so the user can select a value from it
        StrategyComboBoxFSTab.Visible = True
        StrategyComboBoxFSTab.DroppedDown = True
        StrategyComboBoxFSTab.Focus()

    End Sub

    Private Sub StrategyComboBoxFSTab_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles StrategyComboBoxFSTab.SelectedIndexChanged

        ' LoadStrategyComboBoxFSTab sets SelectedIndex before any strategy box has been clicked.
        ' This guard turns that event into a no-op.
        If Not PreviousObject Is Nothing Then
            ' Update the current strategy to be the index of combo box value in the table of strategy long texts
            ' only if there is some value (not just a blank) in the box
            If StrategyComboBoxFSTab.SelectedIndex > -1 Then
                ' Set the value of the combo box to the currently selected value
                Dim Counter As Integer
                For Counter = 0 To Constants.NumStrats - 1
                    If StrategyComboBoxFSTab.Text = Constants.StratShortText(Counter) Then Exit For
                Next Counter

                CurrentForcedRuleStrat = Counter
                PreviousObject.Text = Constants.StratShortText(Counter)
                PreviousObject.BackColor = FormRules.ColorTable.C(Counter)

                ' Test to see if the combination of cards is a possible ADSR configuration
                ' which is derived from a pairs split
                Select Case CurrentForcedRuleStrat
                    ' Strategy codes 7 to 11 and 16 are kept only for a two-card pair composition.
                    ' In every other case the box and CurrentForcedRuleStrat fall back to code 0.
                    Case 7, 8, 9, 10, 11, 16
                        If HandCompCheckFSTab.Checked Then
                            ' NCardsBoxFSTab.Text is compared with the number 2, so the box must
                            ' hold numeric text whenever one of these strategies is chosen with
                            ' Hand Composition checked.
                            If NCardsBoxFSTab.Text <> 2 Then
                                ' If num cards is not equal to 2, ADSR configuration not possible
                                PreviousObject.Text = Constants.StratShortText(StratBlank)
                                PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                                CurrentForcedRuleStrat = StratBlank
                            Else
                                Dim Counter1 As Integer
                                ' With exactly two cards, every rank count being 0 or 2 means both
                                ' cards share one rank. Any other composition resets the strategy
                                ' to 0.
                                For Counter1 = 1 To 10
                                    ' If not ADSR configuration set strategy to null
                                    If ForcedRule.Hand.Cards(Counter1) <> 0 And ForcedRule.Hand.Cards(Counter1) <> 2 Then
                                        PreviousObject.Text = Constants.StratShortText(StratBlank)
                                        PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                                        CurrentForcedRuleStrat = StratBlank
                                        Exit For
                                    End If
                                Next Counter1
                            End If
                        Else
                            PreviousObject.Text = Constants.StratShortText(StratBlank)
                            PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                            CurrentForcedRuleStrat = StratBlank
                        End If
                    Case Else
                End Select

                ' Test to see if the strategy is an exact match strategy then check
                ' the exact match check box
                Select Case CurrentForcedRuleStrat
                    ' These codes are also forced to be exact-match rules.
                    ' ExactMatchCheckFSTab_CheckedChanged enforces the reverse, so the two must
                    ' keep the same code list.
                    Case 7, 8, 9, 10, 11, 16
                        ExactMatchCheckFSTab.Checked = True
                    Case Else
                End Select
            End If

            ' Make the combo box invisible
            StrategyComboBoxFSTab.Visible = False

            ' Then set the focus of the current window back to the strategy table
            PreviousGroup.Focus()
            ' Any change to the rule's conditions clears the list selection, so a selected row
            ' never stands for edited, unsaved conditions.
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
        End If

    End Sub

    Private Sub StrategyComboBoxFSTab_DropDownClosed(ByVal Sender As Object, ByVal e As System.EventArgs) Handles StrategyComboBoxFSTab.DropDownClosed

        ' This is the same logic as StrategyComboBoxFSTab_SelectedIndexChanged. Any change to one
        ' must be copied to the other, or the result will depend on which event fires.
        If Not PreviousObject Is Nothing Then
            ' Update the current strategy to be the index of combo box value in the table of strategy long texts
            ' only if there is some value (not just a blank) in the box
            If StrategyComboBoxFSTab.SelectedIndex > -1 Then
                ' Set the value of the combo box to the currently selected value
                Dim Counter As Integer
                For Counter = 0 To Constants.NumStrats - 1
                    If StrategyComboBoxFSTab.Text = Constants.StratShortText(Counter) Then Exit For
                Next Counter

                CurrentForcedRuleStrat = Counter
                PreviousObject.Text = Constants.StratShortText(Counter)
                PreviousObject.BackColor = FormRules.ColorTable.C(Counter)

                ' Test to see if the combination of cards is a possible ADSR configuration
                ' which is derived from a pairs split
                Select Case CurrentForcedRuleStrat
                    Case 7, 8, 9, 10, 11, 16
                        If HandCompCheckFSTab.Checked Then
                            If NCardsBoxFSTab.Text <> 2 Then
                                ' If num cards is not equal to 2, ADSR configuration not possible
                                PreviousObject.Text = Constants.StratShortText(StratBlank)
                                PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                                CurrentForcedRuleStrat = StratBlank
                            Else
                                Dim Counter1 As Integer
                                For Counter1 = 1 To 10
                                    ' If not ADSR configuration set strategy to null
                                    If ForcedRule.Hand.Cards(Counter1) <> 0 And ForcedRule.Hand.Cards(Counter1) <> 2 Then
                                        PreviousObject.Text = Constants.StratShortText(StratBlank)
                                        PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                                        CurrentForcedRuleStrat = StratBlank
                                        Exit For
                                    End If
                                Next Counter1
                            End If
                        Else
                            PreviousObject.Text = Constants.StratShortText(StratBlank)
                            PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                            CurrentForcedRuleStrat = StratBlank
                        End If
                    Case Else
                End Select

                ' Test to see if the strategy is an exact match strategy then check
                ' the exact match check box
                Select Case CurrentForcedRuleStrat
                    Case 7, 8, 9, 10, 11, 16
                        ExactMatchCheckFSTab.Checked = True
                    Case Else
                End Select
            End If

            ' Make the combo box invisible
            StrategyComboBoxFSTab.Visible = False

            ' Then set the focus of the current window back to the strategy table
            PreviousGroup.Focus()
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
        End If

    End Sub

#End Region

#Region " PreSplitCheckFSTab Window Events "

    Private Sub PreSplitCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PreSplitCheckFSTab.CheckedChanged

        ' Check that something has been selected in the split checkboxes
        If Not PreSplitCheckFSTab.Checked And Not PostSplitCheckFSTab.Checked And Not PostDoubleCheckFSTab.Checked Then
            MsgBox("The rule must be applied to at least some hands.")
            ' Re-checking raises CheckedChanged again. The second pass finds a box checked and
            ' only clears the list selection.
            PreSplitCheckFSTab.Checked = True
        End If

        If PreSplitCheckFSTab.Checked Then
            ' Pre-split and post-split may both be on. Only post-double excludes them.
            PostDoubleCheckFSTab.Checked = False
        End If

        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " PostSplitCheckFSTab Window Events "

    Private Sub PostSplitCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PostSplitCheckFSTab.CheckedChanged

        ' Check that something has been selected in the split checkboxes
        If Not PreSplitCheckFSTab.Checked And Not PostSplitCheckFSTab.Checked And Not PostDoubleCheckFSTab.Checked Then
            MsgBox("The rule must be applied to at least some hands.")
            PostSplitCheckFSTab.Checked = True
        End If

        ' Post-split and post-double exclude each other
        If PostSplitCheckFSTab.Checked Then
            PostDoubleCheckFSTab.Checked = False
        End If

        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " PostDoubleCheckFSTab Window Events "
    Private Sub PostDoubleCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PostDoubleCheckFSTab.CheckedChanged

        ' Check that something has been selected in the split checkboxes
        If Not PreSplitCheckFSTab.Checked And Not PostSplitCheckFSTab.Checked And Not PostDoubleCheckFSTab.Checked Then
            MsgBox("The rule must be applied to at least some hands.")
            PostDoubleCheckFSTab.Checked = True
        End If

        ' Only one split condition can be true at a time
        If PostDoubleCheckFSTab.Checked Then
            ' PostDoubleCheckFSTab is already checked here. When the other two handlers fire,
            ' their at-least-one test therefore passes and does not re-check them.
            PreSplitCheckFSTab.Checked = False
            PostSplitCheckFSTab.Checked = False
        End If


        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " HandTotalComboBoxFSTab Window Events "
    Private Sub HandTotalComboBoxFSTab_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles HandTotalComboBoxFSTab.SelectedIndexChanged
        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " HandNCardsComboBoxFSTab Window Events "
    Private Sub HandNCardsComboBoxFSTab_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles HandNCardsComboBoxFSTab.SelectedIndexChanged

        ' Only allow or -more and less type functions on a range not on single value
        If HandNCardsComboBoxFSTab.SelectedIndex = 0 Then
            OrMoreCheckFSTab.Enabled = False
            OrLessCheckFSTab.Enabled = False
            OrMoreCheckFSTab.Checked = False
            OrLessCheckFSTab.Checked = False
        ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 1 Then ' or more selected then disable or less
            OrMoreCheckFSTab.Enabled = True
            OrLessCheckFSTab.Enabled = False
            OrLessCheckFSTab.Checked = False
        ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 20 Then ' or less selected then disable or more
            OrMoreCheckFSTab.Enabled = False
            OrLessCheckFSTab.Enabled = True
            OrMoreCheckFSTab.Checked = False
        Else ' otherwise enable them
            OrMoreCheckFSTab.Enabled = True
            OrLessCheckFSTab.Enabled = True
        End If

        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " TDCheckFSTab Window Events "
    Private Sub TDCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " TCCheckFSTab Window Events "
    Private Sub TCCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        ' Set the listbox current index to -1 on change
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " ExactMatchCheckFSTab Window Events "

    Private Sub ExactMatchCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ExactMatchCheckFSTab.CheckedChanged
        Select Case CurrentForcedRuleStrat
            ' This is the reverse of the rule in the strategy combo handlers. Unchecking Exact
            ' Match while one of these codes is set resets the strategy to 0.
            Case 7, 8, 9, 10, 11, 16
                ' Can't have these strategies unless it is an exact match strategy
                If ExactMatchCheckFSTab.Checked = False Then
                    ForcedRuleStratBoxFSTab.Text = Constants.StratShortText(StratBlank)
                    ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(StratBlank)
                    CurrentForcedRuleStrat = StratBlank
                End If
        End Select
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " OrMoreCheckFSTab Window Events "

    Private Sub OrMoreCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles OrMoreCheckFSTab.CheckedChanged
        ' Or More and Or Less exclude each other. Only the checking side clears the other, so the
        ' two handlers do not loop.
        If OrMoreCheckFSTab.Checked Then
            OrLessCheckFSTab.Checked = False
        End If
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#Region " OrLessCheckFSTab Window Events "

    Private Sub OrLessCheckFSTab_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles OrLessCheckFSTab.CheckedChanged
        If OrLessCheckFSTab.Checked Then
            OrMoreCheckFSTab.Checked = False
        End If
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

#End Region

#End Region

End Class
