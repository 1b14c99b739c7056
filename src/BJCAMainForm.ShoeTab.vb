'BJCAMainForm class - windows form code

Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tab page whose child groups hold the reference shoe, the forced shoe and the per-suit grid.
    ''' The CheckedChanged handlers below enable or disable those groups.
    ''' </summary>
    Friend WithEvents ShoeOptionsTab As System.Windows.Forms.TabPage
    Friend WithEvents NDecksBoxMTab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedShoeCheckMTab As System.Windows.Forms.CheckBox
    Friend WithEvents InfiniteDecksButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents FiniteDecksButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents NDecksLabelShTab As System.Windows.Forms.Label
    Friend WithEvents NDecksBoxShTab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedShoeCheckShTab As System.Windows.Forms.CheckBox
    Friend WithEvents InfiniteDecksButtonShTab As System.Windows.Forms.RadioButton
    Friend WithEvents FiniteDecksButtonShTab As System.Windows.Forms.RadioButton
    Friend WithEvents ForcedShoeGroupShTab As System.Windows.Forms.GroupBox
    Friend WithEvents NetForcedCardsBoxShTab As System.Windows.Forms.TextBox
    Friend WithEvents ReferenceShoeGroupShTab As System.Windows.Forms.GroupBox
    Friend WithEvents NetRefCardsBoxShTab As System.Windows.Forms.TextBox
    Friend WithEvents RefDecksBoxShTab As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rules object that GetFormForcedShoe writes the forced shoe into and that LoadFormForcedShoe
    ''' reads it back from.
    ''' </summary>
    Private FormRules As BJCAFormRulesClass
    ''' <summary>
    ''' Supplies MaxDecks, which sets the upper bounds for the deck count, the reference decks and
    ''' the forced card counts.
    ''' </summary>
    Private Constants As BJCAGlobalsClass


    ''' <summary>
    ''' Ten read-only boxes, one per rank from Ace to the ten-value rank (index 0 to 9).
    ''' RefDecksBoxShTab_TextChanged fills them, and CopyRefShoe copies them into the forced row.
    ''' </summary>
    Private ReferenceShoeArray() As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Editable card count per rank for the forced shoe. Every other row is checked against this
    ''' row.
    ''' </summary>
    Private ForcedShoeArray() As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Read-only total of the four suit boxes for each rank. CalcNetSuitCards tints a box when its
    ''' total differs from the forced count.
    ''' </summary>
    Private NetSuitsArray() As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Suit rows each carry Index2 0 to 3 in the order spades, hearts, diamonds, clubs. That order
    ''' decides which suits get the extra card from a remainder, and it matches the second index of
    ''' ForcedShoe.Suits.
    ''' </summary>
    Private SpadesArray() As BJCAShared.IndexedTextBox
    Private HeartsArray() As BJCAShared.IndexedTextBox
    Private DiamondsArray() As BJCAShared.IndexedTextBox
    Private ClubsArray() As BJCAShared.IndexedTextBox


    ''' <summary>
    ''' Builds the 7 by 10 grid of boxes at run time and stores each box by rank in its row array.
    ''' Each array must already have room for ten elements. Row i picks the array, the group and
    ''' whether a Validating handler is attached. Column j is the rank, placed at x = 152 + 56*j, so
    ''' j = 0 sits at 152 and j = 9 at 656.
    ''' </summary>
    Private Sub PopulateForcedShoeTables()

        Dim i, j As Integer

        For i = 0 To 6
            For j = 0 To 9

                Dim kBox As New BJCAShared.IndexedTextBox()

                Select Case i
                    Case 0

                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        kBox.Location = New Point(152 + 56 * j, 65)
                        kBox.Size = New Size(48, 20)
                        kBox.Enabled = False
                        kBox.Index = j
                        ReferenceShoeArray(j) = kBox
                        ReferenceShoeGroupShTab.Controls.Add(kBox)

                    ' Forced row boxes are validated one by one, so a bad count can be rejected
                    ' before the suits are split again.
                    Case 1
                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        kBox.Location = New Point(152 + 56 * j, 55)
                        kBox.Size = New Size(48, 20)
                        kBox.Index = j
                        ForcedShoeArray(j) = kBox
                        ForcedShoeGroupShTab.Controls.Add(kBox)
                        AddHandler kBox.Validating, AddressOf ForcedShoeArrayHandler_Validating


                    Case 2

                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        ' Rows 2 to 6 stack 24 pixels apart from y = 104. The net row lands at
                        ' 104, spades at 128, hearts at 152, diamonds at 176 and clubs at 200.
                        kBox.Location = New Point(152 + 56 * j, 104 + 24 * (i - 2))
                        kBox.Size = New Size(48, 20)
                        kBox.Enabled = False
                        kBox.Index = j
                        NetSuitsArray(j) = kBox
                        ForcedShoeGroupShTab.Controls.Add(kBox)

                    Case 3

                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        kBox.Location = New Point(152 + 56 * j, 104 + 24 * (i - 2))
                        kBox.Size = New Size(48, 20)
                        kBox.Index = j
                        ' Index2 tells SuitsArrayHandler_Validating which suit this box is, so it
                        ' can rebuild that suit's default share.
                        kBox.Index2 = 0
                        SpadesArray(j) = kBox
                        ForcedShoeGroupShTab.Controls.Add(kBox)
                        AddHandler kBox.Validating, AddressOf SuitsArrayHandler_Validating

                    Case 4

                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        kBox.Location = New Point(152 + 56 * j, 104 + 24 * (i - 2))
                        kBox.Size = New Size(48, 20)
                        kBox.Index = j
                        kBox.Index2 = 1
                        HeartsArray(j) = kBox
                        ForcedShoeGroupShTab.Controls.Add(kBox)
                        AddHandler kBox.Validating, AddressOf SuitsArrayHandler_Validating

                    Case 5

                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        kBox.Location = New Point(152 + 56 * j, 104 + 24 * (i - 2))
                        kBox.Size = New Size(48, 20)
                        kBox.Index = j
                        kBox.Index2 = 2
                        DiamondsArray(j) = kBox
                        ForcedShoeGroupShTab.Controls.Add(kBox)
                        AddHandler kBox.Validating, AddressOf SuitsArrayHandler_Validating

                    Case 6

                        kBox.ImeMode = System.Windows.Forms.ImeMode.On
                        kBox.TextAlign = HorizontalAlignment.Center
                        kBox.Location = New Point(152 + 56 * j, 104 + 24 * (i - 2))
                        kBox.Size = New Size(48, 20)
                        kBox.Index = j
                        kBox.Index2 = 3
                        ClubsArray(j) = kBox
                        ForcedShoeGroupShTab.Controls.Add(kBox)
                        AddHandler kBox.Validating, AddressOf SuitsArrayHandler_Validating


                End Select

            Next
        Next

    End Sub

  



    ''' <summary>
    ''' Adds the ten forced counts to give the size of the forced shoe. Each box must hold numeric
    ''' text, because CDbl is applied to every entry.
    ''' </summary>
    Private Function CalcNetForcedShoeCards() As Integer

        Dim i As Integer
        Dim temp As Integer = 0

        For i = 0 To 9
            temp = CInt(temp + CDbl(ForcedShoeArray(i).Text))
        Next

        Return temp

    End Function

    ''' <summary>
    ''' Sums the four suit boxes of one rank and returns the total for the caller to show in the net
    ''' row. As a side effect, it tints that net box light red when the total differs from the
    ''' forced count. Otherwise it assigns the empty Color, so the box falls back to its default
    ''' background.
    ''' </summary>
    Private Function CalcNetSuitCards(ByVal card As Integer) As Integer


        Dim temp As Integer = CInt(SpadesArray(card).Text)

        temp = CInt(temp + CDbl(HeartsArray(card).Text))
        temp = CInt(temp + CDbl(DiamondsArray(card).Text))
        temp = CInt(temp + CDbl(ClubsArray(card).Text))

        ' The mismatch test compares numbers here. ForcedShoeGroupShTab_Validating compares the
        ' texts instead.
        If temp <> CDbl(ForcedShoeArray(card).Text) Then
            NetSuitsArray(card).BackColor = Color.FromArgb(255, 192, 192)
        Else : NetSuitsArray(card).BackColor = New System.Drawing.Color()
        End If


        Return temp


    End Function

    ''' <summary>
    ''' Checks one forced count box. The ten-value rank may hold up to MaxDecks*16 cards and every
    ''' other rank up to MaxDecks*4. For example, with MaxDecks = 8 the limits are 128 and 32.
    ''' </summary>
    Private Sub ForcedShoeArrayHandler_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ForcedShoeArrayHandler.Validating

        Dim max As Integer

        If CType(sender, BJCAShared.IndexedTextBox).Index = 9 Then max = Constants.MaxDecks * 16 Else max = Constants.MaxDecks * 4

        If Not BJCAShared.CheckValidInteger(CType(sender, System.Windows.Forms.TextBox).Text, 0, max, True) Then
            ' On bad input, the box is reset to the current suit total for its rank, and focus
            ' stays in the box.
            CType(sender, BJCAShared.IndexedTextBox).Text = NetSuitsArray(CType(sender, BJCAShared.IndexedTextBox).Index).Text
            e.Cancel = True
        Else

            ' After an accepted count, the shoe total is refreshed. The new count is then split
            ' evenly over the suits so that the suit rows agree with it.
            NetForcedCardsBoxShTab.Text = CStr(CalcNetForcedShoeCards)
            RestoreSuitDefaults(CType(sender, BJCAShared.IndexedTextBox).Index)

        End If


    End Sub

    ''' <summary>
    ''' Copies the reference counts into the forced row and refreshes the total. The suit rows and
    ''' their net totals are left unchanged until RestoreSuitDefaults runs for each rank.
    ''' </summary>
    Private Sub CopyRefShoe()

        Dim i As Integer

        For i = 0 To 9

            ForcedShoeArray(i).Text = ReferenceShoeArray(i).Text

        Next

        NetForcedCardsBoxShTab.Text = CStr(CalcNetForcedShoeCards)

    End Sub

    ''' <summary>
    ''' Splits a rank's forced count over the four suits as evenly as possible. Each suit gets count
    ''' \ 4, and the remainder adds one card each to spades, then hearts, then diamonds; clubs never
    ''' gets an extra card. For example, 13 cards gives 4, 3, 3, 3, and 6 cards gives 2, 2, 1, 1. It
    ''' ends by recomputing the net box, which also clears the mismatch tint.
    ''' </summary>
    Private Sub RestoreSuitDefaults(ByVal card As Integer)

        Dim suit As Integer = CInt(ForcedShoeArray(card).Text) \ 4

        If CInt(ForcedShoeArray(card).Text) Mod 4 > 0 Then SpadesArray(card).Text = CStr(suit + 1) Else SpadesArray(card).Text = CStr(suit)

        If CInt(ForcedShoeArray(card).Text) Mod 4 > 1 Then HeartsArray(card).Text = CStr(suit + 1) Else HeartsArray(card).Text = CStr(suit)

        If CInt(ForcedShoeArray(card).Text) Mod 4 > 2 Then DiamondsArray(card).Text = CStr(suit + 1) Else DiamondsArray(card).Text = CStr(suit)

        ClubsArray(card).Text = CStr(suit)

        NetSuitsArray(card).Text = CStr(CalcNetSuitCards(card))

    End Sub


    ''' <summary>
    ''' Reapplies the even suit split to all ten ranks, discarding any suit edits.
    ''' </summary>
    Private Sub RestoreSuitsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreSuitsButtonShTab.Click
        Dim i As Integer

        For i = 0 To 9
            RestoreSuitDefaults(i)
        Next

    End Sub

    ''' <summary>
    ''' Checks one suit box: a suit cannot hold more cards than the forced count for its rank. If
    ''' the value is valid, only the net total (and its tint) is refreshed. The suits may then still
    ''' add up to a different number, which the group's Validating check catches later.
    ''' </summary>
    Private Sub SuitsArrayHandler_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SuitsArrayHandler.Validating

        If BJCAShared.CheckValidInteger(CType(sender, System.Windows.Forms.TextBox).Text, 0, CInt(ForcedShoeArray(CType(sender, BJCAShared.IndexedTextBox).Index).Text), True) Then

            NetSuitsArray(CType(sender, BJCAShared.IndexedTextBox).Index).Text = CStr(CalcNetSuitCards(CType(sender, BJCAShared.IndexedTextBox).Index))

        Else

            ' On bad input, the box is rebuilt to its default share, using the same split as
            ' RestoreSuitDefaults. Index2 is compared with the remainder, so suits whose position
            ' is below the remainder get the extra card. For example, with 6 forced cards the
            ' remainder is 2: hearts (Index2 1) gets 2 and diamonds (Index2 2) gets 1.
            Dim suit As Integer = CInt(ForcedShoeArray(CType(sender, BJCAShared.IndexedTextBox).Index).Text) \ 4

            Select Case CInt(ForcedShoeArray(CType(sender, BJCAShared.IndexedTextBox).Index).Text) Mod 4

                Case 1
                    If CType(sender, BJCAShared.IndexedTextBox).Index2 < 1 Then suit += 1

                Case 2
                    If CType(sender, BJCAShared.IndexedTextBox).Index2 < 2 Then suit += 1

                Case 3
                    If CType(sender, BJCAShared.IndexedTextBox).Index2 < 3 Then suit += 1

            End Select

            CType(sender, BJCAShared.IndexedTextBox).Text = CStr(suit)

            NetSuitsArray(CType(sender, BJCAShared.IndexedTextBox).Index).Text = CStr(CalcNetSuitCards(CType(sender, BJCAShared.IndexedTextBox).Index))

            ' Cancelling keeps focus in the reset box after the net total has been refreshed.
            e.Cancel = True

        End If


    End Sub

    ''' <summary>
    ''' Stops focus from leaving the forced shoe group while any rank's suit total differs from its
    ''' forced count. The test compares the box texts, so the two strings must match exactly, not
    ''' just their values.
    ''' </summary>
    Private Sub ForcedShoeGroupShTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ForcedShoeGroupShTab.Validating

        Dim i As Integer

        Dim passed As Boolean = True

        For i = 0 To 9

            ' Stops at the first mismatching rank, so only one message is shown.
            If NetSuitsArray(i).Text <> ForcedShoeArray(i).Text Then passed = False : Exit For

        Next

        If Not passed Then
            MsgBox("The net forced shoe suit values must match the forced shoe values.")
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Writes the on-screen forced shoe into FormRules. The boxes are zero-based by rank, while
    ''' Cards and the first index of Suits run from 1 to 10. Every box must hold integer text for
    ''' CInt to succeed.
    ''' </summary>
    Private Sub GetFormForcedShoe()

        Dim i As Integer

        For i = 1 To 10
            FormRules.ForcedShoe.Cards(i) = CInt(ForcedShoeArray(i - 1).Text)
            FormRules.ForcedShoe.Suits(i, 0) = CInt(SpadesArray(i - 1).Text)
            FormRules.ForcedShoe.Suits(i, 1) = CInt(HeartsArray(i - 1).Text)
            FormRules.ForcedShoe.Suits(i, 2) = CInt(DiamondsArray(i - 1).Text)
            FormRules.ForcedShoe.Suits(i, 3) = CInt(ClubsArray(i - 1).Text)
        Next

        ' CardsLeft is taken from the displayed total, which CalcNetForcedShoeCards keeps in step
        ' with the forced row.
        FormRules.ForcedShoe.CardsLeft = CInt(NetForcedCardsBoxShTab.Text)

    End Sub

    ''' <summary>
    ''' Inverse of GetFormForcedShoe: fills the boxes from FormRules and recomputes each rank's net
    ''' suit total and tint.
    ''' </summary>
    Private Sub LoadFormForcedShoe()

        Dim i As Integer

        For i = 1 To 10
            ForcedShoeArray(i - 1).Text = CStr(FormRules.ForcedShoe.Cards(i))
            SpadesArray(i - 1).Text = CStr(FormRules.ForcedShoe.Suits(i, 0))
            HeartsArray(i - 1).Text = CStr(FormRules.ForcedShoe.Suits(i, 1))
            DiamondsArray(i - 1).Text = CStr(FormRules.ForcedShoe.Suits(i, 2))
            ClubsArray(i - 1).Text = CStr(FormRules.ForcedShoe.Suits(i, 3))
            NetSuitsArray(i - 1).Text = CStr(CalcNetSuitCards(i - 1))
        Next

        ' The shoe total shown comes from the stored CardsLeft, not from summing the forced row
        ' again.
        NetForcedCardsBoxShTab.Text = CStr(FormRules.ForcedShoe.CardsLeft)

    End Sub


    ''' <summary>
    ''' The two radio buttons and the forced-shoe check share one rule set, repeated in each
    ''' handler. The deck count can only be edited for a finite shoe that is not forced. A forced
    ''' shoe enables the reference and forced groups and disables the Spanish decks option.
    ''' </summary>
    Private Sub FiniteDecksButtonShTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiniteDecksButtonShTab.CheckedChanged

        'number of decks??
        If FiniteDecksButtonShTab.Checked And Not ForcedShoeCheckShTab.Checked Then
            NDecksLabelShTab.Enabled = True
            NDecksBoxShTab.Enabled = True
        Else
            NDecksLabelShTab.Enabled = False
            NDecksBoxShTab.Enabled = False
        End If

        'forced shoe??
        If ForcedShoeCheckShTab.Checked Then
            ReferenceShoeGroupShTab.Enabled = True
            ForcedShoeGroupShTab.Enabled = True
            SpanishDecksCheckBoxShTab.Enabled = False
        Else
            ReferenceShoeGroupShTab.Enabled = False
            ForcedShoeGroupShTab.Enabled = False
            SpanishDecksCheckBoxShTab.Enabled = True
        End If

        'sync settings
        If FiniteDecksButtonMTab.Checked <> FiniteDecksButtonShTab.Checked Then FiniteDecksButtonMTab.Checked = FiniteDecksButtonShTab.Checked


    End Sub

    ''' <summary>
    ''' Switching radio buttons raises CheckedChanged on both buttons, so this handler reaches the
    ''' same enabled state as the finite one.
    ''' </summary>
    Private Sub InfiniteDecksButtonShTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfiniteDecksButtonShTab.CheckedChanged

        'number of decks??
        If FiniteDecksButtonShTab.Checked And Not ForcedShoeCheckShTab.Checked Then
            NDecksLabelShTab.Enabled = True
            NDecksBoxShTab.Enabled = True
        Else
            NDecksLabelShTab.Enabled = False
            NDecksBoxShTab.Enabled = False
        End If

        'forced shoe??
        If ForcedShoeCheckShTab.Checked Then
            ReferenceShoeGroupShTab.Enabled = True
            ForcedShoeGroupShTab.Enabled = True
            SpanishDecksCheckBoxShTab.Enabled = False
        Else
            ReferenceShoeGroupShTab.Enabled = False
            ForcedShoeGroupShTab.Enabled = False
            SpanishDecksCheckBoxShTab.Enabled = True
        End If

        'sync settings
        If InfiniteDecksButtonMTab.Checked <> InfiniteDecksButtonShTab.Checked Then InfiniteDecksButtonMTab.Checked = InfiniteDecksButtonShTab.Checked

    End Sub

    ''' <summary>
    ''' Turning the forced shoe on also disables the deck count box, because a forced shoe sets its
    ''' own card counts.
    ''' </summary>
    Private Sub ForcedShoeCheckShTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedShoeCheckShTab.CheckedChanged

        'number of decks??
        If FiniteDecksButtonShTab.Checked And Not ForcedShoeCheckShTab.Checked Then
            NDecksLabelShTab.Enabled = True
            NDecksBoxShTab.Enabled = True
        Else
            NDecksLabelShTab.Enabled = False
            NDecksBoxShTab.Enabled = False
        End If

        'forced shoe??
        If ForcedShoeCheckShTab.Checked Then
            ReferenceShoeGroupShTab.Enabled = True
            ForcedShoeGroupShTab.Enabled = True
            SpanishDecksCheckBoxShTab.Enabled = False
        Else
            ReferenceShoeGroupShTab.Enabled = False
            ForcedShoeGroupShTab.Enabled = False
            SpanishDecksCheckBoxShTab.Enabled = True
        End If

        'sync settings
        If ForcedShoeCheckMTab.Checked <> ForcedShoeCheckShTab.Checked Then ForcedShoeCheckMTab.Checked = ForcedShoeCheckShTab.Checked

    End Sub

    ''' <summary>
    ''' Accepts between 1 and MaxDecks decks and copies the accepted value to the MTab deck box.
    ''' Otherwise the text is restored from the MTab box, which holds the last accepted value, and
    ''' focus stays here.
    ''' </summary>
    Private Sub NDecksBoxShTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NDecksBoxShTab.Validating

        If BJCAShared.CheckValidInteger(NDecksBoxShTab.Text, 1, Constants.MaxDecks, True) Then
            NDecksBoxMTab.Text = NDecksBoxShTab.Text
        Else
            NDecksBoxShTab.Text = NDecksBoxMTab.Text
            e.Cancel = True
        End If


    End Sub

    ''' <summary>
    ''' Keeps the MTab Spanish decks check box in step with this tab's box.
    ''' </summary>
    Private Sub SpanishDecksCheckBoxShTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpanishDecksCheckBoxShTab.CheckedChanged
        If SpanishDecksCheckBoxShTab.Checked <> SpanishDecksCheckBoxMTab.Checked Then SpanishDecksCheckBoxMTab.Checked = SpanishDecksCheckBoxShTab.Checked
    End Sub

    ''' <summary>
    ''' Discards any typed key that is neither a digit nor a control key, so only whole numbers can
    ''' be typed.
    ''' </summary>
    Private Sub RefDecksBoxShTab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RefDecksBoxShTab.KeyPress

        ' check digits and accept control characters e.g. delete, backspace
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Rebuilds the reference shoe whenever the reference deck count changes, for any count from 0
    ''' to MaxDecks. A standard deck has 4 of each rank Ace to 9 and 16 ten-value cards, 52 in all.
    ''' For example, 6 decks gives 24 per rank, 96 tens and 312 cards.
    ''' </summary>
    Private Sub RefDecksBoxShTab_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefDecksBoxShTab.TextChanged
        'reference shoe decks

        If BJCAShared.CheckValidInteger(RefDecksBoxShTab.Text, 0, Constants.MaxDecks, True) Then

            If Not SpanishDecksRefCheckBoxShTab.Checked Then
                ReferenceShoeArray(0).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    'Ace
                ReferenceShoeArray(1).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '2
                ReferenceShoeArray(2).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '3
                ReferenceShoeArray(3).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '4
                ReferenceShoeArray(4).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '5
                ReferenceShoeArray(5).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '6
                ReferenceShoeArray(6).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '7
                ReferenceShoeArray(7).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '8
                ReferenceShoeArray(8).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '9
                ReferenceShoeArray(9).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 16)    '10

                NetRefCardsBoxShTab.Text = CStr(CDbl(RefDecksBoxShTab.Text) * ((4 * 9) + 16))
            Else
                ReferenceShoeArray(0).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    'Ace
                ReferenceShoeArray(1).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '2
                ReferenceShoeArray(2).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '3
                ReferenceShoeArray(3).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '4
                ReferenceShoeArray(4).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '5
                ReferenceShoeArray(5).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '6
                ReferenceShoeArray(6).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '7
                ReferenceShoeArray(7).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '8
                ReferenceShoeArray(8).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 4)    '9
                ReferenceShoeArray(9).Text = CStr(CDbl(RefDecksBoxShTab.Text) * 12)    '10

                NetRefCardsBoxShTab.Text = CStr(CDbl(RefDecksBoxShTab.Text) * ((4 * 9) + 12))
            End If

        Else

            ' Out-of-range text is replaced with 6. That assignment raises TextChanged again and
            ' fills the reference shoe for 6 decks.
            RefDecksBoxShTab.Text = CStr(6)
            ' The tab is selected before the box, so the box can take focus even when another tab
            ' is showing.
            ShoeOptionsTab.Select()
            RefDecksBoxShTab.Select()

        End If

    End Sub
End Class
