' Builds grids of read-only strategy cells for the forced-strategy tables, lets the user change a
' cell through one shared drop-down, and turns every non-blank cell into a forced rule. The
' Populate routines create the cells, give each one a hand, place it, store it in a
' two-dimensional array indexed by row and dealer column, and wire its Click event to a table
' handler. A click records the cell in PreviousObject and its group in PreviousGroup, then opens
' ForcedTableComboboxFSTab beside the cell. Closing or changing the drop-down writes the chosen
' strategy back through PreviousObject, so a cell click must set those two fields before the
' drop-down's events run. ClearForcedTables resets all cells to StratBlank, and
' GetFormForcedTables rebuilds FormRules.ForcedStrat.ForcedTableRulesList from the arrays.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " Class-Level Form Declarations "

    ''' <summary>
    ''' Its Checked state becomes PostSplit on every rule that GetFormForcedTables builds.
    ''' </summary>
    Friend WithEvents ForcedTablePostCheckFSTab As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Its Checked state becomes PreSplit on every rule that GetFormForcedTables builds.
    ''' </summary>
    Friend WithEvents ForcedTablePreCheckFSTab As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' One drop-down editor is shared by all tables. Each cell click moves it into that cell's
    ''' group and refills its items, and its SelectedIndexChanged and DropDownClosed handlers write
    ''' the choice back to PreviousObject.
    ''' </summary>
    Friend WithEvents ForcedTableComboboxFSTab As System.Windows.Forms.ComboBox
#End Region

#Region " New Forced Strategy Table Layout"
    ''' <summary>
    ''' Creates the 9-by-10 soft-total grid. Rows are soft totals 13 through 21, stored at array row
    ''' total - 13, and columns are dealer upcards, with column 0 being the ace as
    ''' GetFormForcedTables reads it. Each cell starts blank, taking its text and colour from
    ''' StratBlank, and carries only a total and a soft flag, not specific cards.
    ''' </summary>
    Private Sub PopulateSoftTDTable()
        Dim ccount As Integer
        Dim rcount As Integer

        Dim txt As BJCAShared.IndexedTextBox

        For rcount = 13 To 21
            For ccount = 0 To 9
                txt = New BJCAShared.IndexedTextBox()
                txt.TextAlign = HorizontalAlignment.Center
                txt.Size = New Size(28, 20)
                txt.ReadOnly = True
                txt.Index = StratBlank
                txt.Text = Constants.StratShortText(txt.Index)
                txt.BackColor = FormRules.ColorTable.C(txt.Index)
                txt.Hand.Total = rcount
                txt.Hand.Soft = True
                ' Column 0 is drawn at x = 308, one step right of column 9 at 56 + 8*28 = 280, so
                ' the ace column appears last even though it is stored first.
                If ccount = 0 Then
                    txt.Location = New Point(28 * 11, 48 + (rcount - 13) * 24)
                Else
                    txt.Location = New Point(56 + (ccount - 1) * 28, 48 + (rcount - 13) * 24)
                End If

                Me.SoftTDGroupFSTab.Controls.Add(txt)
                ' ClearForcedTables and GetFormForcedTables read the array position, not the
                ' screen position, so the array must stay 9 rows by 10 columns.
                Me.SoftTDForcedTableArray(rcount - 13, ccount) = txt
                AddHandler txt.Click, AddressOf Me.SoftTDForcedTableArrayHandler_Click
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creates the hard two-card grid, with one row for each pair of different cards from 2 to T
    ''' whose total is 5 through 19. That gives 36 rows in all, matching the 0 to 35 range used by
    ''' ClearForcedTables and GetFormForcedTables. The rows are laid out in two side-by-side blocks
    ''' of 18.
    ''' </summary>
    Private Sub PopulateHardCDTable()
        Dim ccount As Integer
        Dim rcount As Integer
        Dim ecount As Integer

        Dim cb As Integer
        Dim cs As Integer
        Dim txt As BJCAShared.IndexedTextBox
        Dim firstright As Integer


        ecount = 0
        firstright = 88

        For rcount = 5 To 19
            ' The lower card cb starts at 2 for totals below 13. For 13 and above it starts at
            ' total - 10, so the higher card cs = total - cb never exceeds 10; for example, total
            ' 15 gives 5 and T first.
            If rcount < 13 Then
                cb = 2
            Else
                cb = rcount - 10
            End If

            cs = rcount - cb

            ' The body runs before the test, so each total yields at least one hand; then cb rises
            ' and cs falls while cb < cs. Equal cards are never reached, which leaves pairs to the
            ' pair table. Total 12 gives 2T, 39, 48 and 57, then stops at 6,6; total 6 gives only
            ' 24.
            Do
                For ccount = 0 To 9
                    txt = New BJCAShared.IndexedTextBox()

                    ' ecount changes only after a full row, so this fires at column 0 of the 19th
                    ' row, the 48 hand. From there ecount restarts at 0, and the rows go into the
                    ' right block at x offset 504 and are stored at ecount + 18.
                    If ecount = 18 Then
                        ecount = ecount - 18
                        firstright = 18 * 28
                    End If

                    txt.TextAlign = HorizontalAlignment.Center
                    txt.Size = New Size(28, 20)
                    txt.ReadOnly = True
                    txt.Index = StratBlank
                    txt.Text = Constants.StratShortText(txt.Index)
                    txt.BackColor = FormRules.ColorTable.C(txt.Index)
                    ' Card slots 2 to 10 are set directly, with 10 meaning T, and UpdateTotal is
                    ' called so the hand's total matches the cards.
                    txt.Hand.Cards(cb) = 1
                    txt.Hand.Cards(cs) = 1
                    txt.Hand.UpdateTotal()

                    ' As in the soft table, the ace column 0 sits at firstright + 252, right after
                    ' column 9 at firstright + 224.
                    If ccount = 0 Then
                        txt.Location = New Point(firstright + 252, 40 + ecount * 24)
                    Else
                        txt.Location = New Point(firstright + (ccount - 1) * 28, 40 + ecount * 24)
                    End If

                    Me.HardCDTabFSTab.Controls.Add(txt)

                    ' firstright also serves as the block flag: 88 means the first 18 rows, and
                    ' any other value means the second block.
                    If firstright = 88 Then
                        Me.HardCDForcedTableArray(ecount, ccount) = txt
                    Else
                        Me.HardCDForcedTableArray(ecount + 18, ccount) = txt
                    End If
                    AddHandler txt.Click, AddressOf Me.HardCDForcedTableArrayHandler_Click
                Next
                ecount = ecount + 1
                cb = cb + 1
                cs = cs - 1
            Loop While cb < cs
        Next

    End Sub

    ''' <summary>
    ''' Creates two grids of specific two-card hands: soft hands A2 to AT in 9 rows, and pairs AA to
    ''' TT in 10 rows. Both use the same layout and ace-last column placement as the soft-total
    ''' grid.
    ''' </summary>
    Private Sub PopulateSoftPairCDTables()
        Dim ccount As Integer
        Dim rcount As Integer
        Dim txt As BJCAShared.IndexedTextBox

        'Populate soft CD table:

        For rcount = 13 To 21
            For ccount = 0 To 9
                txt = New BJCAShared.IndexedTextBox()
                txt.TextAlign = HorizontalAlignment.Center
                txt.Size = New Size(28, 20)
                txt.ReadOnly = True
                txt.Index = StratBlank
                txt.Text = Constants.StratShortText(txt.Index)
                txt.BackColor = FormRules.ColorTable.C(txt.Index)
                ' Slot 1 holds the ace and slot rcount - 11 holds the other card, so rows 13 to 21
                ' use slots 2 to 10 and give A2 through AT.
                txt.Hand.Cards(1) = 1
                txt.Hand.Cards(rcount - 11) = 1
                txt.Hand.UpdateTotal()

                If ccount = 0 Then
                    txt.Location = New Point(28 * 11, 48 + (rcount - 13) * 24)
                Else
                    txt.Location = New Point(56 + (ccount - 1) * 28, 48 + (rcount - 13) * 24)
                End If

                Me.SoftCDGroupFSTab.Controls.Add(txt)
                Me.SoftCDForcedTableArray(rcount - 13, ccount) = txt
                AddHandler txt.Click, AddressOf Me.SoftCDForcedTableArrayHandler_Click
            Next
        Next

        'Populate pair CD table:

        For rcount = 1 To 10
            For ccount = 0 To 9
                txt = New BJCAShared.IndexedTextBox()
                txt.TextAlign = HorizontalAlignment.Center
                txt.Size = New Size(28, 20)
                txt.ReadOnly = True
                txt.Index = StratBlank
                txt.Text = Constants.StratShortText(txt.Index)
                txt.BackColor = FormRules.ColorTable.C(txt.Index)
                ' Both cards go into the same slot, rcount, so row 0 is AA and row 9 is TT.
                txt.Hand.Cards(rcount) = 2
                txt.Hand.UpdateTotal()

                If ccount = 0 Then
                    txt.Location = New Point(28 * 11, 48 + (rcount - 1) * 24)
                Else
                    txt.Location = New Point(56 + (ccount - 1) * 28, 48 + (rcount - 1) * 24)
                End If

                Me.PairCDGroupFSTab.Controls.Add(txt)
                Me.PairCDForcedTableArray(rcount - 1, ccount) = txt
                AddHandler txt.Click, AddressOf Me.PairCDForcedTableArrayHandler_Click
            Next
        Next

    End Sub
#End Region

#Region " New Forced Strategy Forced Table Handlers"
    ''' <summary>
    ''' Every table handler does the same steps with its own group. It remembers the clicked cell
    ''' and group for the drop-down handlers, moves the shared combobox into the group, refills its
    ''' choices, places it, then opens it.
    ''' </summary>
    Private Sub HardTDForcedTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardTDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = Me.HardTDGroupFSTab
        ' Adding the combobox to this group's Controls removes it from whichever group held it
        ' before, because a WinForms control has only one parent.
        Me.HardTDGroupFSTab.Controls.Add(Me.ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ' The drop-down is placed 24 pixels right of and 21 pixels above the clicked cell, in the
        ' group's coordinates, which are the same ones the Populate routines used for the cells.
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)

        ' This shows the long text for the cell's current strategy index; Items.Clear above has
        ' already reset the selection.
        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ' Opening the list at once lets one click on a cell lead straight to choosing a strategy.
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()

    End Sub

    Private Sub SoftTDForcedTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftTDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = Me.SoftTDGroupFSTab
        Me.SoftTDGroupFSTab.Controls.Add(Me.ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)

        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()

    End Sub

    Private Sub HardCDForcedTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardCDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = Me.HardCDTabFSTab
        Me.HardCDTabFSTab.Controls.Add(Me.ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)

        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()

    End Sub

    Private Sub SoftCDForcedTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftCDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = Me.SoftCDGroupFSTab
        Me.SoftCDGroupFSTab.Controls.Add(Me.ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)

        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Works like the other table handlers, but the choice list adds the split codes P, PS, PD, PH
    ''' and xP, which only pairs get.
    ''' </summary>
    Private Sub PairCDForcedTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PairCDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = Me.PairCDGroupFSTab
        Me.PairCDGroupFSTab.Controls.Add(Me.ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "P", "PS", "PD", "PH", "xS", "xD", "xH", "xR", "xP"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)

        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Maps the selected short code back to a strategy index by scanning Constants.StratShortText
    ''' from 0 and taking the first match. It then updates the cell remembered in PreviousObject
    ''' with that index, its short text and its colour from FormRules.ColorTable.
    ''' </summary>
    Private Sub ForcedTableComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedTableComboboxFSTab.SelectedIndexChanged
        Dim counter As Integer

        ' A value of -1 means no item is selected, for example when the list was refilled but
        ' nothing was picked. In that case the cell keeps its value and only the hide-and-refocus
        ' steps below run.
        If Me.ForcedTableComboboxFSTab.SelectedIndex > -1 Then

            For counter = 0 To Constants.NumStrats - 1
                If Me.ForcedTableComboboxFSTab.Text = Constants.StratShortText(counter) Then
                    Exit For
                End If
            Next
            ' PreviousObject is set by the last cell click. The index stored here is what
            ' GetFormForcedTables later reads as the rule's Strat.
            PreviousObject.Index = counter
            PreviousObject.Text = Constants.StratShortText(counter)
            PreviousObject.BackColor = FormRules.ColorTable.C(counter)
        End If

        ' Hiding the combobox and moving focus to the remembered group ends the edit until the
        ' next cell click shows the combobox again.
        Me.ForcedTableComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Performs the same write-back as the SelectedIndexChanged handler, so closing the list with
    ''' an item selected also updates the cell. When both events run, the second one writes the same
    ''' values again.
    ''' </summary>
    Private Sub ForcedTableComboboxFSTab_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedTableComboboxFSTab.DropDownClosed
        Dim counter As Integer

        If Me.ForcedTableComboboxFSTab.SelectedIndex > -1 Then

            For counter = 0 To Constants.NumStrats - 1
                If Me.ForcedTableComboboxFSTab.Text = Constants.StratShortText(counter) Then
                    Exit For
                End If
            Next
            PreviousObject.Index = counter
            PreviousObject.Text = Constants.StratShortText(counter)
            PreviousObject.BackColor = FormRules.ColorTable.C(counter)
        End If

        Me.ForcedTableComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Asks for Yes/No confirmation first; any answer other than Yes leaves every table unchanged.
    ''' </summary>
    Private Sub ClearForcedTablesButtonFSTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearForcedTablesButtonFSTab.Click
        If MsgBox("Are you sure you would like to clear the Forced Strategy Tables?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ClearForcedTables()
        End If
    End Sub

    ''' <summary>
    ''' Resets every cell in the five arrays to StratBlank, with matching text and colour; the row
    ''' bounds 17, 36, 9, 9 and 10 must match the array sizes. Only Index, Text and BackColor
    ''' change, so each cell keeps its hand.
    ''' </summary>
    Private Sub ClearForcedTables()
        Dim ccount As Integer
        Dim rcount As Integer

        For ccount = 0 To 9
            For rcount = 0 To 16
                HardTDForcedTableArray(rcount, ccount).Index = StratBlank
                HardTDForcedTableArray(rcount, ccount).Text = Constants.StratShortText(StratBlank)
                HardTDForcedTableArray(rcount, ccount).BackColor = FormRules.ColorTable.C(StratBlank)
            Next
            For rcount = 0 To 35
                HardCDForcedTableArray(rcount, ccount).Index = StratBlank
                HardCDForcedTableArray(rcount, ccount).Text = Constants.StratShortText(StratBlank)
                HardCDForcedTableArray(rcount, ccount).BackColor = FormRules.ColorTable.C(StratBlank)
            Next
            For rcount = 0 To 8
                SoftTDForcedTableArray(rcount, ccount).Index = StratBlank
                SoftTDForcedTableArray(rcount, ccount).Text = Constants.StratShortText(StratBlank)
                SoftTDForcedTableArray(rcount, ccount).BackColor = FormRules.ColorTable.C(StratBlank)

                SoftCDForcedTableArray(rcount, ccount).Index = StratBlank
                SoftCDForcedTableArray(rcount, ccount).Text = Constants.StratShortText(StratBlank)
                SoftCDForcedTableArray(rcount, ccount).BackColor = FormRules.ColorTable.C(StratBlank)
            Next
            For rcount = 0 To 9
                PairCDForcedTableArray(rcount, ccount).Index = StratBlank
                PairCDForcedTableArray(rcount, ccount).Text = Constants.StratShortText(StratBlank)
                PairCDForcedTableArray(rcount, ccount).BackColor = FormRules.ColorTable.C(StratBlank)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the forced-rule list from the tables. For each dealer column, every cell whose
    ''' Index is above StratBlank yields one rule with the cell's hand, its strategy and a readable
    ''' name, while blank cells add nothing. All rules share the exact-match, on and split flags set
    ''' below.
    ''' </summary>
    Private Sub GetFormForcedTables()
        Dim rule As New BJCAForcedRulesClass
        Dim dlr As String


        ' The list is emptied first, so calling this again replaces the earlier rules instead of
        ' adding to them.
        FormRules.ForcedStrat.ForcedTableRulesList.Empty()
        ' A single rule object is filled and passed to AddForcedRule for every cell. The fields
        ' set here stay the same, while Hand, Strat, UseSpecificHand and Name are reassigned
        ' before each add.
        rule.ExactMatch = True
        rule.RuleOn = True
        rule.PreSplit = ForcedTablePreCheckFSTab.Checked
        rule.PostSplit = ForcedTablePostCheckFSTab.Checked


        ' Column 0 is upcard 1, the ace, and column 9 is upcard 10.
        For dcount As Integer = 0 To 9
            rule.Upcard = dcount + 1

            ' dlr is the upcard label used in names: A for column 0, T for column 9, and otherwise
            ' the number, so column 4 gives 5.
            Select Case dcount
                Case 0
                    dlr = "A"
                Case 9
                    dlr = "T"
                Case Else
                    dlr = dcount + 1
            End Select

            'Hard TD table
            For hcount As Integer = 0 To 16
                If HardTDForcedTableArray(hcount, dcount).Index > StratBlank Then
                    ' Each rule receives its hand through BJCAShared.CloneObject rather than the
                    ' cell's own Hand reference.
                    rule.Hand = CType(BJCAShared.CloneObject(HardTDForcedTableArray(hcount, dcount).Hand), BJCAHandClass)
                    rule.Strat = HardTDForcedTableArray(hcount, dcount).Index
                    ' Rows based on totals set UseSpecificHand to False, while the tables based on
                    ' specific cards set it to True.
                    rule.UseSpecificHand = False
                    ' For example, hard total 16 against column 9 gives "H16 vs T " followed by
                    ' the strategy's long text.
                    rule.Name = "H" & rule.Hand.Total & " vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(rule)
                End If
            Next

            'Hard CD table
            For hcount As Integer = 0 To 35
                If HardCDForcedTableArray(hcount, dcount).Index > StratBlank Then
                    rule.Hand = CType(BJCAShared.CloneObject(HardCDForcedTableArray(hcount, dcount).Hand), BJCAHandClass)
                    rule.Strat = HardCDForcedTableArray(hcount, dcount).Index
                    rule.UseSpecificHand = True
                    rule.Name = ""
                    ' Lists the card ranks present in ascending order, with 10 written as T, so
                    ' the hand 7 and T gives "7T". Slot 1 is skipped, and the hard hands here
                    ' never use it.
                    For counter As Integer = 2 To 10
                        If rule.Hand.Cards(counter) > 0 Then
                            If counter = 10 Then
                                rule.Name &= "T"
                            Else
                                rule.Name &= counter
                            End If
                        End If
                    Next
                    rule.Name &= " vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(rule)
                End If
            Next


            'Soft TD Table
            For hcount As Integer = 0 To 8
                If SoftTDForcedTableArray(hcount, dcount).Index > StratBlank Then
                    rule.Hand = CType(BJCAShared.CloneObject(SoftTDForcedTableArray(hcount, dcount).Hand), BJCAHandClass)
                    rule.Strat = SoftTDForcedTableArray(hcount, dcount).Index
                    rule.UseSpecificHand = False
                    rule.Name = "S" & rule.Hand.Total & " vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(rule)
                End If

                If SoftCDForcedTableArray(hcount, dcount).Index > StratBlank Then
                    rule.Hand = CType(BJCAShared.CloneObject(SoftCDForcedTableArray(hcount, dcount).Hand), BJCAHandClass)
                    rule.Strat = SoftCDForcedTableArray(hcount, dcount).Index
                    rule.UseSpecificHand = True
                    ' Subtraction binds tighter than &, so the name uses Total - 11. Where the
                    ' total counts the ace as 11, A7 with total 18 gives "A7".
                    rule.Name = "A" & rule.Hand.Total - 11 & " vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(rule)
                End If

            Next

            'Pair CD Table
            For pcount As Integer = 0 To 9
                If PairCDForcedTableArray(pcount, dcount).Index > StratBlank Then
                    rule.Hand = CType(BJCAShared.CloneObject(PairCDForcedTableArray(pcount, dcount).Hand), BJCAHandClass)
                    rule.Strat = PairCDForcedTableArray(pcount, dcount).Index
                    rule.UseSpecificHand = True

                    ' For the AA and 22 rows only, strategy index 7 is stored as 10 in the rule,
                    ' while the cell itself keeps 7.
                    If (pcount = 0 Or pcount = 1) And rule.Strat = 7 Then
                        rule.Strat = 10
                    End If

                    Select Case pcount
                        Case 0
                            rule.Name = "AA vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                        Case 9
                            rule.Name = "TT vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                        Case Else
                            ' Addition binds tighter than &, so row 7 gives (7+1) & (7+1), which
                            ' is "88 vs " followed by the upcard label.
                            rule.Name = pcount + 1 & pcount + 1 & " vs " & dlr & " " & Constants.StratLongText(rule.Strat)
                    End Select
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(rule)
                End If

            Next
        Next

    End Sub

#End Region

End Class
