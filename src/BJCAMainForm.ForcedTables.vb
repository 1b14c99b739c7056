' Builds and edits the forced strategy grids on the form. There are five tables of read-only
' indexed text boxes, and each cell holds a strategy index whose short text and colour it shows.
' The Populate methods create the cells, place them in their containers, store them in the
' matching two-dimensional arrays and wire each cell's Click to a per-table handler. A click
' records the cell in PreviousObject and its container in PreviousGroup, then moves the one shared
' combo box beside the cell and drops its list open. Choosing an item or closing the list writes
' the strategy back through PreviousObject, hides the box and refocuses PreviousGroup, while the
' row label boxes fill all ten cells of a soft or pair row at once and ClearForcedTables resets
' everything to StratBlank.
Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The target of the next combo box choice, set by every cell click handler. Because it is
    ''' typed Object, the shared box's handlers reach its Index, Text and BackColor by late binding,
    ''' while the row handlers cast it to IndexedLabel and use its Index as the row.
    ''' </summary>
    Dim PreviousObject As Object
    ''' <summary>
    ''' The container that gets focus back once a combo box is hidden, so focus does not stay on a
    ''' hidden control.
    ''' </summary>
    Dim PreviousGroup As Object
  ''' <summary>
  ''' Cells of the hard total table, at row I - 5 for totals 5 to 21 and columns 0 to 9. The other
  ''' arrays use the same row-then-column shape.
  ''' </summary>
  Dim HardTDForcedTableArray(,) As BJCAShared.IndexedTextBox
  Dim SoftTDForcedTableArray(,) As BJCAShared.IndexedTextBox
  ''' <summary>
  ''' The hard two-card table has 36 rows, one per unequal card pair. Rows 0 to 17 are drawn in the
  ''' left block and rows 18 to 35 in the right block.
  ''' </summary>
  Dim HardCDForcedTableArray(,) As BJCAShared.IndexedTextBox
  Dim SoftCDForcedTableArray(,) As BJCAShared.IndexedTextBox
  ''' <summary>
  ''' Pair table, with rows 0 to 9 for two of card 1 through two of card 10.
  ''' </summary>
  Dim PairCDForcedTableArray(,) As BJCAShared.IndexedTextBox

#Region " Windows Form Designer generated code "

  Friend WithEvents HardCDTabFSTab As System.Windows.Forms.TabPage
  Friend WithEvents PairCDGroupFSTab As System.Windows.Forms.GroupBox
  Friend WithEvents SoftCDGroupFSTab As System.Windows.Forms.GroupBox
  ''' <summary>
  ''' A single combo box shared by every cell of all five tables. Each click handler reparents it
  ''' into the clicked cell's container before showing it.
  ''' </summary>
  Friend WithEvents ForcedTableComboboxFSTab As System.Windows.Forms.ComboBox
  Friend WithEvents SoftTDGroupFSTab As System.Windows.Forms.GroupBox
  Friend WithEvents HardTDGroupFSTab As System.Windows.Forms.GroupBox
  Friend WithEvents PairCDLabelComboboxFSTab As System.Windows.Forms.ComboBox
  Friend WithEvents SoftCDLabelComboboxFSTab As System.Windows.Forms.ComboBox
#End Region

    ''' <summary>
    ''' Applies one strategy to a whole soft two-card row. The chosen short text is turned back into
    ''' its strategy index, and that index, its text and its colour are written to all ten cells of
    ''' row J.
    ''' </summary>
    Private Sub SoftCDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftCDLabelComboboxFSTab.SelectedIndexChanged
        If SoftCDLabelComboboxFSTab.SelectedIndex > -1 Then
            Dim I As Integer
            For I = 0 To Constants.NumStrats - 1
                If SoftCDLabelComboboxFSTab.Text = Constants.StratShortText(I) Then
                    Exit For
                End If
            Next

            Dim J As Integer, K As Integer
            ' The row number is the Index of the object held in PreviousObject, read as an
            ' IndexedLabel.
            J = CType(PreviousObject, BJCAShared.IndexedLabel).Index
            For K = 0 To 9
                SoftCDForcedTableArray(J, K).Index = I
                SoftCDForcedTableArray(J, K).Text = Constants.StratShortText(I)
                SoftCDForcedTableArray(J, K).BackColor = FormRules.ColorTable.C(I)
            Next K
        End If
        ' The box is hidden even when SelectedIndex is -1, so a list dismissed without a choice
        ' leaves the row as it was.
        SoftCDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    Private Sub SoftCDLabelComboboxFSTab_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftCDLabelComboboxFSTab.DropDownClosed
        ' Closing the list while an item is selected applies that item and hides the box,
        ' just as a selection change does.
        If SoftCDLabelComboboxFSTab.SelectedIndex > -1 Then
            Dim I As Integer
            For I = 0 To Constants.NumStrats - 1
                If SoftCDLabelComboboxFSTab.Text = Constants.StratShortText(I) Then
                    Exit For
                End If
            Next

            Dim J As Integer, K As Integer
            J = CType(PreviousObject, BJCAShared.IndexedLabel).Index
            For K = 0 To 9
                SoftCDForcedTableArray(J, K).Index = I
                SoftCDForcedTableArray(J, K).Text = Constants.StratShortText(I)
                SoftCDForcedTableArray(J, K).BackColor = FormRules.ColorTable.C(I)
            Next K
        End If
        SoftCDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Does the same row-wide apply as the soft row handler, aimed at PairCDForcedTableArray and
    ''' using the same short text search.
    ''' </summary>
    Private Sub PairCDLabelComboboxFSTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PairCDLabelComboboxFSTab.SelectedIndexChanged
        If PairCDLabelComboboxFSTab.SelectedIndex > -1 Then
            Dim I As Integer

            For I = 0 To Constants.NumStrats - 1
                If PairCDLabelComboboxFSTab.Text = Constants.StratShortText(I) Then
                    Exit For
                End If
            Next

            Dim J As Integer, K As Integer
            J = CType(PreviousObject, BJCAShared.IndexedLabel).Index
            For K = 0 To 9
                PairCDForcedTableArray(J, K).Index = I
                PairCDForcedTableArray(J, K).Text = Constants.StratShortText(I)
                PairCDForcedTableArray(J, K).BackColor = FormRules.ColorTable.C(I)
            Next K
        End If
        PairCDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Closing the pair list while an item is selected applies it exactly as a selection change
    ''' does.
    ''' </summary>
    Private Sub PairCDLabelComboboxFSTab_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PairCDLabelComboboxFSTab.DropDownClosed
        If PairCDLabelComboboxFSTab.SelectedIndex > -1 Then
            Dim I As Integer

            For I = 0 To Constants.NumStrats - 1
                If PairCDLabelComboboxFSTab.Text = Constants.StratShortText(I) Then
                    Exit For
                End If
            Next

            Dim J As Integer, K As Integer
            J = CType(PreviousObject, BJCAShared.IndexedLabel).Index
            For K = 0 To 9
                PairCDForcedTableArray(J, K).Index = I
                PairCDForcedTableArray(J, K).Text = Constants.StratShortText(I)
                PairCDForcedTableArray(J, K).BackColor = FormRules.ColorTable.C(I)
            Next K
        End If
        PairCDLabelComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Builds 17 rows by 10 columns of blank cells for hard totals 5 to 21 and tags each cell's
    ''' hand with its total. For example, total 12 goes to array row 7, drawn at y = 48 + 7 * 24 =
    ''' 216.
    ''' </summary>
    Private Sub PopulateHardTDTable()
        Dim I As Integer
        Dim J As Integer
        Dim TempIndexedTextBox As BJCAShared.IndexedTextBox

        For I = 5 To 21
            For J = 0 To 9
                TempIndexedTextBox = New BJCAShared.IndexedTextBox
                TempIndexedTextBox.TextAlign = HorizontalAlignment.Center
                TempIndexedTextBox.Size = New Size(28, 20)
                TempIndexedTextBox.ReadOnly = True
                ' Every new cell starts as StratBlank, and its text and colour come from that same
                ' index so the three always agree.
                TempIndexedTextBox.Index = StratBlank
                TempIndexedTextBox.Text = Constants.StratShortText(TempIndexedTextBox.Index)
                TempIndexedTextBox.BackColor = FormRules.ColorTable.C(TempIndexedTextBox.Index)

                TempIndexedTextBox.Hand.Total = I
                ' Column 0 sits at x 308, right after column 9 at 56 + 8 * 28 = 280. Columns 1 to
                ' 9 therefore read left to right, and column 0 comes last.
                If J = 0 Then
                    TempIndexedTextBox.Location = New Point(308, 48 + (I - 5) * 24)
                Else
                    TempIndexedTextBox.Location = New Point(56 + (J - 1) * 28, 48 + (I - 5) * 24)
                End If

                HardTDGroupFSTab.Controls.Add(TempIndexedTextBox)
                HardTDForcedTableArray(I - 5, J) = TempIndexedTextBox

                ' The handler is attached here because the cells exist only at run time.
                AddHandler TempIndexedTextBox.Click, AddressOf Me.HardTDForcedTableArrayHandler_Click
            Next J
        Next I
    End Sub

    ''' <summary>
    ''' Builds the same kind of grid for soft totals 13 to 21, with 9 rows at row I - 13. Each hand
    ''' is flagged Soft as well as given its total.
    ''' </summary>
    Private Sub PopulateSoftTDTable()
        Dim I As Integer
        Dim J As Integer
        Dim TempIndexedTextBox As BJCAShared.IndexedTextBox

        For I = 13 To 21
            For J = 0 To 9
                TempIndexedTextBox = New BJCAShared.IndexedTextBox
                TempIndexedTextBox.TextAlign = HorizontalAlignment.Center
                TempIndexedTextBox.Size = New Size(28, 20)
                TempIndexedTextBox.ReadOnly = True
                TempIndexedTextBox.Index = StratBlank
                TempIndexedTextBox.Text = Constants.StratShortText(TempIndexedTextBox.Index)
                TempIndexedTextBox.BackColor = FormRules.ColorTable.C(TempIndexedTextBox.Index)

                TempIndexedTextBox.Hand.Total = I
                TempIndexedTextBox.Hand.Soft = True
                If J = 0 Then
                    TempIndexedTextBox.Location = New Point(308, 48 + (I - 13) * 24)
                Else
                    TempIndexedTextBox.Location = New Point(56 + (J - 1) * 28, 48 + (I - 13) * 24)
                End If

                SoftTDGroupFSTab.Controls.Add(TempIndexedTextBox)
                SoftTDForcedTableArray(I - 13, J) = TempIndexedTextBox

                AddHandler TempIndexedTextBox.Click, AddressOf Me.SoftTDForcedTableArrayHandler_Click
            Next J
        Next I
    End Sub

    ''' <summary>
    ''' Builds the 36 two-card hard rows in two blocks of 18. Each cell's hand gets its two cards
    ''' rather than a plain total.
    ''' </summary>
    Private Sub PopulateHardCDTable()
        Dim I As Integer, J As Integer, XLoc As Integer, LowCard As Integer, TempIndexedTextBox As BJCAShared.IndexedTextBox

        XLoc = 88
        I = 0

        ' Each total J from 5 to 19 is split into two different card values, LowCard below
        ' HighCard, with HighCard never above 10. Below 13 the low card starts at 2; from 13 up it
        ' starts at J - 10, so J = 15 gives rows (5,10), (6,9), (7,8). Equal cards are never made,
        ' and the loop yields 36 rows in all.
        For J = 5 To 19
            If J < 13 Then
                LowCard = 2
            Else
                LowCard = J - 10
            End If

            Dim HighCard As Integer

            HighCard = J - LowCard

            ' Do ... Loop While tests after the body, so each total yields at least its first
            ' pair. The loop then steps the two cards toward each other and stops before they meet
            ' or cross.
            Do
                For K As Integer = 0 To 9
                    TempIndexedTextBox = New BJCAShared.IndexedTextBox

                    If I = 18 Then
                        I = I - 18
                        XLoc = 504
                    End If
                    TempIndexedTextBox.TextAlign = HorizontalAlignment.Center
                    TempIndexedTextBox.Size = New Size(28, 20)
                    TempIndexedTextBox.ReadOnly = True
                    TempIndexedTextBox.Index = StratBlank
                    TempIndexedTextBox.Text = Constants.StratShortText(TempIndexedTextBox.Index)
                    TempIndexedTextBox.BackColor = FormRules.ColorTable.C(TempIndexedTextBox.Index)

                    ' Sets a count of one for each of the two card values, then asks the hand to
                    ' update its total from them.
                    TempIndexedTextBox.Hand.Cards(LowCard) = 1
                    TempIndexedTextBox.Hand.Cards(HighCard) = 1
                    TempIndexedTextBox.Hand.UpdateTotal()

                    If K = 0 Then
                        ' Column 0 is drawn to the right of columns 1 to 9: column 9 sits at XLoc
                        ' + 224 and column 0 one cell further, at XLoc + 252.
                        TempIndexedTextBox.Location = New Point(XLoc + 252, 40 + I * 24)
                    Else
                        TempIndexedTextBox.Location = New Point(XLoc + (K - 1) * 28, 40 + I * 24)
                    End If

                    HardCDTabFSTab.Controls.Add(TempIndexedTextBox)

                    ' XLoc tells which block is being filled. Left rows are stored at I, and right
                    ' rows at I + 18, so the 4 and 8 pair lands in array row 18.
                    If XLoc = 88 Then
                        HardCDForcedTableArray(I, K) = TempIndexedTextBox
                    Else
                        HardCDForcedTableArray(I + 18, K) = TempIndexedTextBox
                    End If
                    AddHandler TempIndexedTextBox.Click, AddressOf Me.HardCDForcedTableArrayHandler_Click
                Next K

                I = I + 1
                LowCard = LowCard + 1
                HighCard = HighCard - 1
            Loop While LowCard < HighCard
        Next J
    End Sub

    ''' <summary>
    ''' Builds the soft and pair two-card tables, giving each cell's hand its actual cards and then
    ''' updating the total.
    ''' </summary>
    Private Sub PopulateSoftPairCDTables()
        Dim I As Integer, J As Integer, TempIndexedTextBox As BJCAShared.IndexedTextBox

        'Populate SoftCD Table
        For I = 13 To 21
            For J = 0 To 9
                TempIndexedTextBox = New BJCAShared.IndexedTextBox
                TempIndexedTextBox.TextAlign = HorizontalAlignment.Center
                TempIndexedTextBox.Size = New Size(28, 20)
                TempIndexedTextBox.ReadOnly = True
                TempIndexedTextBox.Index = StratBlank
                TempIndexedTextBox.Text = Constants.StratShortText(TempIndexedTextBox.Index)
                TempIndexedTextBox.BackColor = FormRules.ColorTable.C(TempIndexedTextBox.Index)

                TempIndexedTextBox.Hand.Cards(1) = 1
                TempIndexedTextBox.Hand.Cards(I - 11) = 1
                TempIndexedTextBox.Hand.UpdateTotal()

                If J = 0 Then
                    TempIndexedTextBox.Location = New Point(308, 48 + (I - 13) * 24)
                Else
                    TempIndexedTextBox.Location = New Point(56 + (J - 1) * 28, 48 + (I - 13) * 24)
                End If

                SoftCDGroupFSTab.Controls.Add(TempIndexedTextBox)
                SoftCDForcedTableArray(I - 13, J) = TempIndexedTextBox

                AddHandler TempIndexedTextBox.Click, AddressOf Me.SoftCDForcedTableArrayHandler_Click
            Next J
        Next I

        'Populate PairCD Table
        For I = 1 To 10
            For J = 0 To 9
                TempIndexedTextBox = New BJCAShared.IndexedTextBox
                TempIndexedTextBox.TextAlign = HorizontalAlignment.Center
                TempIndexedTextBox.Size = New Size(28, 20)
                TempIndexedTextBox.ReadOnly = True
                TempIndexedTextBox.Index = StratBlank
                TempIndexedTextBox.Text = Constants.StratShortText(TempIndexedTextBox.Index)
                TempIndexedTextBox.BackColor = FormRules.ColorTable.C(TempIndexedTextBox.Index)

                ' Gives the hand two of card I, so row 1 holds two 1s and row 10 holds two 10s,
                ' stored at array row I - 1.
                TempIndexedTextBox.Hand.Cards(I) = 2
                TempIndexedTextBox.Hand.UpdateTotal()

                If J = 0 Then
                    TempIndexedTextBox.Location = New Point(308, 48 + (I - 1) * 24)
                Else
                    TempIndexedTextBox.Location = New Point(56 + (J - 1) * 28, 48 + (I - 1) * 24)
                End If

                PairCDGroupFSTab.Controls.Add(TempIndexedTextBox)
                PairCDForcedTableArray(I - 1, J) = TempIndexedTextBox

                AddHandler TempIndexedTextBox.Click, AddressOf Me.PairCDForcedTableArrayHandler_Click
            Next J
        Next I
    End Sub

    ''' <summary>
    ''' Remembers the clicked cell and its group, moves the shared box into that group and loads the
    ''' strategy list offered for hard totals.
    ''' </summary>
    Private Sub HardTDForcedTableArrayHandler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HardTDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = HardTDGroupFSTab
        HardTDGroupFSTab.Controls.Add(ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ' The box is placed 24 px right of and 21 px above the cell, in the coordinates of the
        ' group it was just added to.
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)
        ' Preloads the box with the long text of the cell's current strategy index before the list
        ' opens.
        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ' Opening the list at once lets a single further click choose a strategy, after which
        ' DropDownClosed hides the box.
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()
    End Sub

    ''' <summary>
    ''' Works like the hard total handler, with the soft total group as the container.
    ''' </summary>
    Private Sub SoftTDForcedTableArrayHandler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftTDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = SoftTDGroupFSTab
        SoftTDGroupFSTab.Controls.Add(ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)
        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()
    End Sub

    ''' <summary>
    ''' For the hard two-card table the container is the tab page itself, because those cells were
    ''' added to HardCDTabFSTab.
    ''' </summary>
    Private Sub HardCDForcedTableArrayHandler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HardCDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = HardCDTabFSTab
        HardCDTabFSTab.Controls.Add(ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)
        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()
    End Sub

    ''' <summary>
    ''' Works like the other cell handlers, with the soft two-card group as the container.
    ''' </summary>
    Private Sub SoftCDForcedTableArrayHandler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftCDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = SoftCDGroupFSTab
        SoftCDGroupFSTab.Controls.Add(ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "xS", "xD", "xH", "xR"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)
        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()
    End Sub

    ''' <summary>
    ''' Pair cells get a longer list that adds the P entries and xP to the choices the other tables
    ''' offer.
    ''' </summary>
    Private Sub PairCDForcedTableArrayHandler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PairCDForcedTableArrayHandler.Click
        PreviousObject = sender
        PreviousGroup = PairCDGroupFSTab
        PairCDGroupFSTab.Controls.Add(ForcedTableComboboxFSTab)
        ForcedTableComboboxFSTab.Items.Clear()
        ForcedTableComboboxFSTab.Items.AddRange(New Object() {"--", "S", "D", "DS", "H", "R", "RS", "P", "PS", "PD", "PH", "xS", "xD", "xH", "xR", "xP"})
        ForcedTableComboboxFSTab.Location = New Point(CType(sender, BJCAShared.IndexedTextBox).Location.X + 24, CType(sender, BJCAShared.IndexedTextBox).Location.Y - 21)
        ForcedTableComboboxFSTab.Text = Constants.StratLongText(CType(sender, BJCAShared.IndexedTextBox).Index)
        ForcedTableComboboxFSTab.Visible = True
        ForcedTableComboboxFSTab.DroppedDown = True
        ForcedTableComboboxFSTab.Focus()
    End Sub

    ''' <summary>
    ''' Writes the chosen strategy into the single cell held in PreviousObject. The short text is
    ''' searched for its index, then Index, Text and BackColor are set together so the cell shows
    ''' what it stores.
    ''' </summary>
    Private Sub ForcedTableComboboxFSTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedTableComboboxFSTab.SelectedIndexChanged
        If ForcedTableComboboxFSTab.SelectedIndex > -1 Then
            Dim I As Integer
            For I = 0 To Constants.NumStrats - 1
                If ForcedTableComboboxFSTab.Text = Constants.StratShortText(I) Then
                    Exit For
                End If
            Next

            ' These late-bound calls on the Object field reach whichever cell the last click
            ' handler stored.
            PreviousObject.Index = I
            PreviousObject.Text = Constants.StratShortText(I)
            PreviousObject.BackColor = FormRules.ColorTable.C(I)
        End If
        ' The box is hidden and focus returns to the group whether or not an item was chosen.
        ForcedTableComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Runs on every list close, so a clicked item is applied here even if the selection event
    ''' already applied it. Applying it twice gives the same cell values.
    ''' </summary>
    Private Sub ForcedTableComboboxFSTab_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedTableComboboxFSTab.DropDownClosed
        If ForcedTableComboboxFSTab.SelectedIndex > -1 Then
            Dim I As Integer
            For I = 0 To Constants.NumStrats - 1
                If ForcedTableComboboxFSTab.Text = Constants.StratShortText(I) Then
                    Exit For
                End If
            Next

            PreviousObject.Index = I
            PreviousObject.Text = Constants.StratShortText(I)
            PreviousObject.BackColor = FormRules.ColorTable.C(I)
        End If
        ForcedTableComboboxFSTab.Visible = False
        PreviousGroup.Focus()
    End Sub

    ''' <summary>
    ''' Clears the tables only after the user answers Yes. Answering No leaves every table as it is.
    ''' </summary>
    Private Sub ClearForcedTablesButtonFSTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearForcedTablesButtonFSTab.Click
        If MsgBox("Are you sure you would like to clear the Forced Strategy Tables?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ClearForcedTables()
        End If
    End Sub

    ''' <summary>
    ''' Resets every cell of all five tables to StratBlank. The row bounds 16, 35, 8 and 9 match the
    ''' 17, 36, 9 and 10 rows the Populate methods create.
    ''' </summary>
    Private Sub ClearForcedTables()
        Dim I As Integer, J As Integer
        For J = 0 To 9
            For I = 0 To 16
                HardTDForcedTableArray(I, J).Index = StratBlank
                HardTDForcedTableArray(I, J).Text = Constants.StratShortText(StratBlank)
                HardTDForcedTableArray(I, J).BackColor = FormRules.ColorTable.C(StratBlank)

            Next I

            For I = 0 To 35
                HardCDForcedTableArray(I, J).Index = StratBlank
                HardCDForcedTableArray(I, J).Text = Constants.StratShortText(StratBlank)
                HardCDForcedTableArray(I, J).BackColor = FormRules.ColorTable.C(StratBlank)
            Next I

            ' The soft total and soft two-card tables share this loop because both have 9 rows.
            For I = 0 To 8
                SoftTDForcedTableArray(I, J).Index = StratBlank
                SoftTDForcedTableArray(I, J).Text = Constants.StratShortText(StratBlank)
                SoftTDForcedTableArray(I, J).BackColor = FormRules.ColorTable.C(StratBlank)

                SoftCDForcedTableArray(I, J).Index = StratBlank
                SoftCDForcedTableArray(I, J).Text = Constants.StratShortText(StratBlank)
                SoftCDForcedTableArray(I, J).BackColor = FormRules.ColorTable.C(StratBlank)
            Next I

            For I = 0 To 9
                PairCDForcedTableArray(I, J).Index = StratBlank
                PairCDForcedTableArray(I, J).Text = Constants.StratShortText(StratBlank)
                PairCDForcedTableArray(I, J).BackColor = FormRules.ColorTable.C(StratBlank)
            Next I
        Next J
    End Sub
End Class
