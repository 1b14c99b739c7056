' Builds the clickable row labels and the read-only cells of the forced-strategy tables on the
' results form, and lets one choice set a whole row at once. The Populate routines create
' IndexedLabels and IndexedTextBoxes in code and place them on a 24-pixel row grid inside their
' group box or tab page. They store each control in a row-indexed array and wire its Click
' handler. Clicking a row label records the label in PreviousObject and its container in
' PreviousGroup, then moves that table's shared ComboBox beside it and drops it open. When the
' list closes or its selection changes, the ComboBox handlers read the label's Index as the row
' and write the chosen strategy's index, short text and colour into all ten cells of that row,
' then hide the ComboBox and return focus to the saved container.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region "  Class definitions and variable declarations "

    ' --------------- Class definitions and variable declarations ---------------

    Public FormRules As BJCAFormRulesClass

    ' Indexed-array variables to store the TextBoxes that correspond to
    ' the forced-strategy tables.
    Private HardTDForcedTableArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' In each of these tables the first index is a row, named by a clicked label's Index, and the
    ''' second is one of ten columns, 0 to 9, which the ComboBox handlers always fill together.
    ''' </summary>
    Private SoftTDForcedTableArray(,) As BJCAShared.IndexedTextBox
    Private HardCDForcedTableArray(,) As BJCAShared.IndexedTextBox
    Private SoftCDForcedTableArray(,) As BJCAShared.IndexedTextBox
    Private PairCDForcedTableArray(,) As BJCAShared.IndexedTextBox

    ' Indexed array variables to store the Labels that correspond to
    ' the rows of the forced-strategy tables.
    Private SoftTDForcedTableLabelArray() As BJCAShared.IndexedLabel
    ''' <summary>
    ''' Each label's Index equals its position in its array, which is how a clicked label is mapped
    ''' back to a row of the matching TextBox table.
    ''' </summary>
    Private HardCDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private SoftCDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private PairCDForcedTableLabelArray() As BJCAShared.IndexedLabel

    ''' <summary>
    ''' Each table has one ComboBox shared by all of its row labels; every label click re-parents it
    ''' into that table's container, refills its list and moves it beside the label.
    ''' </summary>
    Friend WithEvents PairCDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftCDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents HardCDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftTDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents HardTDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These containers hold the controls created at load, and the click handlers store them in
    ''' PreviousGroup so focus can go back to them after a choice.
    ''' </summary>
    Friend WithEvents SoftTDGroupFSTab As System.Windows.Forms.GroupBox
    Friend WithEvents HardTDGroupFSTab As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The hard-hand labels are placed straight on this tab page rather than in a group box, so
    ''' this page is also what their click handler saves as PreviousGroup.
    ''' </summary>
    Friend WithEvents HardCDTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents PairCDGroupFSTab As System.Windows.Forms.GroupBox
    Friend WithEvents SoftCDGroupFSTab As System.Windows.Forms.GroupBox

#End Region

#Region "  Populate arrays of Textboxes and Labels at form load "

    ' --------------- Populate arrays of Textboxes and Labels at form load ---------------
#Region "  Subroutines to populate arrays of indexedLabels at form load "

    ''' <summary>
    ''' Creates nine labels for totals 13 through 21 at indices 0 to 8, so
    ''' SoftTDForcedTableLabelArray must already have room for nine entries. Rows are 24 pixels
    ''' apart (20 high plus a 4-pixel gap): 13 sits at y = 48 and 21 at y = 48 + 8*24 = 240.
    ''' </summary>
    Private Sub PopulateSoftTDLabels()

        Dim T As Integer

        For T = 13 To 21
            Dim IdxdLabel As New BJCAShared.IndexedLabel
            IdxdLabel.TextAlign = ContentAlignment.TopCenter
            IdxdLabel.Size = New Size(40, 20)
            IdxdLabel.Location = New Point(8, 40 + 8 + (T - 13) * (20 + 4))
            IdxdLabel.Text = T.ToString()
            IdxdLabel.Index = T - 13
            Me.SoftTDGroupFSTab.Controls.Add(IdxdLabel)
            Me.SoftTDForcedTableLabelArray(T - 13) = IdxdLabel
            ' The handler gets the label back through sender, so one handler serves every row.
            AddHandler IdxdLabel.Click, AddressOf SoftTDForcedTableLabelArrayHandler_Click

        Next

    End Sub

    ''' <summary>
    ''' Makes one label for each pair of unequal values from 2 to 10, lower value first, with sums 5
    ''' through 19, in order of sum. Tracing the loop gives 1, 1, 2, 2, 3, 3, 4, 4, 4, 3, 3, 2, 2,
    ''' 1, 1 labels for sums 5 to 19. That is 41 labels at indices 0 to 40, so
    ''' HardCDForcedTableLabelArray must hold at least 41 entries.
    ''' </summary>
    Private Sub PopulateHardCDLabels()

        Dim T As Integer
        Dim Card1 As Integer
        Dim Card2 As Integer
        Dim LabelIdx As Integer

        ' This loop goes through all possible two-card hard totals.
        LabelIdx = 0
        For T = 5 To 19

            ' For each total, the first card starts at 2, or at T - 10 above 12.
            If T < 13 Then Card1 = 2
            ' Above 12, a first card of 2 would need a second card over 10, so the start is raised
            ' until the second card is exactly 10: for 15 the first pair is 5 and 10.
            If T >= 13 Then Card1 = T - 10

            ' Set Card2 to the value you want to add to Card1
            ' to get T.
            Card2 = T - Card1
            ' The body runs once before the test. The first card then rises and the second falls
            ' until they meet or cross, so an equal pair such as 6,6 for 12 is never labelled. For
            ' every T in this range the first pair already has Card1 below Card2.
            Do
                Dim IdxdLabel As New BJCAShared.IndexedLabel
                IdxdLabel.TextAlign = ContentAlignment.TopCenter
                IdxdLabel.Size = New Size(64, 20)
                ' A second card of 10 is shown as T. This happens for the first pair of each sum
                ' from 12 up; for example, 12 gives "2, T  (12)".
                If Card2 = 10 Then
                    IdxdLabel.Text = Card1.ToString() & ", T" & "  (" & (Card1 + Card2).ToString() & ")"
                Else

                    ' Sums below 10 get one extra space before the bracket so that one- and
                    ' two-digit sums line up, as in "2, 3   (5)" against "4, 7  (11)".
                    If (Card1 + Card2) < 10 Then
                        IdxdLabel.Text = Card1.ToString() & ", " & Card2.ToString() & "   (" & (Card1 + Card2).ToString() & ")"
                    Else
                        IdxdLabel.Text = Card1.ToString() & ", " & Card2.ToString() & "  (" & (Card1 + Card2).ToString() & ")"
                    End If

                End If
                ' Indices 0 to 17, from 2,3 through 3,9, fill the left column. Index 18 (4,8)
                ' starts a second column at x = 424, back at y = 40. The last index, 40, lands at
                ' y = 40 + 22*24 = 568.
                If (LabelIdx < 18) Then
                    IdxdLabel.Location = New Point(8, 40 + (LabelIdx) * 24)
                Else
                    IdxdLabel.Location = New Point(424, 40 + (LabelIdx - 18) * 24)
                End If

                ' Index is the running count, not the sum, so 2,3 is row 0 and 9,10 is row 40 in
                ' HardCDForcedTableArray.
                IdxdLabel.Index = LabelIdx
                Me.HardCDTabFSTab.Controls.Add(IdxdLabel)
                Me.HardCDForcedTableLabelArray(LabelIdx) = IdxdLabel
                AddHandler IdxdLabel.Click, AddressOf HardCDForcedTableLabelArrayHandler_Click
                LabelIdx = LabelIdx + 1
                Card1 = Card1 + 1
                Card2 = Card2 - 1
            Loop While Card1 < Card2
        Next

    End Sub

    ''' <summary>
    ''' Creates nine labels, A,2 through A,9 and then A,T, at indices 0 to 8 (the second value minus
    ''' 2). A second value of 10 is shown as T.
    ''' </summary>
    Private Sub PopulateSoftCDLabels()

        Dim T As Integer
        For T = 2 To 10
            Dim TempLabel As New BJCAShared.IndexedLabel
            TempLabel.TextAlign = ContentAlignment.TopCenter
            TempLabel.Size = New Size(40, 20)
            If (T = 10) Then
                TempLabel.Text = "A, T"
            Else
                TempLabel.Text = "A, " & T.ToString()
            End If

            TempLabel.Location = New Point(8, 40 + 8 + (T - 2) * (20 + 4))
            TempLabel.Index = T - 2
            Me.SoftCDGroupFSTab.Controls.Add(TempLabel)
            Me.SoftCDForcedTableLabelArray(T - 2) = TempLabel
            AddHandler TempLabel.Click, AddressOf SoftCDForcedTableLabelArrayHandler_Click

        Next

    End Sub


    ''' <summary>
    ''' Creates ten pair labels at indices 0 to 9: index 0 is A,A, indices 1 to 8 are 2,2 to 9,9,
    ''' and index 9 is T,T.
    ''' </summary>
    Private Sub PopulatePairCDLabels()

        Dim T As Integer
        For T = 1 To 10
            Dim TempLabel As New BJCAShared.IndexedLabel
            TempLabel.TextAlign = ContentAlignment.TopCenter
            TempLabel.Size = New Size(40, 20)
            If (T = 1) Then
                TempLabel.Text = "A, A"
            ElseIf (T = 10) Then
                TempLabel.Text = "T, T"
            Else
                ' Values 2 to 9 repeat the number, so T = 5 gives "5, 5" at index 4 and y = 48 +
                ' 4*24 = 144.
                TempLabel.Text = T.ToString() & ", " & T.ToString()
            End If

            TempLabel.Location = New Point(8, 40 + 8 + (T - 1) * (20 + 4))
            TempLabel.Index = T - 1
            Me.PairCDGroupFSTab.Controls.Add(TempLabel)
            Me.PairCDForcedTableLabelArray(T - 1) = TempLabel
            AddHandler TempLabel.Click, AddressOf PairCDForcedTableLabelArrayHandler_Click

        Next

    End Sub


#End Region


#Region "  Event handlers for indexedLabels and their ComboBoxes "

    ''' <summary>
    ''' Prepares the shared HardTD ComboBox for the clicked row. PreviousObject keeps the label so
    ''' the selection handlers can read its Index as the row. PreviousGroup keeps the container so
    ''' focus can return there once the ComboBox hides.
    ''' </summary>
    Private Sub HardTDForcedTableLabelArrayHandler_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles HardTDForcedTableLabelArrayHandler.Click

        Me.PreviousObject = sender
        Me.PreviousGroup = HardTDGroupFSTab
        ' Adding the ComboBox to this group's Controls makes the group its parent, so the Location
        ' set below is in the group's coordinates, taken from the label's own position.
        Me.HardTDGroupFSTab.Controls.Add(Me.HardTDLabelComboboxFSTab)
        ' The list is cleared and reloaded on every click. Because of the SelectedIndex guard in
        ' the selection handlers, an empty selection at this point changes no cells.
        Me.HardTDLabelComboboxFSTab.Items.Clear()
        Me.HardTDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ' The list opens 35 pixels right of the label's left edge and one 24-pixel row above it.
        Me.HardTDLabelComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedLabel).Location.X + 35, CType(sender, BJCAShared.IndexedLabel).Location.Y - 24)
        Me.HardTDLabelComboboxFSTab.Text = Constants.StratLongText(0)
        Me.HardTDLabelComboboxFSTab.Visible = True
        ' DroppedDown opens the list at once, so one click on a label leads straight to a choice.
        ' Closing the list raises DropDownClosed, which applies the choice or, with nothing
        ' selected, leaves the row alone.
        Me.HardTDLabelComboboxFSTab.DroppedDown = True
        Me.HardTDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Follows the same steps as the HardTD label handler, for the soft-total rows, and offers the
    ''' same eleven codes.
    ''' </summary>
    Private Sub SoftTDForcedTableLabelArrayHandler_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SoftTDForcedTableLabelArrayHandler.Click

        Me.PreviousObject = sender
        Me.PreviousGroup = SoftTDGroupFSTab
        Me.SoftTDGroupFSTab.Controls.Add(Me.SoftTDLabelComboboxFSTab)
        Me.SoftTDLabelComboboxFSTab.Items.Clear()
        Me.SoftTDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        Me.SoftTDLabelComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedLabel).Location.X + 35, CType(sender, BJCAShared.IndexedLabel).Location.Y - 24)
        Me.SoftTDLabelComboboxFSTab.Text = Constants.StratLongText(0)
        Me.SoftTDLabelComboboxFSTab.Visible = True
        Me.SoftTDLabelComboboxFSTab.DroppedDown = True
        Me.SoftTDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' The x offset here is 53 rather than 35; these labels are 64 pixels wide where the other
    ''' tables' labels are 40.
    ''' </summary>
    Private Sub HardCDForcedTableLabelArrayHandler_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles HardCDForcedTableLabelArrayHandler.Click

        Me.PreviousObject = sender
        Me.PreviousGroup = HardCDTabFSTab
        Me.HardCDTabFSTab.Controls.Add(Me.HardCDLabelComboboxFSTab)
        Me.HardCDLabelComboboxFSTab.Items.Clear()
        Me.HardCDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        Me.HardCDLabelComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedLabel).Location.X + 53, CType(sender, BJCAShared.IndexedLabel).Location.Y - 24)
        Me.HardCDLabelComboboxFSTab.Text = Constants.StratLongText(0)
        Me.HardCDLabelComboboxFSTab.Visible = True
        Me.HardCDLabelComboboxFSTab.DroppedDown = True
        Me.HardCDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Follows the same steps for the soft two-card rows, parenting the ComboBox in
    ''' SoftCDGroupFSTab.
    ''' </summary>
    Private Sub SoftCDForcedTableLabelArrayHandler_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SoftCDForcedTableLabelArrayHandler.Click

        Me.PreviousObject = sender
        Me.PreviousGroup = SoftCDGroupFSTab
        Me.SoftCDGroupFSTab.Controls.Add(Me.SoftCDLabelComboboxFSTab)
        Me.SoftCDLabelComboboxFSTab.Items.Clear()
        Me.SoftCDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        Me.SoftCDLabelComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedLabel).Location.X + 35, CType(sender, BJCAShared.IndexedLabel).Location.Y - 24)
        Me.SoftCDLabelComboboxFSTab.Text = Constants.StratLongText(0)
        Me.SoftCDLabelComboboxFSTab.Visible = True
        Me.SoftCDLabelComboboxFSTab.DroppedDown = True
        Me.SoftCDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' The pair list has sixteen codes: the eleven the other tables offer plus P, PS, PD, PH and
    ''' xP.
    ''' </summary>
    Private Sub PairCDForcedTableLabelArrayHandler_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles PairCDForcedTableLabelArrayHandler.Click

        Me.PreviousObject = sender
        Me.PreviousGroup = PairCDGroupFSTab
        Me.PairCDGroupFSTab.Controls.Add(Me.PairCDLabelComboboxFSTab)
        Me.PairCDLabelComboboxFSTab.Items.Clear()
        Me.PairCDLabelComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "P", "PS", "PD", "PH", "xS", "xD", "xH", "xR", "xP"})
        Me.PairCDLabelComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedLabel).Location.X + 35, CType(sender, BJCAShared.IndexedLabel).Location.Y - 24)
        Me.PairCDLabelComboboxFSTab.Text = Constants.StratLongText(0)
        Me.PairCDLabelComboboxFSTab.Visible = True
        Me.PairCDLabelComboboxFSTab.DroppedDown = True
        Me.PairCDLabelComboboxFSTab.Focus()

    End Sub

    ''' <summary>
    ''' Applies the chosen strategy to a whole row. The code is found by a linear scan of
    ''' Constants.StratShortText, and the position of the matching string becomes the strategy
    ''' index. All ten cells in the row then get that index, its short text and its colour from
    ''' FormRules.ColorTable.
    ''' </summary>
    Private Sub HardTDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles HardTDLabelComboboxFSTab.SelectedIndexChanged

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        ' SelectedIndex is -1 when no item is chosen, for example right after the click handler
        ' clears the list. In that case no cell changes, but the ComboBox is still hidden.
        If Me.HardTDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.HardTDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            ' PreviousObject must be the IndexedLabel saved by a row-label click; its Index
            ' selects the first array dimension.
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.HardTDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.HardTDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.HardTDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.HardTDLabelComboboxFSTab.Visible = False
        ' Focus goes back to the container saved by the click handler, taking it off the
        ' now-hidden ComboBox.
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Has the same body as the SelectedIndexChanged handler. Its writes depend only on the
    ''' ComboBox text and PreviousObject, so when both events fire for one choice, the second run
    ''' rewrites the same values.
    ''' </summary>
    Private Sub HardTDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles HardTDLabelComboboxFSTab.DropDownClosed

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.HardTDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.HardTDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.HardTDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.HardTDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.HardTDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.HardTDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub


    ''' <summary>
    ''' Soft-total version: the chosen strategy fills the ten SoftTDForcedTableArray cells in the
    ''' row of the clicked label.
    ''' </summary>
    Private Sub SoftTDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SoftTDLabelComboboxFSTab.SelectedIndexChanged

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.SoftTDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.SoftTDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.SoftTDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.SoftTDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.SoftTDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.SoftTDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Runs when the soft-total list closes, with the same result as the selection handler above
    ''' for the same choice.
    ''' </summary>
    Private Sub SoftTDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SoftTDLabelComboboxFSTab.DropDownClosed

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.SoftTDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.SoftTDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.SoftTDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.SoftTDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.SoftTDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.SoftTDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Fills the ten cells of the hard two-card row whose index is the clicked label's running
    ''' count, from 0 to 40.
    ''' </summary>
    Private Sub HardCDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles HardCDLabelComboboxFSTab.SelectedIndexChanged

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.HardCDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.HardCDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.HardCDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.HardCDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.HardCDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.HardCDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Runs when the hard two-card list closes; if no item is selected, the row is left as it was.
    ''' </summary>
    Private Sub HardCDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles HardCDLabelComboboxFSTab.DropDownClosed

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.HardCDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.HardCDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.HardCDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.HardCDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.HardCDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.HardCDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Fills the ten cells of the soft two-card row, 0 to 8, of the clicked label.
    ''' </summary>
    Private Sub SoftCDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SoftCDLabelComboboxFSTab.SelectedIndexChanged

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.SoftCDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.SoftCDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.SoftCDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.SoftCDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.SoftCDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.SoftCDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Runs when the soft two-card list closes, with the same writes as the selection handler
    ''' above.
    ''' </summary>
    Private Sub SoftCDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SoftCDLabelComboboxFSTab.DropDownClosed

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.SoftCDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.SoftCDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.SoftCDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.SoftCDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.SoftCDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.SoftCDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Fills a pair row, 0 for A,A through 9 for T,T. Pair codes such as P or PS are looked up in
    ''' Constants.StratShortText in the same way as the others.
    ''' </summary>
    Private Sub PairCDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles PairCDLabelComboboxFSTab.SelectedIndexChanged

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.PairCDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.PairCDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.PairCDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.PairCDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.PairCDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.PairCDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub

    ''' <summary>
    ''' Runs when the pair list closes, repeating the selection handler's writes for the same
    ''' choice.
    ''' </summary>
    Private Sub PairCDLabelComboboxFSTab_DropDownClosed(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles PairCDLabelComboboxFSTab.DropDownClosed

        Dim StratIdx As Integer
        Dim RowIdx As Integer
        Dim ColIdx As Integer

        If Me.PairCDLabelComboboxFSTab.SelectedIndex > -1 Then
            For StratIdx = 0 To Constants.NumStrats - 1
                If Me.PairCDLabelComboboxFSTab.Text = Constants.StratShortText(StratIdx) Then Exit For
            Next
            RowIdx = CType(Me.PreviousObject, BJCAShared.IndexedLabel).Index
            For ColIdx = 0 To 9
                Me.PairCDForcedTableArray(RowIdx, ColIdx).Index = StratIdx
                Me.PairCDForcedTableArray(RowIdx, ColIdx).Text = Constants.StratShortText(StratIdx)
                Me.PairCDForcedTableArray(RowIdx, ColIdx).BackColor = FormRules.ColorTable.C(StratIdx)
            Next
        End If
        Me.PairCDLabelComboboxFSTab.Visible = False
        Me.PreviousGroup.Focus()

    End Sub


#End Region

#Region "  Subroutines to populate arrays of TextBoxes at form load "

    ''' <summary>
    ''' Builds 17 rows by 10 columns of read-only cells for hard totals 5 to 21, with row index =
    ''' total - 5. HardTDForcedTableArray must therefore be at least 17 by 10. FormRules must
    ''' already be set, because its colour table is read here.
    ''' </summary>
    Private Sub PopulateHardTDTable()
        Dim HardHandValueIdx As Integer
        Dim DealerCardIdx As Integer

        ' Populate the HardTDForcedTableArray with TextBoxes.
        For HardHandValueIdx = 5 To 21
            For DealerCardIdx = 0 To 9

                ' Create a new TextBox().
                Dim NewTextbox As New BJCAShared.IndexedTextBox

                ' Set up the TextBox() properties.
                NewTextbox.TextAlign = HorizontalAlignment.Center
                NewTextbox.Size = New Size(28, 20)
                NewTextbox.ReadOnly = True
                ' Every cell starts at StratBlank. Its text and colour are looked up from that
                ' same index, keeping the three in step as the ComboBox handlers also do.
                NewTextbox.Index = StratBlank
                NewTextbox.Text = Constants.StratShortText(NewTextbox.Index)
                NewTextbox.BackColor = FormRules.ColorTable.C(NewTextbox.Index)
                ' Each cell keeps its own row's total in Hand.Total.
                NewTextbox.Hand.Total = HardHandValueIdx

                ' Column 0 is drawn last. Columns 1 to 9 sit at x = 56, 84, ... 280, and column 0
                ' sits at x = 308, the next 28-pixel step. Rows are 24 apart from y = 48, so total
                ' 21 is at y = 48 + 16*24 = 432.
                If DealerCardIdx = 0 Then
                    NewTextbox.Location = New Point(48 + 20 + 200 + 40, 48 + (HardHandValueIdx - 5) * (24))
                Else
                    NewTextbox.Location = New Point(40 + 16 + (DealerCardIdx - 1) * (28), 48 + (HardHandValueIdx - 5) * (24))
                End If

                ' Add it to the Groupbox() and the array.
                Me.HardTDGroupFSTab.Controls.Add(NewTextbox)
                ' Total 5 goes to row 0 and total 21 to row 16; the ten cells of a row are the
                ' ones a single ComboBox choice overwrites.
                Me.HardTDForcedTableArray(HardHandValueIdx - 5, DealerCardIdx) = NewTextbox

                ' Add event-handler if TextBox is clicked.
                AddHandler NewTextbox.Click, AddressOf HardTDForcedTableArrayHandler_Click

            Next
        Next

    End Sub

#End Region

#End Region

End Class
