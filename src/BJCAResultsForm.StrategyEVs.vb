Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PreviousObject holds the last clicked cell and PreviousGroup the container it was clicked
    ''' in. PreviousGroup stays Nothing until a strategy cell has been clicked.
    ''' </summary>
    Private PreviousObject, PreviousGroup As Object

    ''' <summary>
    ''' The strategy arrays must be allocated and filled with cells before they are cleared.
    ''' SuitedHandEVsArray must be dimensioned to at least (5, 3) before PopulateSuitedHandTable
    ''' runs.
    ''' </summary>
    Private SuitedHandEVsArray(,) As BJCAShared.IndexedTextBox

    Friend WithEvents HardSoftTDTabSTab As System.Windows.Forms.TabPage
    Friend WithEvents SoftPairsCDTabSTab As System.Windows.Forms.TabPage
    Friend WithEvents StratTabControlSTab As System.Windows.Forms.TabControl
    Friend WithEvents EVsBoxSTab As System.Windows.Forms.GroupBox
    Friend WithEvents HandDetailsGroupSTab As System.Windows.Forms.GroupBox
    Friend WithEvents NonSuitedProbDetailsBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents ProbDetailsBoxSTab As System.Windows.Forms.TextBox

#Region "Clear Form/Strategy Tables"

    'This subroutine is used to clear the information in the strategy tables on the Results form.
    Private Sub ClearFormStrategyTables()
        Dim I, J As Integer

        ' Hard totals 4 to 21 map to rows 0 to 17 by subtracting 4, so total 4 is row 0 and total
        ' 21 is row 17. The array needs at least 18 rows and 10 columns, one per dealer card.
        For I = 4 To 21
            For J = 0 To 9

                ' Every cell is set back to entry 0 of the text table and the colour table, and
                ' its Index is reset to 0 along with them.
                HardTDStratTableArray(I - 4, J).Text = Constants.StratShortText(StratBlank)
                HardTDStratTableArray(I - 4, J).BackColor = Results.ColorTable.C(StratBlank)
                HardTDStratTableArray(I - 4, J).Index = StratBlank

            Next J
        Next I

        ' Soft totals 12 to 21 map to rows 0 to 9.
        For I = 12 To 21
            For J = 0 To 9

                SoftTDStratTableArray(I - 12, J).Text = Constants.StratShortText(StratBlank)
                SoftTDStratTableArray(I - 12, J).BackColor = Results.ColorTable.C(StratBlank)
                SoftTDStratTableArray(I - 12, J).Index = StratBlank

            Next J
        Next I

        ' This table is indexed by row directly from 0 to 35, with no offset, so it needs 36 rows.
        For I = 0 To 35
            For J = 0 To 9

                HardCDStratTableArray(I, J).Text = Constants.StratShortText(StratBlank)
                HardCDStratTableArray(I, J).BackColor = Results.ColorTable.C(StratBlank)
                HardCDStratTableArray(I, J).Index = StratBlank

            Next J
        Next I

        ' Soft totals 13 to 21 map to rows 0 to 8, so this table has one row fewer than the soft
        ' TD table.
        For I = 13 To 21
            For J = 0 To 9

                SoftCDStratTableArray(I - 13, J).Text = Constants.StratShortText(StratBlank)
                SoftCDStratTableArray(I - 13, J).BackColor = Results.ColorTable.C(StratBlank)
                SoftCDStratTableArray(I - 13, J).Index = StratBlank

            Next J
        Next I

        ' Pair values 1 to 10 map to rows 0 to 9.
        For I = 1 To 10
            For J = 0 To 9

                PairCDStratTableArray(I - 1, J).Text = Constants.StratShortText(StratBlank)
                PairCDStratTableArray(I - 1, J).BackColor = Results.ColorTable.C(StratBlank)
                PairCDStratTableArray(I - 1, J).Index = StratBlank

            Next J
        Next I
    End Sub

#End Region

#Region "Event Handlers for Hand EVs Boxes"

    'This subroutine is executed when the user clicks on a possible hand cell
    '(denoted by a colored box) in the strategy table then brings up a EV details
    '(probability and the EV of each play) at that point.
    Private Sub HardTDStratTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardTDStratTableArrayHandler.Click

        'Save the identity of the particular textbox in the strategy table that was
        'clicked such that the subroutine (LoadEVsBox) can use this information to
        'duplicate the information present in the table at this point.

        PreviousObject = sender  'Save the identity of the sender.
        ' When the box is hidden by a tab change or a group Enter, focus is sent back to this
        ' group.
        PreviousGroup = Me.HardTDGroupSTab

        ' A single EVsBoxSTab is shared by all tables. Adding it to a tab page takes it off the
        ' page that held it before, and its Location is then measured in this page's coordinates.
        ' Every handler reads the radio buttons on the hard/soft TD tab to choose the result set.
        ' If none of TD, TC or CD is checked, Forced is used.
        Me.HardSoftTDTabSTab.Controls.Add(Me.EVsBoxSTab)   'Add EVsBox to this tab

        'Next, the EVsBox needs to be made visible (i.e. if it is not already).
        'At the same time, the text contained in the particular textbox in the current
        'strategy table that was clicked needs to be copied into this box.

        If Me.TDButtonTDHardSoftTab.Checked = True Then
            'If TD button is checked.

            LoadEVsBox(Results.TD, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.TCButtonTDHardSoftTab.Checked = True Then
            'If TC button is checked.

            LoadEVsBox(Results.TC, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.CDButtonTDHardSoftTab.Checked = True Then
            'If CD button is checked.

            LoadEVsBox(Results.Opt, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        Else
            'If Forced button is checked.

            LoadEVsBox(Results.Forced, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        End If

        'Next, the display of the EVsBox must be adjusted dependent on two possibilities:
        'the proposed moved EVsBox is within the viewing window or not.  If the EVsBox is
        'within the EVsBox is not fully visible on the viewing window, then the display
        'must be adjusted accordingly.  This means that the EVsBox display must be adjusted
        'such that it is fully visible.

        Dim X, Y As Integer

        'New Y coordinate is:
        'The location of the HardTDGroupSTab + the location of the cell in the strategy table
        'that was clicked - 4

        X = Me.HardTDGroupSTab.Location.X + CType(sender, BJCAShared.IndexedTextBox).Location.X + 24
        ' The cell's Location is relative to its group box, so the group's Location is added to
        ' get tab page coordinates. For example, a group at (8, 40) and a cell at (100, 60) give X
        ' = 132 and Y = 96. The +24 puts the box to the right of the cell, and the -4 lifts it
        ' slightly above the cell's top.
        Y = Me.HardTDGroupSTab.Location.Y + CType(sender, BJCAShared.IndexedTextBox).Location.Y - 4

        'Adjust X if the boundary of StratTabControlSTab is exceeded.
        If (X + Me.EVsBoxSTab.Size.Width) > Me.StratTabControlSTab.Size.Width Then

            ' If the box would run past the tab control's width, it is moved left by its own width
            ' plus the cell's width. For example, X = 500 with a 200-wide box and a 40-wide cell
            ' becomes 260.
            X = X - (Me.EVsBoxSTab.Size.Width + CType(sender, BJCAShared.IndexedTextBox).Size.Width)

        End If

        'Adjust Y if the boundary of StratTabControlSTab is exceeded'.
        If (Y + Me.EVsBoxSTab.Size.Height) > (Me.StratTabControlSTab.Size.Height - 24) Then

            ' This moves the box up so that its bottom edge lines up with the bottom of the cell.
            ' For example, a cell at Y 300 with height 20 and a box of height 120 starts at Y 296
            ' and moves to 200, ending at 320. This table keeps a 24-pixel margin from the tab
            ' control's height, where the other tables use 16.
            Y = Y - ((Me.EVsBoxSTab.Size.Height - CType(sender, BJCAShared.IndexedTextBox).Size.Height) - 4)

        End If

        'Make the proposed position of the EVsBox the same as its new position.
        Me.EVsBoxSTab.Location = New Point(X, Y)
        'Then, make it visible, and ensure that it appears on top of any other components
        'that it may overlap.  Then focus on this groupbox.

        Me.EVsBoxSTab.Visible = True
        ' A control just added to a collection sits behind its existing siblings. Without this
        ' call the table cells could draw over the box.
        Me.EVsBoxSTab.BringToFront()
        ' Focus moves onto the box and out of the strategy group. Entering the group again then
        ' raises its Enter handler, which hides the box.
        Me.EVsBoxSTab.Focus()

    End Sub

    'This subroutine is executed when the user clicks on a possible hand cell
    '(denoted by a colored box) in the strategy table then brings up a EV details
    '(probability and the EV of each play) at that point.
    Private Sub SoftTDStratTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftTDStratTableArrayHandler.Click

        'Save the identity of the particular textbox in the strategy table that was
        'clicked such that the subroutine (LoadEVsBox) can use this information to
        'duplicate the information present in the table at this point.

        PreviousObject = sender  'Save the identity of the sender.
        ' The soft TD cells share the hard/soft TD tab page with the hard TD cells, so the box is
        ' placed on the same page.
        PreviousGroup = Me.SoftTDGroupSTab

        Me.HardSoftTDTabSTab.Controls.Add(Me.EVsBoxSTab)   'Add EVsBox to this tab

        'Next, the EVsBox needs to be made visible (i.e. if it is not already).
        'At the same time, the text contained in the particular textbox in the current
        'strategy table that was clicked needs to be copied into this box.

        If Me.TDButtonTDHardSoftTab.Checked = True Then
            'If TD button is checked.

            LoadEVsBox(Results.TD, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.TCButtonTDHardSoftTab.Checked = True Then
            'If TC button is checked.

            LoadEVsBox(Results.TC, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.CDButtonTDHardSoftTab.Checked = True Then
            'If CD button is checked.

            LoadEVsBox(Results.Opt, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        Else
            'If Forced button is checked.

            LoadEVsBox(Results.Forced, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        End If

        'Next, the display of the EVsBox must be adjusted dependent on two possibilities:
        'the proposed moved EVsBox is within the viewing window or not.  If the EVsBox is
        'within the EVsBox is not fully visible on the viewing window, then the display
        'must be adjusted accordingly.  This means that the EVsBox display must be adjusted
        'such that it is fully visible.

        Dim X, Y As Integer

        'New Y coordinate is:
        'The location of the SoftTDGroupSTab + the location of the cell in the strategy table
        'that was clicked - 4

        X = Me.SoftTDGroupSTab.Location.X + CType(sender, BJCAShared.IndexedTextBox).Location.X + 24
        ' This uses the same offsets as the hard TD table, measured from the soft TD group.
        Y = Me.SoftTDGroupSTab.Location.Y + CType(sender, BJCAShared.IndexedTextBox).Location.Y - 4

        'Adjust X if the boundary of StratTabControlSTab is exceeded.
        If (X + Me.EVsBoxSTab.Size.Width) > Me.StratTabControlSTab.Size.Width Then

            X = X - (Me.EVsBoxSTab.Size.Width + CType(sender, BJCAShared.IndexedTextBox).Size.Width)

        End If

        'Adjust Y if the boundary of StratTabControlSTab is exceeded'.
        If (Y + Me.EVsBoxSTab.Size.Height) > (Me.StratTabControlSTab.Size.Height - 16) Then

            Y = Y - ((Me.EVsBoxSTab.Size.Height - CType(sender, BJCAShared.IndexedTextBox).Size.Height) - 4)

        End If

        'Make the proposed position of the EVsBox the same as its new position.
        Me.EVsBoxSTab.Location = New Point(X, Y)
        'Then, make it visible, and ensure that it appears on top of any other components
        'that it may overlap.  Then focus on this groupbox.

        Me.EVsBoxSTab.Visible = True
        Me.EVsBoxSTab.BringToFront()
        Me.EVsBoxSTab.Focus()

    End Sub

    'This subroutine is executed when the user clicks on a possible hand cell
    '(denoted by a colored box) in the strategy table then brings up a EV details
    '(probability and the EV of each play) at that point.
    Private Sub HardCDStratTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardCDStratTableArrayHandler.Click

        'Save the identity of the particular textbox in the strategy table that was
        'clicked such that the subroutine (LoadEVsBox) can use this information to
        'duplicate the information present in the table at this point.

        PreviousObject = sender  'Save the identity of the sender.
        ' Here the tab page itself, not a group box, is remembered as the control to refocus.
        PreviousGroup = Me.HardCDTabSTab

        ' The result set comes from the hard/soft TD tab's radio buttons even though this is a CD
        ' table.
        Me.HardCDTabSTab.Controls.Add(Me.EVsBoxSTab)   'Add EVsBox to this tab

        'Next, the EVsBox needs to be made visible (i.e. if it is not already).
        'At the same time, the text contained in the particular textbox in the current
        'strategy table that was clicked needs to be copied into this box.

        If Me.TDButtonTDHardSoftTab.Checked = True Then
            'If TD button is checked.

            LoadEVsBox(Results.TD, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.TCButtonTDHardSoftTab.Checked = True Then
            'If TC button is checked.

            LoadEVsBox(Results.TC, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.CDButtonTDHardSoftTab.Checked = True Then
            'If CD button is checked.

            LoadEVsBox(Results.Opt, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        Else
            'If Forced button is checked.

            LoadEVsBox(Results.Forced, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        End If

        'Next, the display of the EVsBox must be adjusted dependent on two possibilities:
        'the proposed moved EVsBox is within the viewing window or not.  If the EVsBox is
        'within the EVsBox is not fully visible on the viewing window, then the display
        'must be adjusted accordingly.  This means that the EVsBox display must be adjusted
        'such that it is fully visible.

        Dim X, Y As Integer

        'New Y coordinate is:
        'The location of the cell in the strategy table that was clicked - 4

        X = CType(sender, BJCAShared.IndexedTextBox).Location.X + 24
        ' No group offset is added, so the cell's Location is taken directly as a tab page
        ' coordinate.
        Y = CType(sender, BJCAShared.IndexedTextBox).Location.Y - 4

        'Adjust X if the boundary of StratTabControlSTab is exceeded.
        If (X + Me.EVsBoxSTab.Size.Width) > Me.StratTabControlSTab.Size.Width Then

            X = X - (Me.EVsBoxSTab.Size.Width + CType(sender, BJCAShared.IndexedTextBox).Size.Width)

        End If

        'Adjust Y if the boundary of StratTabControlSTab is exceeded'.
        If (Y + Me.EVsBoxSTab.Size.Height) > (Me.StratTabControlSTab.Size.Height - 16) Then

            Y = Y - ((Me.EVsBoxSTab.Size.Height - CType(sender, BJCAShared.IndexedTextBox).Size.Height) - 4)

        End If

        'Make the proposed position of the EVsBox the same as its new position.
        Me.EVsBoxSTab.Location = New Point(X, Y)
        'Then, make it visible, and ensure that it appears on top of any other components
        'that it may overlap.  Then focus on this groupbox.

        Me.EVsBoxSTab.Visible = True
        Me.EVsBoxSTab.BringToFront()
        Me.EVsBoxSTab.Focus()

    End Sub

    'This subroutine is executed when the user clicks on a possible hand cell
    '(denoted by a colored box) in the strategy table then brings up a EV details
    '(probability and the EV of each play) at that point.
    Private Sub SoftCDStratTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftCDStratTableArrayHandler.Click

        'Save the identity of the particular textbox in the strategy table that was
        'clicked such that the subroutine (LoadEVsBox) can use this information to
        'duplicate the information present in the table at this point.

        PreviousObject = sender  'Save the identity of the sender.
        PreviousGroup = Me.SoftCDGroupSTab

        ' Soft CD and pair CD cells share this tab page, so the box moves here for either table.
        Me.SoftPairsCDTabSTab.Controls.Add(Me.EVsBoxSTab)   'Add EVsBox to this tab

        'Next, the EVsBox needs to be made visible (i.e. if it is not already).
        'At the same time, the text contained in the particular textbox in the current
        'strategy table that was clicked needs to be copied into this box.

        If Me.TDButtonTDHardSoftTab.Checked = True Then
            'If TD button is checked.

            LoadEVsBox(Results.TD, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.TCButtonTDHardSoftTab.Checked = True Then
            'If TC button is checked.

            LoadEVsBox(Results.TC, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.CDButtonTDHardSoftTab.Checked = True Then
            'If CD button is checked.

            LoadEVsBox(Results.Opt, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        Else
            'If Forced button is checked.

            LoadEVsBox(Results.Forced, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        End If

        'Next, the display of the EVsBox must be adjusted dependent on two possibilities:
        'the proposed moved EVsBox is within the viewing window or not.  If the EVsBox is
        'within the EVsBox is not fully visible on the viewing window, then the display
        'must be adjusted accordingly.  This means that the EVsBox display must be adjusted
        'such that it is fully visible.

        Dim X, Y As Integer

        'New Y coordinate is:
        'The location of the SoftCDGroupSTab + the location of the cell in the strategy table
        'that was clicked - 4

        X = Me.SoftCDGroupSTab.Location.X + CType(sender, BJCAShared.IndexedTextBox).Location.X + 24
        Y = Me.SoftCDGroupSTab.Location.Y + CType(sender, BJCAShared.IndexedTextBox).Location.Y - 4

        'Adjust X if the boundary of StratTabControlSTab is exceeded.
        If (X + Me.EVsBoxSTab.Size.Width) > Me.StratTabControlSTab.Size.Width Then

            X = X - (Me.EVsBoxSTab.Size.Width + CType(sender, BJCAShared.IndexedTextBox).Size.Width)

        End If

        'Adjust Y if the boundary of StratTabControlSTab is exceeded'.
        If (Y + Me.EVsBoxSTab.Size.Height) > (Me.StratTabControlSTab.Size.Height - 16) Then

            Y = Y - ((Me.EVsBoxSTab.Size.Height - CType(sender, BJCAShared.IndexedTextBox).Size.Height) - 4)

        End If

        'Make the proposed position of the EVsBox the same as its new position.
        Me.EVsBoxSTab.Location = New Point(X, Y)
        'Then, make it visible, and ensure that it appears on top of any other components
        'that it may overlap.  Then focus on this groupbox.

        Me.EVsBoxSTab.Visible = True
        Me.EVsBoxSTab.BringToFront()
        Me.EVsBoxSTab.Focus()

    End Sub

    'This subroutine is executed when the user clicks on a possible hand cell
    '(denoted by a colored box) in the strategy table then brings up a EV details
    '(probability and the EV of each play) at that point.
    Private Sub PairCDStratTableArrayHandler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PairCDStratTableArrayHandler.Click

        'Save the identity of the particular textbox in the strategy table that was
        'clicked such that the subroutine (LoadEVsBox) can use this information to
        'duplicate the information present in the table at this point.

        PreviousObject = sender  'Save the identity of the sender.
        PreviousGroup = Me.PairCDGroupSTab

        ' The box goes on the same page as for soft CD, positioned from the pair group instead.
        Me.SoftPairsCDTabSTab.Controls.Add(Me.EVsBoxSTab)   'Add EVsBox to this tab

        'Next, the EVsBox needs to be made visible (i.e. if it is not already).
        'At the same time, the text contained in the particular textbox in the current
        'strategy table that was clicked needs to be copied into this box.

        If Me.TDButtonTDHardSoftTab.Checked = True Then
            'If TD button is checked.

            LoadEVsBox(Results.TD, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.TCButtonTDHardSoftTab.Checked = True Then
            'If TC button is checked.

            LoadEVsBox(Results.TC, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        ElseIf Me.CDButtonTDHardSoftTab.Checked = True Then
            'If CD button is checked.

            LoadEVsBox(Results.Opt, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        Else
            'If Forced button is checked.

            LoadEVsBox(Results.Forced, CType(PreviousObject, BJCAShared.IndexedTextBox).Hand, CType(PreviousObject, BJCAShared.IndexedTextBox).Index2)

        End If

        'Next, the display of the EVsBox must be adjusted dependent on two possibilities:
        'the proposed moved EVsBox is within the viewing window or not.  If the EVsBox is
        'within the EVsBox is not fully visible on the viewing window, then the display
        'must be adjusted accordingly.  This means that the EVsBox display must be adjusted
        'such that it is fully visible.

        Dim X, Y As Integer

        'New Y coordinate is:
        'The location of the PairCDGroupSTab + the location of the cell in the strategy table
        'that was clicked - 4

        X = Me.PairCDGroupSTab.Location.X + CType(sender, BJCAShared.IndexedTextBox).Location.X + 24
        Y = Me.PairCDGroupSTab.Location.Y + CType(sender, BJCAShared.IndexedTextBox).Location.Y - 4

        'Adjust X if the boundary of StratTabControlSTab is exceeded.
        If (X + Me.EVsBoxSTab.Size.Width) > Me.StratTabControlSTab.Size.Width Then

            X = X - (Me.EVsBoxSTab.Size.Width + CType(sender, BJCAShared.IndexedTextBox).Size.Width)

        End If

        'Adjust Y if the boundary of StratTabControlSTab is exceeded'.
        If (Y + Me.EVsBoxSTab.Size.Height) > (Me.StratTabControlSTab.Size.Height - 16) Then

            Y = Y - ((Me.EVsBoxSTab.Size.Height - CType(sender, BJCAShared.IndexedTextBox).Size.Height) - 4)

        End If

        'Make the proposed position of the EVsBox the same as its new position.
        Me.EVsBoxSTab.Location = New Point(X, Y)
        'Then, make it visible, and ensure that it appears on top of any other components
        'that it may overlap.  Then focus on this groupbox.

        Me.EVsBoxSTab.Visible = True
        Me.EVsBoxSTab.BringToFront()
        Me.EVsBoxSTab.Focus()

    End Sub

    'This subroutine is executed when the user moves from one strategy tab to another.
    'When this occurs, the EVsBox is set invisible (if it is already visible), and
    'focus is set to the previous control object.
    Private Sub StratTabControlSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StratTabControlSTab.SelectedIndexChanged
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            ' PreviousGroup is typed Object, so Focus is resolved at run time on whatever control
            ' was stored. The Nothing check covers the case where no cell has been clicked yet.
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user moves from one subtab to another.
    'When this occurs, the EVsBox is set invisible (if it is already visible), and
    'focus is set to the previous control object.
    Private Sub ResultsFormTabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultsFormTabControl.SelectedIndexChanged
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            ' Switching the outer tab also hides the box, so it never shows on a page other than
            ' the one it was added to.
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user enters the Strategy Groupbox present on
    'the "TD Hard/TD Soft (Double?)" strategy tab.  When this occurs, the EVsBox (if
    'it is visible) is set invisible and focus is set to the previous control object.
    Private Sub StratGroupTDHardSoftTab_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles StratGroupTDHardSoftTab.Enter
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            ' Any move of focus into this group closes the box, including a click on another cell
            ' before its own Click handler reopens it.
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user enters the Strategy Groupbox present on
    'the "TD Soft/Pairs" strategy tab.  When this occurs, the EVsBox (if
    'it is visible) is set invisible and focus is set to the previous control object.
    Private Sub StratGroupTDSoftPairsTab_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles StratGroupTDSoftPairsTab.Enter
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user enters the Strategy Groupbox present on
    'the "CD Hard (Split?)" strategy tab.  When this occurs, the EVsBox (if
    'it is visible) is set invisible and focus is set to the previous control object.
    Private Sub StratGroupCDHardTab_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles StratGroupCDHardTab.Enter
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user enters the tabpage
    'HardSoftTDTabSTab.  When this occurs, the EVsBox (if it is visible)
    'is set invisible and focus is set to the previous control object.
    Private Sub HardSoftTDTabSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardSoftTDTabSTab.Click
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            ' A click on the bare tab page, outside any cell, closes the box.
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user enters the tabpage
    'SoftPairsCDTabSTab.  When this occurs, the EVsBox (if it is visible)
    'is set invisible and focus is set to the previous control object.
    Private Sub SoftPairsCDTabSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftPairsCDTabSTab.Click
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            PreviousGroup.Focus()
        End If

    End Sub

    'This subroutine is executed when the user enters the tabpage
    'HardCDTabSTab.  When this occurs, the EVsBox (if it is visible)
    'is set invisible and focus is set to the previous control object.
    Private Sub HardCDTabSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardCDTabSTab.Click
        'Set EVsBox (invisible) and set focus to the previous control object.

        Me.EVsBoxSTab.Visible = False
        'Set focus to the previous control object (depending on whether that object exists!)
        If Not PreviousGroup Is Nothing Then
            PreviousGroup.Focus()
        End If

    End Sub

#End Region

    'This subroutine is used to create and locate textboxes that will be used to contain
    'data relating to suited hand EVs.
    Private Sub PopulateSuitedHandTable()

        ' This builds a grid of 6 rows by 4 columns of read-only cells inside
        ' HandDetailsGroupSTab.
        Dim I, J As Integer

        ' The two detail boxes get the same grey as row 1 of the grid.
        ProbDetailsBoxSTab.BackColor = Color.FromArgb(192, 192, 192)
        NonSuitedProbDetailsBoxSTab.BackColor = Color.FromArgb(192, 192, 192)

        For I = 0 To 5

            ' Columns start 128 pixels apart, so 96-wide cells leave a 32-pixel gap between them.
            For J = 0 To 3

                'Declare and define a new IndexedTextBox for the Hand EV table.

                Dim Cell As New BJCAShared.IndexedTextBox

                Cell.TextAlign = HorizontalAlignment.Center
                Cell.ReadOnly = True
                ' TabStop is off so that tabbing through the form skips these display-only cells.
                Cell.TabStop = False
                Cell.Index = 0

                ' Row 0 holds narrow 40-wide header cells. Each sits at X 300 + 128J, so its
                ' centre is at 320 + 128J, the same centre as the 96-wide cell below it at 272 +
                ' 128J.
                If I = 0 Then
                    'Set properties of the cell objects.
                    Cell.Size = New Size(40, 20)
                    Cell.Location = New Point((300 + (J * 128)), (120 + (I * 28)))
                Else
                    'Set properties of the cell objects.
                    Cell.Size = New Size(96, 20)
                    ' Rows are 28 pixels apart from Y 120, so the six rows start at 120, 148, 176,
                    ' 204, 232 and 260.
                    Cell.Location = New Point((272 + (J * 128)), (120 + (I * 28)))
                End If

                ' Only row 1 is shaded grey. The other rows keep the default back colour.
                If I = 1 Then
                    Cell.BackColor = Color.FromArgb(192, 192, 192)
                End If

                'Add these new cell objects to the HandDetailsGroupSTab control
                Me.HandDetailsGroupSTab.Controls.Add(Cell)
                ' Each cell is kept in the array so that later code can fill it by row and column.
                ' Calling this routine again would add a second set of cells on top of the first.
                SuitedHandEVsArray(I, J) = Cell

            Next J

        Next I

    End Sub

End Class
