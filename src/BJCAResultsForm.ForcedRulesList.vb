' Edits the list of forced rules on the Forced Rules tab and the detail controls that define one
' rule. Every list change is made twice: first on FormRules.ForcedStrat.ForcedRulesList, then on
' ForcedRulesCheckListBoxFSTab at the same index, so the two must stay the same length and order.
' The ForcedRule field holds the rule being built or edited, and CurrentForcedRuleStrat holds the
' index of its chosen strategy code. Clicking the strategy box records PreviousObject and
' PreviousGroup, then opens the shared combo box, whose handlers write the chosen code back to
' that box. Most detail handlers also clear the list selection.
Option Explicit On

Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' These controls are used by the handlers below; event wiring depends on the WithEvents
    ''' declarations.
    ''' </summary>
    Friend WithEvents ForcedStratTabControlFSTab As System.Windows.Forms.TabControl
    Friend WithEvents ForcedRuleDetailsGroupFSTab As System.Windows.Forms.GroupBox
    Friend WithEvents ForcedRuleStratBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents StrategyComboBoxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents ExactMatchCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents PostSplitCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents PreSplitCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents ForcedRuleNameBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents HandCompCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents OrMoreCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents ForcedRulesCheckListBoxFSTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents LoadForcedTablesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents SaveForcedTablesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents ClearForcedTablesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents CopyTDButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents CopyCDButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents CopyPairsButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents HandNCardsComboBoxFSTab As System.Windows.Forms.ComboBox

#End Region

    'Forced rules
    Dim ForcedRule As BJCAForcedRulesClass
    ''' <summary>
    ''' Index into Constants.StratShortText and FormRules.ColorTable.C for the strategy shown in
    ''' ForcedRuleStratBoxFSTab; the combo box handlers and the exact-match handler can reset it to
    ''' StratBlank.
    ''' </summary>
    Dim CurrentForcedRuleStrat As Integer

#Region "Forced Rules tab"

#Region "Forced rules list box"

    ''' <summary>
    ''' Swaps the selected rule with the one above it, in the rule list and in the list box. Nothing
    ''' happens when no item is selected or the first item is selected.
    ''' </summary>
    Private Sub MoveForcedRulesUpButtonFSTab_Click(ByVal sender As Object, _
                                                   ByVal e As EventArgs) _
                                        Handles MoveForcedRulesUpButtonFSTab.Click

        Dim X As Integer
        Dim Cnt As Integer
        Dim C As Integer
        Dim Cl As New CheckedListBox

        Cnt = ForcedRulesCheckListBoxFSTab.Items.Count
        X = ForcedRulesCheckListBoxFSTab.SelectedIndex

        ' Cnt > 1 always holds when X > 0; the X > 0 test is what rules out both no selection (-1)
        ' and the top item.
        If X > 0 And Cnt > 1 Then

            FormRules.ForcedStrat.ForcedRulesList.MoveForcedRuleUp(X)

            ' The list box has no swap, so items are copied into a scratch CheckedListBox with X
            ' and X-1 exchanged, keeping each check state. For Cnt = 4 and X = 2, the copy order
            ' is 0, 2, 1, 3. When X = 1, this loop runs 0 To -1 and adds nothing.
            For C = 0 To X - 2
                Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(C), _
                             ForcedRulesCheckListBoxFSTab.GetItemChecked(C))
            Next C
            Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(X), _
                         ForcedRulesCheckListBoxFSTab.GetItemChecked(X))
            Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(X - 1), _
                         ForcedRulesCheckListBoxFSTab.GetItemChecked(X - 1))
            For C = X + 1 To Cnt - 1
                Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(C), _
                             ForcedRulesCheckListBoxFSTab.GetItemChecked(C))
            Next C

            ' Items are removed from the end so each RemoveAt index is still valid, and the box is
            ' refilled from the scratch copy.
            For C = Cnt - 1 To 0 Step -1
                ForcedRulesCheckListBoxFSTab.Items.RemoveAt(C)
            Next C

            For C = 0 To Cnt - 1
                ForcedRulesCheckListBoxFSTab.Items.Add(Cl.Items(C), _
                                Cl.GetItemChecked(C))
            Next C

            ' The moved rule is now at X-1, so selection follows it.
            ForcedRulesCheckListBoxFSTab.SelectedIndex = X - 1

        End If

    End Sub

    ''' <summary>
    ''' Mirror of the move-up handler: swaps the selected rule with the one below it. The last item
    ''' and no selection are rejected.
    ''' </summary>
    Private Sub MoveForcedRulesDownButtonFSTab_Click(ByVal sender As Object, _
                                                     ByVal e As EventArgs) _
                                                   Handles MoveForcedRulesDownButtonFSTab.Click
        Dim X As Integer
        Dim Cnt As Integer
        Dim C As Integer
        Dim Cl As New CheckedListBox

        Cnt = ForcedRulesCheckListBoxFSTab.Items.Count
        X = ForcedRulesCheckListBoxFSTab.SelectedIndex

        If X > -1 And X < Cnt - 1 And Cnt > 1 Then

            FormRules.ForcedStrat.ForcedRulesList.MoveForcedRuleDown(X)

            ' For Cnt = 4 and X = 1, the scratch order is 0, 2, 1, 3, and selection then moves to
            ' index 2.
            For C = 0 To X - 1
                Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(C), _
                             ForcedRulesCheckListBoxFSTab.GetItemChecked(C))
            Next C
            Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(X + 1), _
                         ForcedRulesCheckListBoxFSTab.GetItemChecked(X + 1))
            Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(X), _
                         ForcedRulesCheckListBoxFSTab.GetItemChecked(X))
            For C = X + 2 To Cnt - 1
                Cl.Items.Add(ForcedRulesCheckListBoxFSTab.Items(C), _
                             ForcedRulesCheckListBoxFSTab.GetItemChecked(C))
            Next C

            For C = Cnt - 1 To 0 Step -1
                ForcedRulesCheckListBoxFSTab.Items.RemoveAt(C)
            Next C

            For C = 0 To Cnt - 1
                ForcedRulesCheckListBoxFSTab.Items.Add(Cl.Items(C), _
                                                       Cl.GetItemChecked(C))
            Next C

            ForcedRulesCheckListBoxFSTab.SelectedIndex = X + 1

        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected rule after a Yes/No confirmation that shows the rule's name taken from
    ''' the rule list.
    ''' </summary>
    Private Sub DeleteForcedRuleButtonFSTab_Click(ByVal sender As Object, _
                                                  ByVal e As EventArgs) _
                                                   Handles DeleteForcedRuleButtonFSTab.Click
        Dim X As Integer

        X = ForcedRulesCheckListBoxFSTab.SelectedIndex

        If X = -1 Then
            MsgBox("Please select a forced rule you would like to delete.")
            Exit Sub
        End If

        If MsgBox(("Are you sure you would like to delete the Forced Rule: " & _
                   FormRules.ForcedStrat.ForcedRulesList.L(X).Name & "?"), _
                   vbYesNo) <> vbYes Then
            Exit Sub
        End If

        ' The same index X is removed from the rule list and the list box, which only works while
        ' the two are aligned.
        FormRules.ForcedStrat.ForcedRulesList.DeleteForcedRule(X)
        ForcedRulesCheckListBoxFSTab.Items.RemoveAt(X)
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Writes the detail controls back over the existing rule whose name matches the name box. A
    ''' name that matches no rule only clears the selection and shows a message.
    ''' </summary>
    Private Sub UpdateForcedRuleButtonFSTab_Click(ByVal sender As Object, _
                                                  ByVal e As EventArgs) _
                                                   Handles UpdateForcedRuleButtonFSTab.Click
        Dim RuleIndex As Integer
        Dim X As Integer
        Dim RuleExists As Boolean

        RuleExists = False

        ' The loop does not stop at a match, so if two rules share a name, the last one is
        ' updated.
        For X = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            If FormRules.ForcedStrat.ForcedRulesList.L(X).Name = _
                  ForcedRuleNameBoxFSTab.Text Then
                RuleExists = True
                RuleIndex = X
            End If
        Next X

        If RuleExists = True Then
            GetFormCurrentForcedRule()

            ' Checked after GetFormCurrentForcedRule runs. A rule with no card count, a total of
            ' zero or less, and not soft counts as empty and is not saved.
            If ForcedRule.Hand.NumCards <= 0 And ForcedRule.Hand.Total <= 0 _
             And ForcedRule.Hand.Soft = False Then
                MsgBox("This rule is empty.")
                Exit Sub
            End If

            ' The list entry is replaced with the result of BJCAShared.CloneObject on ForcedRule,
            ' not with the ForcedRule field itself. The list-box text is left unchanged because
            ' the name did not change.
            FormRules.ForcedStrat.ForcedRulesList.L(RuleIndex) = _
                CType(BJCAShared.CloneObject(ForcedRule), BJCAForcedRulesClass)
            ForcedRulesCheckListBoxFSTab.SelectedIndex = RuleIndex

        Else
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
            MsgBox("The rule name does not match any names in the current rules list.")
        End If

    End Sub

    ''' <summary>
    ''' Appends ForcedRule as a new, unchecked rule. With getFormRule True, the name comes from the
    ''' name box and GetFormCurrentForcedRule runs, and a duplicate name shows a message. With
    ''' getFormRule False, the existing ForcedRule and its Name are used, and a duplicate is skipped
    ''' silently.
    ''' </summary>
    Private Sub AddForcedRule(Optional ByVal getFormRule As Boolean = True)
        Dim X As Integer
        Dim RuleName As String

        If getFormRule Then
            RuleName = ForcedRuleNameBoxFSTab.Text
        Else
            RuleName = ForcedRule.Name
        End If

        Dim ruleExists As Boolean = False
        For X = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            If FormRules.ForcedStrat.ForcedRulesList.L(X).Name = RuleName Then
                ruleExists = True
                Exit For
            End If
        Next X

        If ruleExists Then
            If getFormRule Then
                ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
                MsgBox("A rule by this name already exists.")
            End If
            Exit Sub
        End If

        ' The duplicate-name test runs before the form is read, so a rejected name leaves
        ' ForcedRule untouched.
        If getFormRule Then GetFormCurrentForcedRule()

        ' The empty-rule message appears in both modes, unlike the duplicate-name message.
        If ForcedRule.Hand.NumCards <= 0 And ForcedRule.Hand.Total <= 0 _
         And ForcedRule.Hand.Soft = False Then
            MsgBox("This rule is empty.")
            Exit Sub
        End If

        ' New rules always start switched off, and the list-box item is added unchecked to match.
        ForcedRule.RuleOn = False
        FormRules.ForcedStrat.ForcedRulesList.AddForcedRule(ForcedRule)
        ForcedRulesCheckListBoxFSTab.Items.Add(ForcedRule.Name, ForcedRule.RuleOn)
        ' Selects the new last item, assuming the list box and the rule list have the same count.
        ForcedRulesCheckListBoxFSTab.SelectedIndex = _
                FormRules.ForcedStrat.ForcedRulesList.NumRules - 1

    End Sub

    Private Sub AddForcedRuleButtonFSTab_Click(ByVal sender As Object, _
                                               ByVal e As EventArgs) _
                                                Handles AddForcedRuleButtonFSTab.Click

        AddForcedRule()

    End Sub

    ''' <summary>
    ''' Adds back each default rule whose name is missing from the current list, keeping the current
    ''' rules and their order. For example, with defaults A, B and C and a current list holding only
    ''' B, A and then C are appended.
    ''' </summary>
    Private Sub RestoreDefaultForcedRulesButtonFSTab_Click(ByVal sender As Object, _
                                                           ByVal e As EventArgs) _
                                        Handles RestoreDefaultForcedRulesButtonFSTab.Click

        Dim X As Integer
        Dim C As Integer
        Dim N As Integer

        N = 0
        For X = 0 To FormRules.DefaultForcedRulesList.NumRules - 1
            ' N is a found flag, reset for each default rule and set to 1 when any current rule
            ' has the same name.
            N = 0
            For C = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
                If FormRules.DefaultForcedRulesList.L(X).Name = _
                   FormRules.ForcedStrat.ForcedRulesList.L(C).Name Then
                    N = 1
                    Exit For
                End If
            Next C

            If N = 0 Then
                FormRules.ForcedStrat.ForcedRulesList.AddForcedRule(FormRules.DefaultForcedRulesList.L(X))
                ' Restored rules keep the default's RuleOn as their list-box check state, unlike
                ' AddForcedRule, which always adds them unchecked.
                ForcedRulesCheckListBoxFSTab.Items.Add _
                    (FormRules.DefaultForcedRulesList.L(X).Name, _
                     FormRules.DefaultForcedRulesList.L(X).RuleOn)
                ForcedRulesCheckListBoxFSTab.SelectedIndex = _
                    FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            End If
        Next X

        ' ClearForcedRule runs even when nothing was restored.
        ClearForcedRule()

    End Sub

    ''' <summary>
    ''' Unchecks every list-box item. Only the list-box check state is changed here, and the loop
    ''' bound comes from the rule list's count, so the two must be the same length.
    ''' </summary>
    Private Sub UncheckAllForcedRulesButtonFSTab_Click(ByVal sender As Object, _
                                                       ByVal e As EventArgs) _
                                        Handles UncheckAllForcedRulesButtonFSTab.Click

        Dim X As Integer

        For X = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            ForcedRulesCheckListBoxFSTab.SetItemChecked(X, False)
        Next X

    End Sub

#End Region

#Region "Forced Rule Details"

#Region "Forced rule strategy comboboxes"

    ''' <summary>
    ''' Fills the combo box with the long strategy names, starting at index 1 so entry 0 is skipped.
    ''' </summary>
    Private Sub LoadStrategyComboBoxFSTab()

        Dim X As Integer = 0

        '-- is not a strategy
        For X = 1 To Constants.NumStrats - 1
            Me.StrategyComboBoxFSTab.Items.Add(Constants.StratLongText(X))
        Next X
        StrategyComboBoxFSTab.SelectedIndex = 0

    End Sub

    Private Sub ForcedStratTabControlFSTab_SelectedIndexChanged(ByVal sender As Object, _
                                                                ByVal e As EventArgs) _
                                        Handles ForcedStratTabControlFSTab.SelectedIndexChanged

        ' Tabs 0 and 4 hide the six table buttons (copy, clear, save, load); every other tab shows
        ' them.
        If ForcedStratTabControlFSTab.SelectedIndex = 0 Or _
            ForcedStratTabControlFSTab.SelectedIndex = 4 Then
            CopyTDButtonFSTab.Visible = False
            CopyCDButtonFSTab.Visible = False
            CopyPairsButtonFSTab.Visible = False
            ClearForcedTablesButtonFSTab.Visible = False
            SaveForcedTablesButtonFSTab.Visible = False
            LoadForcedTablesButtonFSTab.Visible = False
        Else
            CopyTDButtonFSTab.Visible = True
            CopyCDButtonFSTab.Visible = True
            CopyPairsButtonFSTab.Visible = True
            ClearForcedTablesButtonFSTab.Visible = True
            SaveForcedTablesButtonFSTab.Visible = True
            LoadForcedTablesButtonFSTab.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Removes every rule from the rule list and the list box. An empty list box returns at once.
    ''' </summary>
    Private Sub DeleteAllForcedRules()
        Dim X As Integer

        If ForcedRulesCheckListBoxFSTab.Items.Count <= 0 Then
            Exit Sub
        End If

        'make sure list and forcedrulelist are equal
        If ForcedRulesCheckListBoxFSTab.Items.Count = _
               FormRules.ForcedStrat.ForcedRulesList.NumRules Then
            ' Rule-list entries are deleted only when the counts match, and from the last index
            ' down so lower indices stay valid. The list box is cleared either way.
            For X = FormRules.ForcedStrat.ForcedRulesList.NumRules - 1 To 0 Step -1
                FormRules.ForcedStrat.ForcedRulesList.DeleteForcedRule(X)
            Next X
        End If

        ForcedRulesCheckListBoxFSTab.Items.Clear()

    End Sub

    ''' <summary>
    ''' Needs OK on the confirmation; Cancel or closing the box leaves the list intact.
    ''' </summary>
    Private Sub DeleteAllForcedRulesButtonFSTab_Click(ByVal sender As Object, _
                                                      ByVal e As EventArgs) _
                                        Handles DeleteAllForcedRulesButtonFSTab.Click
        If MsgBox("Are you sure you would like to delete all the Forced Rules in the list?", _
                  vbOKCancel) <> vbOK Then
            Exit Sub
        End If
        DeleteAllForcedRules()
    End Sub

    ''' <summary>
    ''' Renames the selected rule through BJCARenameForm. If RenameOK is not set after the dialog,
    ''' nothing changes.
    ''' </summary>
    Private Sub RenameRuleButtonFSTab_Click(ByVal sender As Object, _
                                            ByVal e As EventArgs) _
                                        Handles RenameRuleButtonFSTab.Click
        Dim renFrm As New BJCARenameForm
        Dim X As Integer

        X = ForcedRulesCheckListBoxFSTab.SelectedIndex

        If X = -1 Then
            MsgBox("Please select a rule to rename")
        Else
            renFrm.CurrentNameBoxRForm.Text = FormRules.ForcedStrat.ForcedRulesList.L(X).Name

            renFrm.ShowDialog()
            If renFrm.RenameOK Then

                'update objects
                ForcedRulesCheckListBoxFSTab.Items(X) = renFrm.NewNameBoxRForm.Text
                FormRules.ForcedStrat.ForcedRulesList.L(X).Name = renFrm.NewNameBoxRForm.Text
                Me.ForcedRule = CType(BJCAShared.CloneObject(FormRules.ForcedStrat.ForcedRulesList.L(X)), BJCAForcedRulesClass)
                LoadFormForcedRule(ForcedRulesCheckListBoxFSTab.SelectedIndex)
            End If
        End If

        ' The rename form is disposed on every path, including when no rule was selected.
        renFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the strategy combo box over the strategy text box. PreviousObject and PreviousGroup
    ''' tell the combo box handlers which control to update and where to move focus afterwards.
    ''' </summary>
    Private Sub ForcedRuleStratBoxFSTab_Click(ByVal sender As Object, _
                                              ByVal e As EventArgs) _
                                        Handles ForcedRuleStratBoxFSTab.Click

        PreviousObject = ForcedRuleStratBoxFSTab
        PreviousGroup = ForcedRuleDetailsGroupFSTab

        StrategyComboBoxFSTab.Items.Clear()
        ' Replaces the long names loaded by LoadStrategyComboBoxFSTab with short codes, because
        ' the selection handlers match the combo box Text against Constants.StratShortText.
        StrategyComboBoxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "P", "PS", "PD", "PH", "xS", "xD", "xH", "xR", "xP"})
        StrategyComboBoxFSTab.Text = Constants.StratShortText(CurrentForcedRuleStrat)
        StrategyComboBoxFSTab.Visible = True
        StrategyComboBoxFSTab.DroppedDown = True
        StrategyComboBoxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Applies the chosen code to PreviousObject and then enforces the rule for codes 7, 8, 9, 10,
    ''' 11 and 16. Each exit through HideList hides the combo box and clears the list selection. If
    ''' PreviousObject was never set, the handler returns before hiding anything.
    ''' </summary>
    Private Sub StrategyComboBoxFSTab_SelectedIndexChanged(ByVal sender As Object, _
                                                           ByVal e As EventArgs) _
                                        Handles StrategyComboBoxFSTab.SelectedIndexChanged
        Dim X As Integer
        Dim Y As Integer

        If PreviousObject Is Nothing Then Exit Sub
        If StrategyComboBoxFSTab.SelectedIndex = -1 Then GoTo HideList

        ' Y becomes the index of the first short code equal to the combo box text, and that index
        ' drives both the displayed text and the back colour.
        For Y = 0 To Constants.NumStrats - 1
            If StrategyComboBoxFSTab.Text = Constants.StratShortText(Y) Then
                Exit For
            End If
        Next Y
        CurrentForcedRuleStrat = Y

        PreviousObject.Text = Constants.StratShortText(Y)
        PreviousObject.BackColor = FormRules.ColorTable.C(Y)

        ' Codes 7, 8, 9, 10, 11 and 16 are kept only if hand composition is checked, the
        ' card-count box equals 2, and every Cards(1..10) entry is 0 or 2. Otherwise the box is
        ' reset to StratBlank. For example, Cards(5) = 2 with the rest 0 is kept, but Cards(5) = 1
        ' and Cards(6) = 1 is reset.
        Select Case CurrentForcedRuleStrat
            Case 7, 8, 9, 10, 11, 16
                If HandCompCheckFSTab.Checked = True Then
                    ' CDbl throws on text that is not a number, so this check expects a numeric
                    ' card count.
                    If CDbl(NCardsBoxFSTab.Text) <> 2 Then
                        PreviousObject.Text = Constants.StratShortText(StratBlank)
                        PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                        CurrentForcedRuleStrat = StratBlank
                    Else
                        For X = 1 To 10
                            If ForcedRule.Hand.Cards(X) <> 0 And ForcedRule.Hand.Cards(X) <> 2 Then
                                PreviousObject.Text = Constants.StratShortText(StratBlank)
                                PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                                CurrentForcedRuleStrat = StratBlank
                                Exit For
                            End If
                        Next X
                    End If
                Else
                    PreviousObject.Text = Constants.StratShortText(StratBlank)
                    PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                    CurrentForcedRuleStrat = StratBlank
                End If
        End Select

        ' A restricted code that survives the check forces the exact-match box on.
        ' ExactMatchCheckFSTab_CheckedChanged clears such a code again if exact match is later
        ' turned off.
        Select Case CurrentForcedRuleStrat
            Case 7, 8, 9, 10, 11, 16
                ExactMatchCheckFSTab.Checked = True
        End Select

HideList:
        StrategyComboBoxFSTab.Visible = False
        PreviousGroup.Focus()
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Runs the same strategy check as the selection handler when the list closes. Here a card count
    ''' other than 2 jumps straight to the exit.
    ''' </summary>
    Private Sub StrategyComboBoxFSTab_DropDownClosed(ByVal sender As Object, _
                                               ByVal e As EventArgs) _
                                            Handles StrategyComboBoxFSTab.DropDownClosed

        Dim X As Integer
        Dim Y As Integer

        If PreviousObject Is Nothing Then Exit Sub
        If StrategyComboBoxFSTab.SelectedIndex = -1 Then GoTo HideList

        For Y = 0 To Constants.NumStrats - 1
            If StrategyComboBoxFSTab.Text = Constants.StratShortText(Y) Then
                Exit For
            End If
        Next Y
        CurrentForcedRuleStrat = Y

        PreviousObject.Text = Constants.StratShortText(Y)
        PreviousObject.BackColor = FormRules.ColorTable.C(Y)

        Select Case CurrentForcedRuleStrat
            Case 7, 8, 9, 10, 11, 16
                If HandCompCheckFSTab.Checked = True Then
                    If CDbl(NCardsBoxFSTab.Text) <> 2 Then
                        PreviousObject.Text = Constants.StratShortText(StratBlank)
                        PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                        CurrentForcedRuleStrat = StratBlank
                        GoTo HideList
                    End If

                    ' This loop runs only when the count is 2. An offending card resets the code,
                    ' and the exact-match step below then has nothing to do.
                    For X = 1 To 10
                        If ForcedRule.Hand.Cards(X) <> 0 And ForcedRule.Hand.Cards(X) <> 2 Then
                            PreviousObject.Text = Constants.StratShortText(StratBlank)
                            PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                            CurrentForcedRuleStrat = StratBlank
                            Exit For
                        End If
                    Next X
                Else
                    PreviousObject.Text = Constants.StratShortText(StratBlank)
                    PreviousObject.BackColor = FormRules.ColorTable.C(StratBlank)
                    CurrentForcedRuleStrat = StratBlank
                End If
        End Select

        Select Case CurrentForcedRuleStrat
            Case 7, 8, 9, 10, 11, 16
                ExactMatchCheckFSTab.Checked = True
        End Select

HideList:
        StrategyComboBoxFSTab.Visible = False
        PreviousGroup.Focus()
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' At least one of pre-split and post-split must stay checked. Unchecking the last one shows a
    ''' message and rechecks it. The recheck raises this event again, but then one box is checked,
    ''' so no second message appears.
    ''' </summary>
    Private Sub PreSplitCheckFSTab_CheckedChanged(ByVal sender As Object, _
                                                  ByVal e As EventArgs) _
                                        Handles PreSplitCheckFSTab.CheckedChanged
        If PreSplitCheckFSTab.Checked = False And PostSplitCheckFSTab.Checked = False Then
            MsgBox("The rule must be applied pre-split, post-split or both pre- and post-split")
            PreSplitCheckFSTab.Checked = True
        End If

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    Private Sub PostSplitCheckFSTab_CheckedChanged(ByVal sender As Object, _
                                                   ByVal e As EventArgs) _
                                        Handles PostSplitCheckFSTab.CheckedChanged
        If PreSplitCheckFSTab.Checked = False And PostSplitCheckFSTab.Checked = False Then
            MsgBox("The rule must be applied pre-split, post-split or both pre- and post-split")
            PostSplitCheckFSTab.Checked = True
        End If

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Any change to a detail control clears the list selection, as these handlers all do.
    ''' </summary>
    Private Sub HandTotalComboBoxFSTab_SelectedIndexChanged(ByVal sender As Object, _
                                                            ByVal e As EventArgs) _
                                        Handles HandTotalComboBoxFSTab.SelectedIndexChanged
        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Index 0 disables both the or-more and or-less boxes and unchecks them. Index 1 allows only
    ''' or-more, index 20 allows only or-less, and any other index allows both.
    ''' </summary>
    Private Sub HandNCardsComboBoxFSTab_SelectedIndexChanged(ByVal sender As Object, _
                                                             ByVal e As EventArgs) _
                                        Handles HandNCardsComboBoxFSTab.SelectedIndexChanged
        If HandNCardsComboBoxFSTab.SelectedIndex = 0 Then
            OrMoreCheckFSTab.Enabled = False
            OrLessCheckFSTab.Enabled = False
            OrMoreCheckFSTab.Checked = False
            OrLessCheckFSTab.Checked = False
        ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 1 Then
            OrMoreCheckFSTab.Enabled = True
            OrLessCheckFSTab.Enabled = False
            OrLessCheckFSTab.Checked = False
        ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 20 Then
            OrMoreCheckFSTab.Enabled = False
            OrLessCheckFSTab.Enabled = True
            OrMoreCheckFSTab.Checked = False
        Else
            OrMoreCheckFSTab.Enabled = True
            OrLessCheckFSTab.Enabled = True
        End If

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Turning exact match off resets a strategy code of 7, 8, 9, 10, 11 or 16 to StratBlank, so
    ''' those codes only ever stand with exact match on.
    ''' </summary>
    Private Sub ExactMatchCheckFSTab_CheckedChanged(ByVal sender As Object, _
                                                    ByVal e As EventArgs) _
                                        Handles ExactMatchCheckFSTab.CheckedChanged
        If ExactMatchCheckFSTab.Checked = False Then
            Select Case CurrentForcedRuleStrat
                Case 7, 8, 9, 10, 11, 16
                    ForcedRuleStratBoxFSTab.Text = Constants.StratShortText(StratBlank)
                    ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(StratBlank)
                    CurrentForcedRuleStrat = StratBlank

            End Select
        End If

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Or-more and or-less exclude each other: checking one unchecks the other, and that change
    ''' raises the other box's handler, which also clears the list selection.
    ''' </summary>
    Private Sub OrMoreCheckFSTab_CheckedChanged(ByVal sender As Object, _
                                                ByVal e As EventArgs) _
                                        Handles OrMoreCheckFSTab.CheckedChanged
        If Me.OrMoreCheckFSTab.Checked = True Then
            OrLessCheckFSTab.Checked = False
        End If

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    Private Sub OrLessCheckFSTab_CheckedChanged(ByVal sender As Object, _
                                                ByVal e As EventArgs) _
                                        Handles OrLessCheckFSTab.CheckedChanged

        If Me.OrLessCheckFSTab.Checked = True Then
            OrMoreCheckFSTab.Checked = False
        End If

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

#End Region

#End Region

#End Region

End Class
