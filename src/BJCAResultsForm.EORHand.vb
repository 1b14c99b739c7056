' Runs an effect-of-removal tab: a filtered list of player hands and, for the selected hand, a
' grid that compares full-shoe EVs and strategies with the values recomputed after one card rank
' is removed. Each filter control's handler calls LoadEORHandListForm, which rebuilds the list
' from Results.PlayerHands using the combo and check settings, EORHand and the EORs entry for the
' chosen removed rank. LoadEORHandForm reads the selected list string back into a hand and finds
' its index in Results.PlayerHands. It then fills EORHandArray from Results.Forced, Results.Opt,
' Results.TD and the matching EORs entry. Both procedures index EORs, so it must be assigned
' before these controls raise events.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " EOR "

    ''' <summary>
    ''' Filter hand for the list. With exact match on, a listed hand must equal it; otherwise a
    ''' listed hand must include it. LoadEORHandListForm reads it but never assigns it.
    ''' </summary>
    Dim EORHand As BJCAHandClass
    ''' <summary>
    ''' Card-removed results, indexed by the removed rank (combo index + 1). An entry left Nothing
    ''' means neither procedure lists or details any hand for that rank.
    ''' </summary>
    Dim EORs() As BJCAEORsClass
    ''' <summary>
    ''' Output grid indexed (row, column). Columns form three groups of three for the forced, Opt
    ''' and TD strategies: full-shoe value, card-removed value, difference. Rows: 0 strategies and
    ''' margin change, 1 stand, 2 hit, 3 double, 4 surrender, 5 split.
    ''' </summary>
    Dim EORHandArray(,) As IndexedTextBox

    ''' <summary>
    ''' Fills the detail boxes and EORHandArray for the hand selected in HandListBoxEORTab, using
    ''' the current up card and removed rank. It does nothing when no hand is selected or the rank
    ''' has no EOR results.
    ''' </summary>
    Private Sub LoadEORHandForm()

        Dim CardRemovedRank As Integer
        Dim CardRemovedRankIndex As Integer
        Dim Hand As BJCAHandClass = New BJCAHandClass
        Dim PlayerHandIndex As Integer
        ' Indexed (strategy, source, place). Strategy 0 is forced, 1 is Opt and 2 is TD. Source 0
        ' is the full shoe and 1 is card removed. Place 0 is the best action and 1 is the second
        ' best.
        Dim EVs(3, 2, 2) As Double
        Dim SubItem As Integer
        Dim UpCardRank As Integer

        ' Combo indexes are 0-based and ranks are 1-based, so the first item means rank 1.
        UpCardRank = UCComboBoxEORTab.SelectedIndex + 1
        CardRemovedRank = CardRemovedComboBoxEORTab.SelectedIndex + 1

        If (HandListBoxEORTab.SelectedIndex >= 0 And (Not EORs(CardRemovedRank) Is Nothing)) Then

            ' The list holds only hand strings, so the hand is rebuilt from the text and matched
            ' back to its index with SameAs. The loop leaves PlayerHandIndex at the first match.
            Hand = GetStringHand(HandListBoxEORTab.Items(HandListBoxEORTab.SelectedIndex))

            For PlayerHandIndex = 1 To Results.NumPHands
                If Hand.SameAs(Results.PlayerHands(PlayerHandIndex).Hand) Then Exit For
            Next

            HandNameBoxEORTab.Text = GetHandString(Results.PlayerHands(PlayerHandIndex).Hand)
            TotalDetailsBoxEORTab.Text = Results.PlayerHands(PlayerHandIndex).Hand.Total
            SoftDetailsCheckEORTab.Checked = Results.PlayerHands(PlayerHandIndex).Hand.Soft
            NCardsDetailsBoxEORTab.Text = Results.PlayerHands(PlayerHandIndex).Hand.NumCards

            UCDetailsBoxEORTab.Text = UpCardRank
            CardRemovedDetailsBoxEORTab.Text = CardRemovedRank

            ' Nothing is compared when this up card has zero probability for the hand or the hand
            ' has no card-removed EVs; the form is cleared instead.
            If Results.PlayerHands(PlayerHandIndex).HandEVs.Prob(UpCardRank) = 0 Or (EORs(CardRemovedRank).EVs(PlayerHandIndex) Is Nothing) Then
                ClearHandEORForm(True)

            ElseIf EORs(CardRemovedRank).EVs(PlayerHandIndex).StandEV(UpCardRank) = 0 Then
                ' A card-removed stand EV of zero is treated as no usable result. After clearing,
                ' the three margin cells are formatted with zero and then overwritten with N/A.
                ClearHandEORForm(True)
                FillNumberTextBox(EORHandArray(0, 2), 0, 5, False, True, False)
                FillNumberTextBox(EORHandArray(0, 5), 0, 5, False, True, False)
                FillNumberTextBox(EORHandArray(0, 8), 0, 5, False, True, False)

                EORHandArray(0, 2).Text = "N/A"
                EORHandArray(0, 5).Text = "N/A"
                EORHandArray(0, 8).Text = "N/A"

            Else

                ' Ranking starts from stand, which all three strategies share. Places are decided
                ' by the full-shoe values (source 0), and the card-removed value for the same
                ' action moves alongside, so both sources describe the same two actions.
                EVs(0, 0, 0) = Results.PlayerHands(PlayerHandIndex).HandEVs.StandEV(UpCardRank)
                EVs(0, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).StandEV(UpCardRank)

                ' Double competes only when preallowed for this up card. A higher double EV pushes
                ' stand to second; otherwise double becomes second.
                If (Results.PlayerHands(PlayerHandIndex).DPreallowed(UpCardRank)) And Results.PlayerHands(PlayerHandIndex).HandEVs.DEV(UpCardRank) > EVs(0, 0, 0) Then
                    EVs(0, 0, 1) = EVs(0, 0, 0)
                    EVs(0, 0, 0) = Results.PlayerHands(PlayerHandIndex).HandEVs.DEV(UpCardRank)
                    EVs(0, 1, 1) = EVs(0, 1, 0)
                    EVs(0, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).DEV(UpCardRank)
                ElseIf (Results.PlayerHands(PlayerHandIndex).DPreallowed(UpCardRank)) Then
                    EVs(0, 0, 1) = Results.PlayerHands(PlayerHandIndex).HandEVs.DEV(UpCardRank)
                    EVs(0, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).DEV(UpCardRank)
                End If

                ' Surrender (RPreallowed above zero) can take first or second place. A second slot
                ' still at zero counts as empty, so the first candidate below the best fills it
                ' whatever its value. Example: stand -0.20 is best, double is not allowed, and
                ' surrender -0.50 fills the empty second slot.
                If Results.PlayerHands(PlayerHandIndex).RPreallowed(UpCardRank) > 0 And Results.PlayerHands(PlayerHandIndex).HandEVs.SurrEV(UpCardRank) > EVs(0, 0, 0) Then
                    EVs(0, 0, 1) = EVs(0, 0, 0)
                    EVs(0, 0, 0) = Results.PlayerHands(PlayerHandIndex).HandEVs.SurrEV(UpCardRank)
                    EVs(0, 1, 1) = EVs(0, 1, 0)
                    EVs(0, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).SurrEV(UpCardRank)
                ElseIf Results.PlayerHands(PlayerHandIndex).RPreallowed(UpCardRank) > 0 And (Results.PlayerHands(PlayerHandIndex).HandEVs.SurrEV(UpCardRank) > EVs(0, 0, 1) Or EVs(0, 0, 1) = 0) Then
                    EVs(0, 0, 1) = Results.PlayerHands(PlayerHandIndex).HandEVs.SurrEV(UpCardRank)
                    EVs(0, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).SurrEV(UpCardRank)
                End If

                ' Stand, double and surrender are the same for every strategy. The top two so far
                ' therefore seed the Opt and TD rows before each strategy adds its own hit and
                ' split.
                For SubItem = 1 To 2
                    EVs(SubItem, 0, 0) = EVs(0, 0, 0)
                    EVs(SubItem, 0, 1) = EVs(0, 0, 1)
                    EVs(SubItem, 1, 0) = EVs(0, 1, 0)
                    EVs(SubItem, 1, 1) = EVs(0, 1, 1)
                Next

                ' The forced strategy's hit EV is ranked into row 0; ForcedHitEV is its
                ' card-removed counterpart.
                If Results.Forced.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank) > EVs(0, 0, 0) Then
                    EVs(0, 0, 1) = EVs(0, 0, 0)
                    EVs(0, 0, 0) = Results.Forced.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank)
                    EVs(0, 1, 1) = EVs(0, 1, 0)
                    EVs(0, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedHitEV(UpCardRank)

                ElseIf Results.Forced.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank) > EVs(0, 0, 1) Or EVs(0, 0, 1) = 0 Then
                    EVs(0, 0, 1) = Results.Forced.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank)
                    EVs(0, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedHitEV(UpCardRank)

                End If

                ' A split EV of zero is skipped, so it never enters the ranking.
                If Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) <> 0 And _
                    Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) > EVs(0, 0, 0) Then

                    EVs(0, 0, 1) = EVs(0, 0, 0)
                    EVs(0, 0, 0) = Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank)
                    EVs(0, 1, 1) = EVs(0, 1, 0)
                    EVs(0, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedSplitEV(UpCardRank)

                ElseIf Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) <> 0 And _
                    (Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) > EVs(0, 0, 1) Or EVs(0, 0, 1) = 0) Then

                    EVs(0, 0, 1) = Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank)
                    EVs(0, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedSplitEV(UpCardRank)
                End If

                ' The same ranking for the Opt row, with CDHitEV and CDSplitEV as the card-removed
                ' values.
                If Results.Opt.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank) > EVs(1, 0, 0) Then
                    EVs(1, 0, 1) = EVs(1, 0, 0)
                    EVs(1, 0, 0) = Results.Opt.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank)
                    EVs(1, 1, 1) = EVs(1, 1, 0)
                    EVs(1, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).CDHitEV(UpCardRank)

                ElseIf Results.Opt.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank) > EVs(1, 0, 1) Or EVs(1, 0, 1) = 0 Then
                    EVs(1, 0, 1) = Results.Opt.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank)
                    EVs(1, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).CDHitEV(UpCardRank)
                End If

                If Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) <> 0 And Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) > EVs(1, 0, 0) Then

                    EVs(1, 0, 1) = EVs(1, 0, 0)
                    EVs(1, 0, 0) = Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank)
                    EVs(1, 1, 1) = EVs(1, 1, 0)
                    EVs(1, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).CDSplitEV(UpCardRank)

                ElseIf Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) <> 0 And (Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) > EVs(1, 0, 1) Or EVs(1, 0, 1) = 0) Then
                    EVs(1, 0, 1) = Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank)
                    EVs(1, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).CDSplitEV(UpCardRank)

                End If

                ' The same ranking for the TD row, with TDHitEV and TDSplitEV as the card-removed
                ' values.
                If Results.TD.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank) > EVs(2, 0, 0) Then
                    EVs(2, 0, 1) = EVs(2, 0, 0)
                    EVs(2, 0, 0) = Results.TD.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank)
                    EVs(2, 1, 1) = EVs(2, 1, 0)
                    EVs(2, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).TDHitEV(UpCardRank)

                ElseIf Results.TD.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank) > EVs(2, 0, 1) Or EVs(2, 0, 1) = 0 Then
                    EVs(2, 0, 1) = Results.TD.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank)
                    EVs(2, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).TDHitEV(UpCardRank)
                End If

                If Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) <> 0 And Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) > EVs(2, 0, 0) Then

                    EVs(2, 0, 1) = EVs(2, 0, 0)
                    EVs(2, 0, 0) = Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank)
                    EVs(2, 1, 1) = EVs(2, 1, 0)
                    EVs(2, 1, 0) = EORs(CardRemovedRank).EVs(PlayerHandIndex).TDSplitEV(UpCardRank)

                ElseIf Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) <> 0 And (Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank) > EVs(2, 0, 1) Or EVs(2, 0, 1) = 0) Then
                    EVs(2, 0, 1) = Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank)
                    EVs(2, 1, 1) = EORs(CardRemovedRank).EVs(PlayerHandIndex).TDSplitEV(UpCardRank)

                End If


                ' Margin change is (removed best - removed second) - (full best - full second),
                ' with both pairs chosen by the full-shoe ranking. Example: full stand -0.20 and
                ' hit -0.10 make hit best with a margin of 0.10. Removed stand -0.18 and hit -0.12
                ' give 0.06, so the cell shows -0.04: the gap between the top two actions shrank.
                FillNumberTextBox(EORHandArray(0, 2), EVs(0, 1, 0) - EVs(0, 1, 1) - (EVs(0, 0, 0) - EVs(0, 0, 1)), 5, False, True, False)
                FillNumberTextBox(EORHandArray(0, 5), EVs(1, 1, 0) - EVs(1, 1, 1) - (EVs(1, 0, 0) - EVs(1, 0, 1)), 5, False, True, False)
                FillNumberTextBox(EORHandArray(0, 8), EVs(2, 1, 0) - EVs(2, 1, 1) - (EVs(2, 0, 0) - EVs(2, 0, 1)), 5, False, True, False)

                ' Cells 0/1, 3/4 and 6/7 show each strategy's chosen action with the full shoe and
                ' with the card removed, coloured through FormRules.ColorTable.
                FillStratTextBox(EORHandArray(0, 0), Results.Forced.HandEVs(PlayerHandIndex).EVs.Strat(UpCardRank), False, FormRules.ColorTable)
                FillStratTextBox(EORHandArray(0, 1), EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedStrat(UpCardRank), False, FormRules.ColorTable)
                FillStratTextBox(EORHandArray(0, 3), Results.Opt.HandEVs(PlayerHandIndex).EVs.Strat(UpCardRank), False, FormRules.ColorTable)
                FillStratTextBox(EORHandArray(0, 4), EORs(CardRemovedRank).EVs(PlayerHandIndex).CDStrat(UpCardRank), False, FormRules.ColorTable)
                FillStratTextBox(EORHandArray(0, 6), Results.TD.HandEVs(PlayerHandIndex).EVs.Strat(UpCardRank), False, FormRules.ColorTable)
                FillStratTextBox(EORHandArray(0, 7), EORs(CardRemovedRank).EVs(PlayerHandIndex).TDStrat(UpCardRank), False, FormRules.ColorTable)

                ' Stand, double and surrender don't depend on strategy, so the same full, removed
                ' and difference values are written into each of the three column groups.
                For SubItem = 0 To 2
                    FillNumberTextBox(EORHandArray(1, SubItem * 3), Results.PlayerHands(PlayerHandIndex).HandEVs.StandEV(UpCardRank), 5, False, True, False)
                    FillNumberTextBox(EORHandArray(3, SubItem * 3), Results.PlayerHands(PlayerHandIndex).HandEVs.DEV(UpCardRank), 5, False, True, False)
                    FillNumberTextBox(EORHandArray(4, SubItem * 3), Results.PlayerHands(PlayerHandIndex).HandEVs.SurrEV(UpCardRank), 5, False, True, False)

                    FillNumberTextBox(EORHandArray(1, SubItem * 3 + 1), EORs(CardRemovedRank).EVs(PlayerHandIndex).StandEV(UpCardRank), 5, False, True, False)
                    FillNumberTextBox(EORHandArray(3, SubItem * 3 + 1), EORs(CardRemovedRank).EVs(PlayerHandIndex).DEV(UpCardRank), 5, False, True, False)
                    FillNumberTextBox(EORHandArray(4, SubItem * 3 + 1), EORs(CardRemovedRank).EVs(PlayerHandIndex).SurrEV(UpCardRank), 5, False, True, False)

                    ' The difference column is removed minus full, so a positive value means
                    ' removing the card raises that action's EV.
                    FillNumberTextBox(EORHandArray(1, SubItem * 3 + 2), EORs(CardRemovedRank).EVs(PlayerHandIndex).StandEV(UpCardRank) - Results.PlayerHands(PlayerHandIndex).HandEVs.StandEV(UpCardRank), 5, False, True, False)
                    FillNumberTextBox(EORHandArray(3, SubItem * 3 + 2), EORs(CardRemovedRank).EVs(PlayerHandIndex).DEV(UpCardRank) - Results.PlayerHands(PlayerHandIndex).HandEVs.DEV(UpCardRank), 5, False, True, False)
                    FillNumberTextBox(EORHandArray(4, SubItem * 3 + 2), EORs(CardRemovedRank).EVs(PlayerHandIndex).SurrEV(UpCardRank) - Results.PlayerHands(PlayerHandIndex).HandEVs.SurrEV(UpCardRank), 5, False, True, False)
                Next

                ' Hit and split differ per strategy, so each group gets its own full, removed and
                ' difference cells in rows 2 and 5.
                FillNumberTextBox(EORHandArray(2, 0), Results.Forced.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(2, 1), EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedHitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(2, 2), EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedHitEV(UpCardRank) - Results.Forced.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank), 5, False, True, False)

                FillNumberTextBox(EORHandArray(5, 0), Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(5, 1), EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedSplitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(5, 2), EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedSplitEV(UpCardRank) - Results.Forced.HandEVs(PlayerHandIndex).SplitEV(UpCardRank), 5, False, True, False)

                FillNumberTextBox(EORHandArray(2, 3), Results.Opt.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(2, 4), EORs(CardRemovedRank).EVs(PlayerHandIndex).CDHitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(2, 5), EORs(CardRemovedRank).EVs(PlayerHandIndex).CDHitEV(UpCardRank) - Results.Opt.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank), 5, False, True, False)

                FillNumberTextBox(EORHandArray(5, 3), Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(5, 4), EORs(CardRemovedRank).EVs(PlayerHandIndex).CDSplitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(5, 5), EORs(CardRemovedRank).EVs(PlayerHandIndex).CDSplitEV(UpCardRank) - Results.Opt.HandEVs(PlayerHandIndex).SplitEV(UpCardRank), 5, False, True, False)

                FillNumberTextBox(EORHandArray(2, 6), Results.TD.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(2, 7), EORs(CardRemovedRank).EVs(PlayerHandIndex).TDHitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(2, 8), EORs(CardRemovedRank).EVs(PlayerHandIndex).TDHitEV(UpCardRank) - Results.TD.HandEVs(PlayerHandIndex).EVs.HitEV(UpCardRank), 5, False, True, False)

                FillNumberTextBox(EORHandArray(5, 6), Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(5, 7), EORs(CardRemovedRank).EVs(PlayerHandIndex).TDSplitEV(UpCardRank), 5, False, True, False)
                FillNumberTextBox(EORHandArray(5, 8), EORs(CardRemovedRank).EVs(PlayerHandIndex).TDSplitEV(UpCardRank) - Results.TD.HandEVs(PlayerHandIndex).SplitEV(UpCardRank), 5, False, True, False)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds HandListBoxEORTab from Results.PlayerHands with the tab's filters, shows the count,
    ''' and then calls ClearHandEORForm(False).
    ''' </summary>
    Private Sub LoadEORHandListForm()

        Dim CardRemovedRank As Integer
        Dim ChangedOnly As Boolean
        Dim Either As Boolean
        Dim ExactMatch As Boolean
        Dim Hand As BJCAHandClass = New BJCAHandClass
        Dim i As Integer
        Dim ListAdd As Boolean
        Dim NCards As Integer
        Dim OrLess As Boolean
        Dim OrMore As Boolean
        Dim PlayerHandIndex As Integer
        Dim SoftOnly As Integer
        Dim Total As Integer
        Dim UpCardRank As Integer

        ' Index 0 means any total; otherwise the total is index + 3, so index 1 means a total of
        ' 4.
        If TotalComboBoxEORTab.SelectedIndex = 0 Then
            Total = 0
        Else
            Total = TotalComboBoxEORTab.SelectedIndex + 3
        End If
        Either = EitherCheckEORTab.Checked
        ' CInt of a Boolean gives -1 for True and 0 for False. Hand.Soft is converted the same way
        ' below, so the test matches soft with soft and hard with hard.
        SoftOnly = CInt(SoftOnlyCheckEORTab.Checked)
        ' Index 0 means any card count; otherwise the count is index + 1, so index 1 means two
        ' cards.
        If NCardsComboBoxEORTab.SelectedIndex = 0 Then
            NCards = 0
        Else
            NCards = NCardsComboBoxEORTab.SelectedIndex + 1
        End If
        UpCardRank = UCComboBoxEORTab.SelectedIndex + 1

        CardRemovedRank = CardRemovedComboBoxEORTab.SelectedIndex + 1
        OrMore = OrMoreCheckEORTab.Checked
        OrLess = OrLessCheckEORTab.Checked
        Hand = EORHand
        ExactMatch = ExactMatchCheckEORTab.Checked

        ' Items are removed from the end so the remaining indexes stay valid while the loop runs.
        For i = HandListBoxEORTab.Items.Count - 1 To 0 Step -1
            HandListBoxEORTab.Items.RemoveAt(i)
        Next

        For PlayerHandIndex = 1 To Results.NumPHands

            ListAdd = False

            ' Only hands of two or more cards that occur with this up card are listed. No hand is
            ' listed when the removed rank has no EOR results.
            If Results.PlayerHands(PlayerHandIndex).Hand.NumCards > 1 And _
               Results.PlayerHands(PlayerHandIndex).HandEVs.Prob(UpCardRank) > 0 And _
                (Not EORs(CardRemovedRank) Is Nothing) Then

                ' Without exact match, a hand must pass each filter in turn: total, softness
                ' (skipped when Either is checked), card count, and containing EORHand.
                If Not ExactMatch Then
                    If (Total = 0 Or Results.PlayerHands(PlayerHandIndex).Hand.Total = Total) Then
                        If (Either Or CInt(Results.PlayerHands(PlayerHandIndex).Hand.Soft) = SoftOnly) Then
                            ' Card count passes when no count is set, when it matches, or, with
                            ' OrMore or OrLess, when it is at least or at most NCards. Example:
                            ' NCards 3 with OrMore admits hands of 3, 4 or more cards.
                            If (NCards = 0 Or Results.PlayerHands(PlayerHandIndex).Hand.NumCards = NCards) Or _
                            (OrMore And Results.PlayerHands(PlayerHandIndex).Hand.NumCards >= NCards) Or _
                            (OrLess And Results.PlayerHands(PlayerHandIndex).Hand.NumCards <= NCards) Then
                                If Results.PlayerHands(PlayerHandIndex).Hand.Includes(Hand) Then
                                    ' With changed-only on, a hand is listed only if it has
                                    ' card-removed EVs and at least one of the forced, Opt or TD
                                    ' strategies picks a different action after the removal.
                                    If Not ChangedOnlyCheckBoxEORTab.Checked Then
                                        ListAdd = True
                                    ElseIf Not EORs(CardRemovedRank).EVs(PlayerHandIndex) Is Nothing Then
                                        If (Results.Forced.HandEVs(PlayerHandIndex).EVs.Strat(UpCardRank) <> EORs(CardRemovedRank).EVs(PlayerHandIndex).ForcedStrat(UpCardRank)) Or
                                        (Results.Opt.HandEVs(PlayerHandIndex).EVs.Strat(UpCardRank) <> EORs(CardRemovedRank).EVs(PlayerHandIndex).CDStrat(UpCardRank)) Or
                                        (Results.TD.HandEVs(PlayerHandIndex).EVs.Strat(UpCardRank) <> EORs(CardRemovedRank).EVs(PlayerHandIndex).TDStrat(UpCardRank)) Then
                                            ListAdd = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                ElseIf EORHand.SameAs(Results.PlayerHands(PlayerHandIndex).Hand) Then
                    ' Exact match skips the total, softness, count and changed-only filters and
                    ' lists only the hand equal to EORHand.
                    ListAdd = True
                End If

            End If
            If ListAdd Then
                HandListBoxEORTab.Items.Add(GetHandString(Results.PlayerHands(PlayerHandIndex).Hand))
            End If

        Next PlayerHandIndex


        ' The count is shown after the rebuild. Removing every item drops the list's selection, so
        ' the detail grid is cleared to match.
        ListSizeBoxEORTab.Text = HandListBoxEORTab.Items.Count
        ClearHandEORForm(False)

    End Sub

    ''' <summary>
    ''' Any filter change rebuilds the list.
    ''' </summary>
    Private Sub TotalComboBoxEORTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalComboBoxEORTab.SelectedIndexChanged
        LoadEORHandListForm()
    End Sub

    Private Sub ChangedOnlyCheckBoxEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangedOnlyCheckBoxEORTab.CheckedChanged
        LoadEORHandListForm()
    End Sub

    ''' <summary>
    ''' Either turns off the soft test in the list filter, so the hard and soft boxes are locked
    ''' with hard checked. Unchecking Either enables them again.
    ''' </summary>
    Private Sub EitherCheckEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EitherCheckEORTab.CheckedChanged
        If EitherCheckEORTab.Checked Then
            HardOnlyCheckEORTab.Enabled = False
            SoftOnlyCheckEORTab.Enabled = False
            HardOnlyCheckEORTab.Checked = True
            SoftOnlyCheckEORTab.Checked = False
        Else
            HardOnlyCheckEORTab.Enabled = True
            SoftOnlyCheckEORTab.Enabled = True
        End If
        LoadEORHandListForm()
    End Sub

    ''' <summary>
    ''' Hard and soft stay opposite because each handler sets the other box. The other box's handler
    ''' runs only when its value actually changes, so the pair settles without looping, though the
    ''' list may be rebuilt by both handlers.
    ''' </summary>
    Private Sub HardOnlyCheckEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardOnlyCheckEORTab.CheckedChanged
        If HardOnlyCheckEORTab.Checked Then
            SoftOnlyCheckEORTab.Checked = False
        Else
            SoftOnlyCheckEORTab.Checked = True
        End If
        LoadEORHandListForm()
    End Sub

    Private Sub SoftOnlyCheckEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftOnlyCheckEORTab.CheckedChanged
        If SoftOnlyCheckEORTab.Checked Then
            HardOnlyCheckEORTab.Checked = False
        Else
            HardOnlyCheckEORTab.Checked = True
        End If
        LoadEORHandListForm()
    End Sub

    ''' <summary>
    ''' Index 0 (any count) disables both range boxes. Index 1 (two cards) has no smaller count, so
    ''' only OrMore is offered. Index 20 (21 cards) is the top count the code handles, so only
    ''' OrLess is offered.
    ''' </summary>
    Private Sub NCardsComboBoxEORTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCardsComboBoxEORTab.SelectedIndexChanged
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
        LoadEORHandListForm()
    End Sub

    ''' <summary>
    ''' OrMore and OrLess exclude each other. Unchecking the other box raises its handler, which
    ''' rebuilds the list as well.
    ''' </summary>
    Private Sub OrMoreCheckEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrMoreCheckEORTab.CheckedChanged
        If OrMoreCheckEORTab.Checked Then
            OrLessCheckEORTab.Checked = False
        End If
        LoadEORHandListForm()
    End Sub

    Private Sub OrLessCheckEORTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrLessCheckEORTab.CheckedChanged
        If OrLessCheckEORTab.Checked Then
            OrMoreCheckEORTab.Checked = False
        End If
        LoadEORHandListForm()
    End Sub

#End Region

#Region " EOR "

    ''' <summary>
    ''' Controls of the tab. WithEvents lets the Handles clauses above attach to them.
    ''' </summary>
    Friend WithEvents ExactMatchCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents ListSizeBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents HardOnlyCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents SoftOnlyCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents OrMoreCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents EitherCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents HandListBoxEORTab As System.Windows.Forms.ListBox
    Friend WithEvents UCDetailsBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents NCardsDetailsBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents SoftDetailsCheckEORTab As System.Windows.Forms.CheckBox
    Friend WithEvents HandNameBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents TotalDetailsBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents CardRemovedDetailsBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents UCComboBoxEORTab As System.Windows.Forms.ComboBox
    Friend WithEvents CardRemovedComboBoxEORTab As System.Windows.Forms.ComboBox
    Friend WithEvents TotalComboBoxEORTab As System.Windows.Forms.ComboBox
    Friend WithEvents NCardsComboBoxEORTab As System.Windows.Forms.ComboBox
    Friend WithEvents ChangedOnlyCheckBoxEORTab As System.Windows.Forms.CheckBox

#End Region

End Class
