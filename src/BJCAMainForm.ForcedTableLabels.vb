' Backs the forced-rules table editor and a few related input boxes on the main form. The
' Validating handlers reset bad entries and cancel the focus change, and they keep dependent
' controls enabled only while the values they depend on are nonzero. The Populate methods build
' clickable IndexedLabel row headers into each table group, store them in the matching label
' arrays and wire their Click events. Clicking a header records the label and its group in
' PreviousObject and PreviousGroup, then drops down that table's combo box; picking an entry
' writes one strategy to all ten cells of that row. The Populate methods must run before any
' click, since the click and combo handlers read the labels' Index values.
Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves the suited box. A value rejected by CheckValidDecimal with bounds -1
    ''' and 1000000 is replaced by 0, and the focus change is cancelled, so the user stays in the
    ''' box with a usable number.
    ''' </summary>
    Private Sub Spec10SuitedBoxBJTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Spec10SuitedBoxBJTab.Validating

        If CheckValidDecimal(Spec10SuitedBoxBJTab.Text, -1, 1000000, True) = False Then

            Spec10SuitedBoxBJTab.Text = 0
            e.Cancel = True

        End If

        ' The fraction box is enabled only when at least one of the three counts is nonzero. Text
        ' is compared with 0 through implicit conversion, so "0" and "0.0" both count as zero. A
        ' reset above writes 0, which this check then sees.
        If Spec10BoxBJTab.Text = 0 And Spec10SuitedBoxBJTab.Text = 0 And Spec10SpecSuitBoxBJTab.Text = 0 Then

            Spec10FractionBoxBJTab.Enabled = False

        Else

            Spec10FractionBoxBJTab.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Uses the same validation and fraction-box rule as the suited box, and also gates the four
    ''' suit buttons.
    ''' </summary>
    Private Sub Spec10SpecSuitBoxBJTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Spec10SpecSuitBoxBJTab.Validating

        If CheckValidDecimal(Spec10SpecSuitBoxBJTab.Text, -1, 1000000, True) = False Then

            Spec10SpecSuitBoxBJTab.Text = 0
            e.Cancel = True

        End If

        If Spec10BoxBJTab.Text = 0 And Spec10SuitedBoxBJTab.Text = 0 And Spec10SpecSuitBoxBJTab.Text = 0 Then

            Spec10FractionBoxBJTab.Enabled = False

        Else

            Spec10FractionBoxBJTab.Enabled = True

        End If

        ' The suit buttons are usable only while this count is nonzero; entering 2 enables all
        ' four, and entering 0 disables all four.
        If Spec10SpecSuitBoxBJTab.Text = 0 Then

            Spec10SpadesButtonBJTab.Enabled = False
            Spec10HeartsButtonBJTab.Enabled = False
            Spec10DiamondsButtonBJTab.Enabled = False
            Spec10ClubsButtonBJTab.Enabled = False


        Else

            Spec10SpadesButtonBJTab.Enabled = True
            Spec10HeartsButtonBJTab.Enabled = True
            Spec10DiamondsButtonBJTab.Enabled = True
            Spec10ClubsButtonBJTab.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Checks the entry with bounds 0 and 1; a rejected entry is put back to 0.25 and focus stays
    ''' in the box.
    ''' </summary>
    Private Sub Spec10FractionBoxBJTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Spec10FractionBoxBJTab.Validating

        If CheckValidDecimal(Spec10FractionBoxBJTab.Text, 0, 1, True) = False Then

            Spec10FractionBoxBJTab.Text = 0.25
            e.Cancel = True

        End If

    End Sub

    Private Sub ForcednCDBoxFSTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ForcednCDBoxFSTab.Validating

        ' Input rejected by CheckValidInteger with bounds 0 and 21 is reset to 2, the smallest
        ' nonzero value the message allows, and focus stays in the box.
        If CheckValidInteger(ForcednCDBoxFSTab.Text, 0, 21, False) = False Then

            MsgBox("Please either enter 0 or a number between 2 and 21.")
            ForcednCDBoxFSTab.Text = 2
            e.Cancel = True

        ElseIf ForcednCDBoxFSTab.Text > 0 And ForcednCDBoxFSTab.Text < 2 Then

            ' The first check lets 1 through because it lies between 0 and 21, so it is caught
            ' here and replaced with 2 like any other rejected entry.
            MsgBox("Please either enter 0 or a number between 2 and 21.")
            ForcednCDBoxFSTab.Text = 2
            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Both check boxes show the same warning whenever a change from either box leaves both
    ''' unchecked; the warning does not undo the change.
    ''' </summary>
    Private Sub ForcedTablePreCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedTablePreCheckFSTab.CheckedChanged

        If ForcedTablePreCheckFSTab.Checked = False And ForcedTablePostCheckFSTab.Checked = False Then

            MsgBox("If neither the pre-split nor the post-split boxes are checked then the forced rules tables will be ignored.")

        End If

    End Sub

    Private Sub ForcedTablePostCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedTablePostCheckFSTab.CheckedChanged

        If ForcedTablePreCheckFSTab.Checked = False And ForcedTablePostCheckFSTab.Checked = False Then

            MsgBox("If neither the pre-split nor the post-split boxes are checked then the forced rules tables will be ignored.")

        End If

    End Sub

    ''' <summary>
    ''' The four group tables share one set of arguments. The hard table gets two calls because
    ''' PopulateHardCDLabels lays its labels in two columns at x 8 and 424, and the second call's
    ''' 504 is 416 past 88, the same gap.
    ''' </summary>
    Private Sub PopulateForcedTableUpcardLabels()

        PopulateUpcardLabels(HardTDGroupFSTab, 56, 24, 28)
        PopulateUpcardLabels(SoftTDGroupFSTab, 56, 24, 28)
        PopulateUpcardLabels(SoftCDGroupFSTab, 56, 24, 28)
        PopulateUpcardLabels(PairCDGroupFSTab, 56, 24, 28)
        PopulateUpcardLabels(HardCDTabFSTab, 88, 16, 28)
        PopulateUpcardLabels(HardCDTabFSTab, 504, 16, 28)

    End Sub

    ''' <summary>
    ''' Builds one row header per total from 5 to 21, 17 labels in all. Index is the row number
    ''' (total minus 5), which the combo handlers use to pick the row of HardTDForcedTableArray.
    ''' Rows are 24 pixels apart from y 48, so total 12 gets Index 7 at y 216.
    ''' </summary>
    Private Sub PopulateHardTDLabels()

        Dim j As Integer
        Dim L As IndexedLabel
        For j = 5 To 21

            L = New IndexedLabel
            L.TextAlign = ContentAlignment.TopCenter
            L.Size = New Size(40, 20)
            L.Location = New Point(8, 48 + (j - 5) * 24)
            L.Text = j
            L.Index = j - 5
            HardTDGroupFSTab.Controls.Add(L)
            HardTDForcedTableLabelArray(j - 5) = L
            AddHandler L.Click, New System.EventHandler(AddressOf HardTDForcedTableLabelArrayHandler_Click)

        Next

    End Sub

    ''' <summary>
    ''' Uses the same layout as PopulateHardTDLabels for totals 13 to 21, giving 9 rows with Index 0
    ''' to 8; total 13 is row 0 at y 48.
    ''' </summary>
    Private Sub PopulateSoftTDLabels()

        Dim j As Integer
        Dim L As IndexedLabel
        For j = 13 To 21

            L = New IndexedLabel
            L.TextAlign = ContentAlignment.TopCenter
            L.Size = New Size(40, 20)
            L.Location = New Point(8, 48 + (j - 13) * 24)
            L.Text = j
            L.Index = j - 13
            SoftTDGroupFSTab.Controls.Add(L)
            SoftTDForcedTableLabelArray(j - 13) = L
            AddHandler L.Click, New System.EventHandler(AddressOf SoftTDForcedTableLabelArrayHandler_Click)

        Next

    End Sub

    ''' <summary>
    ''' Builds one header per split of the totals 5 to 19 into two values, smaller first and never
    ''' equal. For each total j, the first value i starts at 2 for totals under 13, or at j - 10 so
    ''' the second value never exceeds 10, and rises while it stays below j - i. DualIndex numbers
    ''' the labels in a single run across all totals, 36 in all.
    ''' </summary>
    Private Sub PopulateHardCDLabels()

        Dim j As Integer
        Dim k As Integer

        Dim DualIndex As Integer
        Dim L As IndexedLabel

        DualIndex = 0

        For j = 5 To 19

            If j < 13 Then

                k = 2

            Else

                k = j - 10

            End If

            Dim i As Integer
            i = k
            ' The loop tests at the bottom, so every total gets at least one label. For j = 6 it
            ' makes only "2, 4", since i = 3 fails 3 < 3. For j = 11 it makes 2,9 then 3,8, 4,7
            ' and 5,6.
            Do

                L = New IndexedLabel
                L.TextAlign = ContentAlignment.TopCenter
                L.Size = New Size(64, 20)
                If (j - i = 10) Then  ' If T, add total option
                    ' The sum i + j - i is just j, the total shown in brackets; j = 12, i = 2
                    ' gives "2, T  (12)".
                    L.Text = i & ", T  " & "(" & (i + j - i) & ")"
                ElseIf (i + j - i < 10) Then  ' If not T, check number of digits to determine space between i and j - i
                    ' For j = 9, i = 2 this gives "2, 7   (9)", one space more than a two-digit
                    ' total such as "3, 8  (11)".
                    L.Text = i & ", " & j - i & "   " & "(" & (i + j - i) & ")"
                Else
                    L.Text = i & ", " & j - i & "  " & "(" & (i + j - i) & ")"

                End If

                ' Labels 0 to 17 fill the left column and 18 to 35 the right one at x 424. Each
                ' column starts at y 40 with 24-pixel rows, so label 20 lands at (424, 88).
                If DualIndex < 18 Then

                    L.Location = New Point(8, 40 + DualIndex * 24)

                Else

                    L.Location = New Point(424, 40 + (DualIndex - 18) * 24)

                End If

                ' Index must equal the array slot, since the combo handlers read it back as the
                ' row of HardCDForcedTableArray.
                L.Index = DualIndex
                HardCDTabFSTab.Controls.Add(L)
                HardCDForcedTableLabelArray(DualIndex) = L
                AddHandler L.Click, New System.EventHandler(AddressOf HardCDForcedTableLabelArrayHandler_Click)

                DualIndex = DualIndex + 1
                i = i + 1

            Loop While i < j - i

        Next

    End Sub

    ''' <summary>
    ''' Builds nine headers, "A, 2" through "A, 9" and then "A, T" for j = 10, with Index j - 2, so
    ''' 0 to 8.
    ''' </summary>
    Private Sub PopulateSoftCDLabels()

        Dim j As Integer
        Dim L As IndexedLabel
        For j = 2 To 10

            L = New IndexedLabel
            L.TextAlign = ContentAlignment.TopCenter
            L.Size = New Size(40, 20)
            If (j = 10) Then ' if T, add total option
                L.Text = "A, T"
            Else
                L.Text = "A, " & j
            End If
            L.Location = New Point(8, 48 + (j - 2) * 24)
            L.Index = j - 2
            SoftCDGroupFSTab.Controls.Add(L)
            SoftCDForcedTableLabelArray(j - 2) = L
            AddHandler L.Click, New System.EventHandler(AddressOf SoftCDForcedTableLabelArrayHandler_Click)

        Next

    End Sub

    ''' <summary>
    ''' Builds ten headers from "A, A" (Index 0) to "T, T" (Index 9); the values 2 to 9 print their
    ''' own number twice.
    ''' </summary>
    Private Sub PopulatePairCDLabels()

        Dim j As Integer
        Dim L As IndexedLabel
        For j = 1 To 10

            L = New IndexedLabel
            L.TextAlign = ContentAlignment.TopCenter
            L.Size = New Size(40, 20)
            If (j = 1) Then  ' if A, A
                L.Text = "A, A"
            ElseIf (j = 10) Then  ' if T, T
                L.Text = "T, T"
            Else
                L.Text = j & ", " & j
            End If
            L.Location = New Point(8, 48 + (j - 1) * 24)
            L.Index = j - 1
            PairCDGroupFSTab.Controls.Add(L)
            PairCDForcedTableLabelArray(j - 1) = L
            AddHandler L.Click, New System.EventHandler(AddressOf PairCDForcedTableLabelArrayHandler_Click)

        Next

    End Sub

    ''' <summary>
    ''' Remembers which row header was clicked and in which group, then puts the group's combo box
    ''' into that group and opens it beside the label. The combo handlers read PreviousObject for
    ''' the row and PreviousGroup for where to return focus.
    ''' </summary>
    Private Sub HardTDForcedTableLabelArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardTDForcedTableLabelArrayHandler.Click

        PreviousObject = sender
        PreviousGroup = HardTDGroupFSTab
        HardTDGroupFSTab.Controls.Add(HardTDLabelComboboxFSTab)

        ' The list is rebuilt on every click, so items never pile up across clicks.
        HardTDLabelComboboxFSTab.Items.Clear()

        HardTDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ' The box is placed relative to the clicked label, 35 pixels right and one 24-pixel row
        ' up.
        HardTDLabelComboboxFSTab.Location = New Point(CType(sender, IndexedLabel).Location.X + 35, CType(sender, IndexedLabel).Location.Y - 24)
        ' Shows the blank strategy's long text until the user picks an entry.
        HardTDLabelComboboxFSTab.Text = StratLongText(StratBlank)
        HardTDLabelComboboxFSTab.Visible = True
        ' Opening the list and focusing it lets the user go straight to a choice after one click.
        HardTDLabelComboboxFSTab.DroppedDown = True
        HardTDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Works like the hard-table click handler, but for SoftTDGroupFSTab and its own combo box.
    ''' </summary>
    Private Sub SoftTDForcedTableLabelArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftTDForcedTableLabelArrayHandler.Click

        PreviousObject = sender
        PreviousGroup = SoftTDGroupFSTab
        SoftTDGroupFSTab.Controls.Add(SoftTDLabelComboboxFSTab)

        SoftTDLabelComboboxFSTab.Items.Clear()

        SoftTDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        SoftTDLabelComboboxFSTab.Location = New Point(CType(sender, IndexedLabel).Location.X + 35, CType(sender, IndexedLabel).Location.Y - 24)
        SoftTDLabelComboboxFSTab.Text = StratLongText(StratBlank)
        SoftTDLabelComboboxFSTab.Visible = True
        SoftTDLabelComboboxFSTab.DroppedDown = True
        SoftTDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Differs from the other click handlers only in the offset, 53 pixels instead of 35; these
    ''' labels are 64 pixels wide rather than 40.
    ''' </summary>
    Private Sub HardCDForcedTableLabelArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardCDForcedTableLabelArrayHandler.Click

        PreviousObject = sender
        PreviousGroup = HardCDTabFSTab
        HardCDTabFSTab.Controls.Add(HardCDLabelComboboxFSTab)

        HardCDLabelComboboxFSTab.Items.Clear()

        HardCDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})

        HardCDLabelComboboxFSTab.Location = New Point(CType(sender, IndexedLabel).Location.X + 53, CType(sender, IndexedLabel).Location.Y - 24)

        HardCDLabelComboboxFSTab.Text = StratLongText(StratBlank)
        HardCDLabelComboboxFSTab.Visible = True
        HardCDLabelComboboxFSTab.DroppedDown = True
        HardCDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Works like the other click handlers, for SoftCDGroupFSTab.
    ''' </summary>
    Private Sub SoftCDForcedTableLabelArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftCDForcedTableLabelArrayHandler.Click

        PreviousObject = sender
        PreviousGroup = SoftCDGroupFSTab
        SoftCDGroupFSTab.Controls.Add(SoftCDLabelComboboxFSTab)

        SoftCDLabelComboboxFSTab.Items.Clear()

        SoftCDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})

        SoftCDLabelComboboxFSTab.Location = New Point(CType(sender, IndexedLabel).Location.X + 35, CType(sender, IndexedLabel).Location.Y - 24)

        SoftCDLabelComboboxFSTab.Text = StratLongText(StratBlank)
        SoftCDLabelComboboxFSTab.Visible = True
        SoftCDLabelComboboxFSTab.DroppedDown = True
        SoftCDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' The pair table's list adds five entries, "P" to "PH" and "xP", to the eleven shared by the
    ''' other tables, sixteen in all.
    ''' </summary>
    Private Sub PairCDForcedTableLabelArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PairCDForcedTableLabelArrayHandler.Click

        PreviousObject = sender
        PreviousGroup = PairCDGroupFSTab
        PairCDGroupFSTab.Controls.Add(PairCDLabelComboboxFSTab)

        PairCDLabelComboboxFSTab.Items.Clear()

        PairCDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "P", "PS", "PD", "PH", "xS", "xD", "xH", "xR", "xP"})
        PairCDLabelComboboxFSTab.Location = New Point(CType(sender, IndexedLabel).Location.X + 35, CType(sender, IndexedLabel).Location.Y - 24)
        PairCDLabelComboboxFSTab.Text = StratLongText(StratBlank)
        PairCDLabelComboboxFSTab.Visible = True
        PairCDLabelComboboxFSTab.DroppedDown = True
        PairCDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Turns the picked entry into a strategy index by matching the box text against
    ''' StratShortText. It then writes that index, its short text and its colour from
    ''' FormRules.ColorTable to all ten cells of the clicked row. A SelectedIndex of -1 means no
    ''' item is selected, so only the hiding runs.
    ''' </summary>
    Private Sub HardTDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardTDLabelComboboxFSTab.SelectedIndexChanged

        Dim i As Integer
        Dim j As Integer
        Dim Row As Integer

        If HardTDLabelComboboxFSTab.SelectedIndex > -1 Then

            For i = 0 To NumStrats - 1

                If HardTDLabelComboboxFSTab.Text = StratShortText(i) Then

                    Exit For

                End If

            Next

            ' PreviousObject is the label recorded by the click handler, so its Index gives the
            ' row; for the header of total 12 that is row 7.
            Row = CType(PreviousObject, IndexedLabel).Index

            ' The same strategy goes into every column 0 to 9 of the row; single cells are not set
            ' here.
            For j = 0 To 9

                HardTDForcedTableArray(Row, j).Index = i
                HardTDForcedTableArray(Row, j).Text = StratShortText(i)
                HardTDForcedTableArray(Row, j).BackColor = FormRules.ColorTable.C(i)

            Next

        End If

        ' Hiding the box and moving focus to the group ends the edit whether or not a value was
        ' written.
        HardTDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()

    End Sub

    Private Sub HardTDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardTDLabelComboboxFSTab.DropDownClosed

        Dim i As Integer
        Dim j As Integer
        Dim Row As Integer

        ' Same work as SelectedIndexChanged. If an item is selected when the list closes,
        ' it is written to the row, and the box is hidden either way.
        If HardTDLabelComboboxFSTab.SelectedIndex > -1 Then

            For i = 0 To NumStrats - 1

                If HardTDLabelComboboxFSTab.Text = StratShortText(i) Then

                    Exit For

                End If

            Next

            ' If SelectedIndexChanged already handled this pick, the same Text and PreviousObject
            ' are read again, so the row gets the same values a second time.
            Row = CType(PreviousObject, IndexedLabel).Index

            For j = 0 To 9

                HardTDForcedTableArray(Row, j).Index = i
                HardTDForcedTableArray(Row, j).Text = StratShortText(i)
                HardTDForcedTableArray(Row, j).BackColor = FormRules.ColorTable.C(i)

            Next

        End If

        HardTDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Works like the hard-table handler, writing into SoftTDForcedTableArray; rows run 0 to 8 for
    ''' totals 13 to 21.
    ''' </summary>
    Private Sub SoftTDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftTDLabelComboboxFSTab.SelectedIndexChanged

        Dim i As Integer
        Dim j As Integer
        Dim Row As Integer

        If SoftTDLabelComboboxFSTab.SelectedIndex > -1 Then

            For i = 0 To NumStrats - 1

                If SoftTDLabelComboboxFSTab.Text = StratShortText(i) Then

                    Exit For

                End If

            Next

            Row = CType(PreviousObject, IndexedLabel).Index

            For j = 0 To 9

                SoftTDForcedTableArray(Row, j).Index = i
                SoftTDForcedTableArray(Row, j).Text = StratShortText(i)
                SoftTDForcedTableArray(Row, j).BackColor = FormRules.ColorTable.C(i)

            Next

        End If

        SoftTDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()

    End Sub

    Private Sub SoftTDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftTDLabelComboboxFSTab.DropDownClosed

        Dim i As Integer
        Dim j As Integer
        Dim Row As Integer

        ' Same work as SelectedIndexChanged. If an item is selected when the list closes,
        ' it is written to the row, and the box is hidden either way.
        If SoftTDLabelComboboxFSTab.SelectedIndex > -1 Then

            For i = 0 To NumStrats - 1

                If SoftTDLabelComboboxFSTab.Text = StratShortText(i) Then

                    Exit For

                End If

            Next

            ' Row comes from the same recorded label as in SelectedIndexChanged, so both handlers
            ' update the same row.
            Row = CType(PreviousObject, IndexedLabel).Index

            For j = 0 To 9

                SoftTDForcedTableArray(Row, j).Index = i
                SoftTDForcedTableArray(Row, j).Text = StratShortText(i)
                SoftTDForcedTableArray(Row, j).BackColor = FormRules.ColorTable.C(i)

            Next

        End If

        SoftTDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Works like the other combo handlers, but Row runs from 0 to 35, one per label built by
    ''' PopulateHardCDLabels, so HardCDForcedTableArray is indexed by split rather than by total.
    ''' </summary>
    Private Sub HardCDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardCDLabelComboboxFSTab.SelectedIndexChanged

        Dim i As Integer
        Dim j As Integer
        Dim Row As Integer

        If HardCDLabelComboboxFSTab.SelectedIndex > -1 Then

            For i = 0 To NumStrats - 1

                If HardCDLabelComboboxFSTab.Text = StratShortText(i) Then

                    Exit For

                End If

            Next

            ' The label "2, T  (12)" was built with DualIndex 16, so picking an entry after
            ' clicking it updates row 16.
            Row = CType(PreviousObject, IndexedLabel).Index

            For j = 0 To 9

                HardCDForcedTableArray(Row, j).Index = i
                HardCDForcedTableArray(Row, j).Text = StratShortText(i)
                HardCDForcedTableArray(Row, j).BackColor = FormRules.ColorTable.C(i)

            Next

        End If

        HardCDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()

    End Sub

    Private Sub HardCDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardCDLabelComboboxFSTab.DropDownClosed

        Dim i As Integer
        Dim j As Integer
        Dim Row As Integer

        ' Same work as SelectedIndexChanged. If an item is selected when the list closes,
        ' it is written to the row, and the box is hidden either way.
        If HardCDLabelComboboxFSTab.SelectedIndex > -1 Then

            For i = 0 To NumStrats - 1

                If HardCDLabelComboboxFSTab.Text = StratShortText(i) Then

                    Exit For

                End If

            Next

            Row = CType(PreviousObject, IndexedLabel).Index

            For j = 0 To 9

                HardCDForcedTableArray(Row, j).Index = i
                HardCDForcedTableArray(Row, j).Text = StratShortText(i)
                HardCDForcedTableArray(Row, j).BackColor = FormRules.ColorTable.C(i)

            Next

        End If

        ' Focus returns to PreviousGroup, which the click handler set to HardCDTabFSTab.
        HardCDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()

    End Sub

End Class
