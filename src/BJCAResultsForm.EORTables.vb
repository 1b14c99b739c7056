' Builds and drives the end-of-round tables on the results form: read-only text-box grids with 15
' columns for hard totals 4 to 21 and soft totals 12 to 21, plus a row label for each total, all
' added hidden to TotalTabEORTab. The event handlers validate the typed hand into the shared
' EORHand, keep the exact-match and filter controls consistent with it, and then rebuild the views
' through LoadEORHandListForm or LoadEORHandForm. The grid and label arrays are declared without
' bounds, so they must already hold at least 18x15, 10x15, 18 and 10 slots before the populate
' routines write into them. ClearTotalEORForm needs both grids populated first.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " WINDOWS CLASS VARIABLE NAMES "

    ''' <summary>
    ''' Index 0 holds the label for hard total 4, up to index 17 for total 21.
    ''' </summary>
    Private HardEORLabelArray() As IndexedLabel
    ''' <summary>
    ''' Index 0 holds the label for soft total 12, up to index 9 for total 21.
    ''' </summary>
    Private SoftEORLabelArray() As IndexedLabel
    ''' <summary>
    ''' Row is the hard total minus 4; each row has 15 columns.
    ''' </summary>
    Private EORHardTotalArray(,) As IndexedTextBox
    ''' <summary>
    ''' Row is the soft total minus 12; each row has 15 columns.
    ''' </summary>
    Private EORSoftTotalArray(,) As IndexedTextBox

    Friend WithEvents HandBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents NCardLabelEORTab As System.Windows.Forms.Label
    Friend WithEvents SoftLabelEORTab As System.Windows.Forms.Label
    Friend WithEvents TotalLabelEORTab As System.Windows.Forms.Label
    Friend WithEvents TotalTabEORTab As System.Windows.Forms.TabPage

#End Region

#Region " END OF ROUND TAB CONTROLS FUNCTIONS "

    ''' <summary>
    ''' Accepts only A, 2 to 9 and T, with A and T in either case. An empty box passes the character
    ''' loop. A rejected hand clears the box, empties EORHand and cancels validation, so focus stays
    ''' on the box.
    ''' </summary>
    Private Sub HandBoxEORTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HandBoxEORTab.Validating
        Dim Card As String
        Dim CardIsValid As Boolean = True
        Dim Index As Integer
        For Index = 0 To HandBoxEORTab.Text.Length - 1
            Card = HandBoxEORTab.Text.Chars(Index)
            Select Case Card
                Case "A", "a", "2", "3", "4", "5", "6", "7", "8", "9", "T", "t"
                Case Else
                    CardIsValid = False
            End Select
        Next
        If CardIsValid Then
            ' EORHand is replaced only when every character is valid. A hand over 21 is still
            ' rejected afterwards.
            EORHand = GetStringHand(HandBoxEORTab.Text)
            If EORHand.Total > 21 Then
                CardIsValid = False
            End If
        End If
        If Not (CardIsValid) Then
            MsgBox("This is not a valid non-busted player hand.")
            HandBoxEORTab.Text = ""
            EORHand.Empty()
            e.Cancel = True
        End If
        ' Exact match needs at least two cards and a nonzero total. Unchecking here raises
        ' CheckedChanged, which runs its own refresh as well.
        If ExactMatchCheckEORTab.Checked And (EORHand.NumCards < 2 Or EORHand.Total = 0) Then
            ExactMatchCheckEORTab.Checked = False
        End If

        ' Runs after a rejection too, so the list reflects the emptied hand.
        LoadEORHandListForm()
    End Sub

    ''' <summary>
    ''' Applies the same rules as the hand box. A zero total unchecks silently; fewer than two cards
    ''' also shows a warning. Unchecking re-enters this handler, and the nested pass takes the
    ''' unchecked branch.
    ''' </summary>
    Private Sub ExactMatchCheckEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExactMatchCheckEORTab.CheckedChanged
        If EORHand.Total = 0 Then
            ExactMatchCheckEORTab.Checked = False
        ElseIf EORHand.NumCards < 2 Then
            MsgBox("The hand must have at least two card for an exact match.")
            ExactMatchCheckEORTab.Checked = False
        End If
        ' With exact match on, the hand itself defines the match, so the total, hard/soft and
        ' card-count filters are disabled.
        If ExactMatchCheckEORTab.Checked Then
            TotalLabelEORTab.Enabled = False
            TotalComboBoxEORTab.Enabled = False
            SoftLabelEORTab.Enabled = False
            EitherCheckEORTab.Enabled = False
            HardOnlyCheckEORTab.Enabled = False
            SoftOnlyCheckEORTab.Enabled = False
            NCardLabelEORTab.Enabled = False
            NCardsComboBoxEORTab.Enabled = False
            OrMoreCheckEORTab.Enabled = False
            OrLessCheckEORTab.Enabled = False
        Else
            TotalLabelEORTab.Enabled = True
            TotalComboBoxEORTab.Enabled = True
            SoftLabelEORTab.Enabled = True
            EitherCheckEORTab.Enabled = True
            ' While Either is checked, the hard-only and soft-only choices stay disabled.
            If EitherCheckEORTab.Checked Then
                HardOnlyCheckEORTab.Enabled = False
                SoftOnlyCheckEORTab.Enabled = False
            Else
                HardOnlyCheckEORTab.Enabled = True
                SoftOnlyCheckEORTab.Enabled = True
            End If
            NCardLabelEORTab.Enabled = True
            NCardsComboBoxEORTab.Enabled = True
            ' Index 0 disables and clears both Or options. Index 1 allows only Or More, and index
            ' 20 allows only Or Less. Every other index enables both and keeps their current
            ' checks.
            If NCardsComboBoxEORTab.SelectedIndex = 0 Then
                OrMoreCheckEORTab.Enabled = False
                OrLessCheckEORTab.Enabled = False
                OrMoreCheckEORTab.Checked = False
                OrLessCheckEORTab.Checked = False
            ElseIf NCardsComboBoxEORTab.SelectedIndex = 1 Then
                OrMoreCheckEORTab.Enabled = True
                OrLessCheckEORTab.Enabled = False
                OrLessCheckEORTab.Checked = False
            ElseIf NCardsComboBoxEORTab.SelectedIndex = 20 Then
                OrMoreCheckEORTab.Enabled = False
                OrLessCheckEORTab.Enabled = True
                OrMoreCheckEORTab.Checked = False
            Else
                OrMoreCheckEORTab.Enabled = True
                OrLessCheckEORTab.Enabled = True
            End If
        End If
        LoadEORHandListForm()
    End Sub

    Private Sub HandListBoxEORTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandListBoxEORTab.SelectedIndexChanged
        LoadEORHandForm()
    End Sub

    Private Sub UCComboBoxEORTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UCComboBoxEORTab.SelectedIndexChanged
        ' With the changed-only filter on, the list depends on this selection, so it is rebuilt
        ' before the single-hand view.
        If ChangedOnlyCheckBoxEORTab.Checked Then
            LoadEORHandListForm()
        End If
        LoadEORHandForm()
    End Sub

    Private Sub CardRemovedComboBoxEORTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CardRemovedComboBoxEORTab.SelectedIndexChanged
        LoadEORHandListForm()
    End Sub

    ''' <summary>
    ''' Creates 18x15 hidden boxes. Rows are 28 pixels apart starting at y 108. Columns form five
    ''' groups of three starting at x 32, 188, 344, 500 and 656, with 50 pixels per column inside a
    ''' group. For example, row 2, column 7 lands at x 344+50=394, y 108+56=164.
    ''' </summary>
    Private Sub PopulateHardEORTable()
        Dim Row, Column As Integer
        For Row = 0 To 17
            For Column = 0 To 14
                Dim NewHardTextBox As New IndexedTextBox
                NewHardTextBox.TextAlign = HorizontalAlignment.Center
                NewHardTextBox.ReadOnly = True
                NewHardTextBox.TabStop = False
                NewHardTextBox.Visible = False
                NewHardTextBox.Index = 0
                Select Case Column
                    Case 0, 1, 2
                        ' In the first group, columns 0 and 1 shift right one pixel and narrow to
                        ' 48. This gives spans 33 to 81 and 83 to 131, while column 2 covers 132
                        ' to 182.
                        If Column <> 2 Then
                            NewHardTextBox.Location = New Point(32 + Column * 50 + 1, 108 + Row * 28)
                            NewHardTextBox.Size = New System.Drawing.Size(48, 20)
                        Else
                            NewHardTextBox.Location = New Point(32 + Column * 50, 108 + Row * 28)
                            NewHardTextBox.Size = New System.Drawing.Size(50, 20)
                        End If
                    Case 3, 4, 5
                        NewHardTextBox.Location = New Point(188 + (Column - 3) * 50, 108 + Row * 28)
                        NewHardTextBox.Size = New System.Drawing.Size(50, 20)
                    Case 6, 7, 8
                        NewHardTextBox.Location = New Point(344 + (Column - 6) * 50, 108 + Row * 28)
                        NewHardTextBox.Size = New System.Drawing.Size(50, 20)
                    Case 9, 10, 11
                        NewHardTextBox.Location = New Point(500 + (Column - 9) * 50, 108 + Row * 28)
                        NewHardTextBox.Size = New System.Drawing.Size(50, 20)
                    Case 12, 13, 14
                        NewHardTextBox.Location = New Point(656 + (Column - 12) * 50, 108 + Row * 28)
                        NewHardTextBox.Size = New System.Drawing.Size(50, 20)
                End Select
                TotalTabEORTab.Controls.Add(NewHardTextBox)
                EORHardTotalArray(Row, Column) = NewHardTextBox
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same layout as the hard grid but with 10 rows. The soft cells take the same positions as the
    ''' first ten hard rows on the same tab page.
    ''' </summary>
    Private Sub PopulateSoftEORTable()
        Dim Row, Column As Integer
        For Row = 0 To 9
            For Column = 0 To 14
                Dim NewSoftTextBox As New IndexedTextBox
                NewSoftTextBox.TextAlign = HorizontalAlignment.Center
                NewSoftTextBox.ReadOnly = True
                NewSoftTextBox.TabStop = False
                NewSoftTextBox.Visible = False
                NewSoftTextBox.Index = 0
                Select Case Column
                    Case 0, 1, 2
                        If Column <> 2 Then
                            NewSoftTextBox.Location = New Point(32 + Column * 50 + 1, 108 + Row * 28)
                            NewSoftTextBox.Size = New System.Drawing.Size(48, 20)
                        Else
                            NewSoftTextBox.Location = New Point(32 + Column * 50, 108 + Row * 28)
                            NewSoftTextBox.Size = New System.Drawing.Size(50, 20)
                        End If
                    Case 3, 4, 5
                        NewSoftTextBox.Location = New Point(188 + (Column - 3) * 50, 108 + Row * 28)
                        NewSoftTextBox.Size = New System.Drawing.Size(50, 20)
                    Case 6, 7, 8
                        NewSoftTextBox.Location = New Point(344 + (Column - 6) * 50, 108 + Row * 28)
                        NewSoftTextBox.Size = New System.Drawing.Size(50, 20)
                    Case 9, 10, 11
                        NewSoftTextBox.Location = New Point(500 + (Column - 9) * 50, 108 + Row * 28)
                        NewSoftTextBox.Size = New System.Drawing.Size(50, 20)
                    Case 12, 13, 14
                        NewSoftTextBox.Location = New Point(656 + (Column - 12) * 50, 108 + Row * 28)
                        NewSoftTextBox.Size = New System.Drawing.Size(50, 20)
                End Select
                TotalTabEORTab.Controls.Add(NewSoftTextBox)
                EORSoftTotalArray(Row, Column) = NewSoftTextBox
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each label sits at x 0, 32 pixels wide, and shows its total. Index is the array slot, so
    ''' total 21 has Index 17 and y 108+17*28=584, level with grid row 17.
    ''' </summary>
    Private Sub PopulateHardEORLabels()
        Dim Index As Integer
        For Index = 4 To 21
            Dim NewHardLabel As New IndexedLabel
            NewHardLabel.TextAlign = ContentAlignment.TopCenter
            NewHardLabel.Size = New System.Drawing.Size(32, 20)
            NewHardLabel.Location = New Point(0, 108 + (Index - 4) * 28)
            NewHardLabel.Visible = False
            NewHardLabel.Text = Index
            NewHardLabel.Index = Index - 4
            TotalTabEORTab.Controls.Add(NewHardLabel)
            HardEORLabelArray(Index - 4) = NewHardLabel
        Next
    End Sub

    ''' <summary>
    ''' Soft labels for 12 to 21 take the same y positions as hard rows 0 to 9.
    ''' </summary>
    Private Sub PopulateSoftEORLabels()
        Dim Index As Integer
        For Index = 12 To 21
            Dim NewSoftLabel As New IndexedLabel
            NewSoftLabel.TextAlign = ContentAlignment.TopCenter
            NewSoftLabel.Size = New System.Drawing.Size(32, 20)
            NewSoftLabel.Location = New Point(0, 108 + (Index - 12) * 28)
            NewSoftLabel.Visible = False
            NewSoftLabel.Text = Index
            NewSoftLabel.Index = Index - 12
            TotalTabEORTab.Controls.Add(NewSoftLabel)
            SoftEORLabelArray(Index - 12) = NewSoftLabel
        Next
    End Sub

    ''' <summary>
    ''' Loops over the totals themselves and subtracts each table's offset to reach the array row.
    ''' Every cell of both grids is passed to FillNumberTextBox with the value 0.
    ''' </summary>
    Private Sub ClearTotalEORForm()
        Dim Row, Column As Integer
        For Row = 4 To 21
            For Column = 0 To 14
                FillNumberTextBox(EORHardTotalArray(Row - 4, Column), 0, 13, False, True, False)
            Next
        Next
        For Row = 12 To 21
            For Column = 0 To 14
                FillNumberTextBox(EORSoftTotalArray(Row - 12, Column), 0, 13, False, True, False)
            Next
        Next
    End Sub

#End Region

End Class
