' Fills two results tabs from the shared Results structure: one lists only suited player hands
' with per-suit EVs, and the other filters all player hands by total, soft or hard, card count and
' a typed hand. Control change events call the list loaders, which rebuild a list box from
' Results.PlayerHands. Selecting an entry runs a detail loader, which parses the entry text back
' into a hand and looks it up again. The upcard is always the combo index plus one, so upcard 1 is
' tested against CheckAce and upcard 10 against CheckTen. HAHand holds the last validated typed
' hand and is read by the hand analysis list filter.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

    ' BEGIN PLAYER S/CDT TAB EVENT HANDLERS AND LOGIC

    'MODIFIES: The SuitedHandEVs linked control array and all other controls it contains.
    'EFFECTS: Loads the linked control array from the information currently
    '         contained in the Results data structure.
    '         A hand that cannot occur against the upcard gets zeroed EVs.
    '         Residence tab is Player CDT, hand selected is from the singleton
    '         subset specified, for the uc total indicated.


    Private Sub LoadHandSForm()
        Dim SelectedHand As New BJCAHandClass
        Dim i As Integer
        Dim j As Integer
        ' Combo index 0 maps to upcard 1 and index 9 to upcard 10, which matches the CheckAce and
        ' CheckTen tests further down.
        Dim SelectedUC As Integer = UCComboBoxSTab.SelectedIndex + 1
        ' Nothing is filled while the list has no selection, for example right after the list has
        ' been rebuilt.
        If HandListBoxSTab.SelectedIndex >= 0 Then
            SelectedHand = GetStringHand(CStr(HandListBoxSTab.Items(HandListBoxSTab.SelectedIndex)))
            ' A linear search that leaves i at the matching hand. It relies on each list entry
            ' being produced by GetHandString from one of these same hands, so that parsing it
            ' back with GetStringHand gives a hand that SameAs accepts.
            For i = 1 To Results.NumPHands
                If SelectedHand.SameAs(Results.PlayerHands(i).Hand) Then Exit For
            Next i
            HandNameBoxSTab.Text = GetHandString(Results.PlayerHands(i).Hand)
            TotalDetailsBoxSTab.Text = CStr(Results.PlayerHands(i).Hand.Total)
            SoftDetailsCheckSTab.Checked = Results.PlayerHands(i).Hand.Soft
            NCardsDetailsBoxSTab.Text = CStr(Results.PlayerHands(i).Hand.NumCards)
            UCDetailsBoxSTab.Text = CStr(SelectedUC)
            'handles the special case where basic strategy is not being used, but cannot be computed
            If Results.PlayerHands(i).HandEVs.Prob(SelectedUC) = 0 Or Not Results.UCAllowed(SelectedUC) Then
                FillNumberTextBox(NetEVBoxSTab, 0.0#, 13, False, True, False)
                FillNumberTextBox(NetBJEVBoxSTab, 0.0#, 13, False, True, False)
                ' This overwrites the formatted zero just written, so only the net EV box reads
                ' N/A while the net BJ EV box keeps a zero.
                NetEVBoxSTab.Text = "N/A"
                ' The probability is still shown in this case, so the user can see it is zero.
                FillNumberTextBox(ProbDetailsBoxSTab, Results.PlayerHands(i).HandEVs.Prob(SelectedUC), 13, False, True, True)
                ' The other boxes are cleared so that no figure of the previous hand stays on screen.
                FillStratTextBox(CDStratBoxSTab, 0, False, FormRules.ColorTable)
                For Each ClearBox As TextBox In New TextBox() {NonSuitedProbDetailsBoxSTab, StandBoxSTab, CDHitBoxSTab, DoubleBoxSTab, SurrenderBoxSTab, CDSplitBoxSTab, BJStandBoxSTab, BonusBoxSTab}
                    FillNumberTextBox(ClearBox, 0.0#, 13, False, True, False)
                Next
                ' Row 0 of SuitedHandEVsArray is a strategy box and rows 1 to 5 are numeric boxes.
                ' Columns 0 to 3 are the four suited variants, the same j index used by ProbSuited
                ' and the SuitedBonusEVs arrays.
                For j = 0 To 3
                    FillStratTextBox(SuitedHandEVsArray(0, j), 0, False, FormRules.ColorTable)
                    For Each ClearBox As TextBox In New TextBox() {SuitedHandEVsArray(1, j), SuitedHandEVsArray(2, j), SuitedHandEVsArray(3, j), SuitedHandEVsArray(4, j), SuitedHandEVsArray(5, j)}
                        FillNumberTextBox(ClearBox, 0.0#, 13, False, True, False)
                    Next
                Next j
            Else 'normal case
                FillNumberTextBox(ProbDetailsBoxSTab, Results.PlayerHands(i).HandEVs.Prob(SelectedUC), 13, False, True, True)
                FillNumberTextBox(NetEVBoxSTab, Results.PlayerHands(i).SuitedBonusEVs.SuitedNetEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(NetBJEVBoxSTab, Results.PlayerHands(i).SuitedBonusEVs.SuitedNetBJEV(SelectedUC), 13, False, True, False)
                ' The strategy, hit and split figures come from Results.Opt. Stand, double,
                ' surrender, BJ stand and bonus figures come from the hand's own HandEVs.
                FillStratTextBox(CDStratBoxSTab, Results.Opt.HandEVs(i).EVs.Strat(SelectedUC), False, FormRules.ColorTable)
                ' The non-suited probability is the whole probability minus the summed suited
                ' probabilities. For example, Prob 0.05 with SumSuited 0.012 shows 0.038.
                FillNumberTextBox(NonSuitedProbDetailsBoxSTab, Results.PlayerHands(i).HandEVs.Prob(SelectedUC) - Results.PlayerHands(i).HandEVs.SumSuited(SelectedUC), 13, False, True, True)
                FillNumberTextBox(StandBoxSTab, Results.PlayerHands(i).HandEVs.StandEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(CDHitBoxSTab, Results.Opt.HandEVs(i).EVs.HitEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(DoubleBoxSTab, Results.PlayerHands(i).HandEVs.DEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(SurrenderBoxSTab, Results.PlayerHands(i).HandEVs.SurrEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(CDSplitBoxSTab, Results.Opt.HandEVs(i).SplitEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(BJStandBoxSTab, Results.PlayerHands(i).HandEVs.BJStandEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(BonusBoxSTab, Results.PlayerHands(i).HandEVs.BonusEV(SelectedUC), 13, False, True, False)
                ' And binds tighter than Or, so this reads as (upcard 1 with CheckAce, or upcard
                ' 10 with CheckTen) and a zero BJ stand EV. For example, upcard 10 with CheckTen
                ' on and BJStandEV 0 shows a plain "0" instead of the formatted figure.
                If (SelectedUC = 1 And Results.CheckAce Or SelectedUC = 10 And Results.CheckTen) And Results.PlayerHands(i).HandEVs.BJStandEV(SelectedUC) = 0 Then
                    BJStandBoxSTab.Text = "0"
                End If
                For j = 0 To 3 'looping through suited hand EVs
                    FillStratTextBox(SuitedHandEVsArray(0, j), Results.PlayerHands(i).SuitedBonusEVs.SuitedStrat(SelectedUC, j), False, FormRules.ColorTable)
                    FillNumberTextBox(SuitedHandEVsArray(1, j), Results.PlayerHands(i).HandEVs.ProbSuited(SelectedUC, j), 13, False, True, True)
                    FillNumberTextBox(SuitedHandEVsArray(2, j), Results.PlayerHands(i).SuitedBonusEVs.SuitedStandEV(SelectedUC, j), 13, False, True, False)
                    FillNumberTextBox(SuitedHandEVsArray(3, j), Results.PlayerHands(i).SuitedBonusEVs.SuitedHitEV(SelectedUC, j), 13, False, True, False)
                    FillNumberTextBox(SuitedHandEVsArray(4, j), Results.PlayerHands(i).SuitedBonusEVs.SuitedStratBJEV(SelectedUC, j), 13, False, True, False)
                    ' As for the BJ stand box, a zero suited BJ EV against a checked up card is
                    ' shown as a plain "0".
                    If (SelectedUC = 1 And Results.CheckAce Or SelectedUC = 10 And Results.CheckTen) And Results.PlayerHands(i).SuitedBonusEVs.SuitedStratBJEV(SelectedUC, j) = 0 Then
                        SuitedHandEVsArray(4, j).Text = "0"
                    End If
                    FillNumberTextBox(SuitedHandEVsArray(5, j), Results.PlayerHands(i).SuitedBonusEVs.SuitedBonusEV(SelectedUC, j), 13, False, True, False)
                Next j
            End If
        End If
    End Sub

    ''MODIFIES: HandListBoxSTab
    ''EFFECTS: Loads the Hand List Box from the information currently contained 
    ''         in the Results data structure. Only suited hands are displayed.
    ''         Residence is the Player CDT tab.
    Private Sub LoadSuitedHandListSForm()
        Dim i As Integer
        Dim SelectedUC As Integer = UCComboBoxSTab.SelectedIndex + 1
        ' Items are removed from the last index down, so the indices still to be removed do not
        ' shift.
        For i = HandListBoxSTab.Items.Count - 1 To 0 Step -1
            HandListBoxSTab.Items.RemoveAt(i)
        Next i
        'looping through suited hands to construct list box
        For i = 1 To Results.NSuitedHands
            HandListBoxSTab.Items.Add(GetHandString(Results.PlayerHands(Results.SuitedHandsList(i)).Hand))
        Next i
        ListSizeBoxSTab.Text = CStr(HandListBoxSTab.Items.Count)
    End Sub

    ''EFFECTS: Intiates reloading of S Tab Form when new player hand selected
    Private Sub HandListBoxSTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandListBoxSTab.SelectedIndexChanged
        ' Reselecting a hand redraws all detail boxes. The list itself is left unchanged.
        LoadHandSForm()
    End Sub

    ''EFFECTS: Intiates reloading of S Tab Form when new uc selected
    Private Sub UCComboBoxSTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UCComboBoxSTab.SelectedIndexChanged
        ' The suited list does not depend on the upcard, so only the details of the current
        ' selection are reloaded.
        LoadHandSForm()
    End Sub

    ' BEGIN PLAYER HA TAB EVENT HANDLERS AND LOGIC

    'MODIFIES: The hand detail controls on the Player HA tab.
    'EFFECTS: Clears the hand details; the hand name fields are kept when leaveName is set.
    Private Sub ClearHandHAForm(ByVal leaveName As Boolean)
        ' LoadHandHAForm passes True so that the name, total, soft, card count and upcard fields
        ' it has just filled stay on screen.
        If Not leaveName Then
            HandNameBoxHATab.Text = ""
            TotalDetailsBoxHATab.Text = ""
            SoftDetailsCheckHATab.Checked = False
            NCardsDetailsBoxHATab.Text = ""
            UCDetailsBoxHATab.Text = ""
        End If
        FillStratTextBox(TDStratBoxHATab, 0, False, FormRules.ColorTable)
        ' For the TD, TC and Forced boxes the fifth argument follows that strategy's ComputeStrat
        ' flag, while the CD boxes always pass True.
        FillNumberTextBox(TDMultiplierBoxHATab, 0.0#, 0, False, Results.TD.ComputeStrat, True)
        FillStratTextBox(TCStratBoxHATab, 0, False, FormRules.ColorTable)
        FillNumberTextBox(TCMultiplierBoxHATab, 0.0#, 0, False, Results.TC.ComputeStrat, True)
        FillStratTextBox(CDStratBoxHATab, 0, False, FormRules.ColorTable)
        FillNumberTextBox(CDMultiplierBoxHATab, 0.0#, 0, False, True, True)
        FillStratTextBox(ForcedStratBoxHATab, 0, False, FormRules.ColorTable)
        FillNumberTextBox(ForcedMultiplierBoxHATab, 0.0#, 0, False, Results.Forced.ComputeStrat, True)
        ForcedPreCheckBoxHATab.Checked = False
        ForcedPostCheckBoxHATab.Checked = False
        ' The probability box is plain text and is not formatted through FillNumberTextBox, so it
        ' is blanked directly.
        ProbBoxHATab.Text = ""
        FillNumberTextBox(StandBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(DoubleBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(SurrenderBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(BJStandBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(BonusBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(TDHitBoxHATab, 0, 13, False, Results.TD.ComputeStrat, False)
        FillNumberTextBox(TDSplitBoxHATab, 0, 13, False, Results.TD.ComputeStrat, False)
        FillNumberTextBox(TCHitBoxHATab, 0, 13, False, Results.TC.ComputeStrat, False)
        FillNumberTextBox(TCSplitBoxHATab, 0, 13, False, Results.TC.ComputeStrat, False)
        FillNumberTextBox(CDHitBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(CDSplitBoxHATab, 0, 13, False, True, False)
        FillNumberTextBox(ForcedHitBoxHATab, 0, 13, False, Results.Forced.ComputeStrat, False)
        FillNumberTextBox(ForcedSplitBoxHATab, 0, 13, False, Results.Forced.ComputeStrat, False)
    End Sub


    'MODIFIES: The ProbDetails, NetEVBoxHATab, NetBJEVBox, & player hand names linked control arrays.
    '          Also the CDStratBoxHATab.
    'EFFECTS: Loads the linked control arrays from the information currently
    '         contained in the Results data structure.
    '         A hand that cannot occur against the upcard gets zeroed EVs.
    '         Residence is the Player HA tab.
    Private Sub LoadHandHAForm()
        Dim SelectedHand As New BJCAHandClass
        Dim i As Integer
        Dim SelectedUC As Integer = UCComboBoxHATab.SelectedIndex + 1
        If HandListBoxHATab.SelectedIndex >= 0 Then
            SelectedHand = GetStringHand(CStr(HandListBoxHATab.Items(HandListBoxHATab.SelectedIndex)))
            ' The same lookup as on the suited tab, with i left at the hand whose text matches the
            ' selected entry.
            For i = 1 To Results.NumPHands
                If SelectedHand.SameAs(Results.PlayerHands(i).Hand) Then Exit For
            Next i
            HandNameBoxHATab.Text = GetHandString(Results.PlayerHands(i).Hand)
            TotalDetailsBoxHATab.Text = CStr(Results.PlayerHands(i).Hand.Total)
            SoftDetailsCheckHATab.Checked = Results.PlayerHands(i).Hand.Soft
            NCardsDetailsBoxHATab.Text = CStr(Results.PlayerHands(i).Hand.NumCards)
            UCDetailsBoxHATab.Text = CStr(SelectedUC)

            'handles the special case where basic strategy is not being used, but cannot be computed
            If Results.PlayerHands(i).HandEVs.Prob(SelectedUC) = 0 Or Not Results.UCAllowed(SelectedUC) Then
                ' The detail boxes are zeroed but the identity fields set above are kept. The raw
                ' probability, which may be 0, is then written as unformatted text.
                ClearHandHAForm(True)
                ProbBoxHATab.Text = CStr(Results.PlayerHands(i).HandEVs.Prob(SelectedUC))
            Else
                'normal case
                If Results.TD.ComputeStrat Then
                    FillStratTextBox(TDStratBoxHATab, Results.TD.HandEVs(i).EVs.Strat(SelectedUC), False, FormRules.ColorTable)
                    FillNumberTextBox(TDMultiplierBoxHATab, Results.TD.HandEVs(i).Multiplier(SelectedUC), 0, False, Results.TD.ComputeStrat, True)
                Else
                    FillStratTextBox(TDStratBoxHATab, 0, False, FormRules.ColorTable)
                    FillNumberTextBox(TDMultiplierBoxHATab, 0.0#, 0, False, Results.TD.ComputeStrat, True)
                End If
                If Results.TC.ComputeStrat Then
                    FillStratTextBox(TCStratBoxHATab, Results.TC.HandEVs(i).EVs.Strat(SelectedUC), False, FormRules.ColorTable)
                    FillNumberTextBox(TCMultiplierBoxHATab, Results.TC.HandEVs(i).Multiplier(SelectedUC), 0, False, Results.TC.ComputeStrat, True)
                Else
                    FillStratTextBox(TCStratBoxHATab, 0, False, FormRules.ColorTable)
                    FillNumberTextBox(TCMultiplierBoxHATab, 0.0#, 0, False, Results.TC.ComputeStrat, True)
                End If
                FillStratTextBox(CDStratBoxHATab, Results.Opt.HandEVs(i).EVs.Strat(SelectedUC), False, FormRules.ColorTable)
                FillNumberTextBox(CDMultiplierBoxHATab, Results.Opt.HandEVs(i).Multiplier(SelectedUC), 0, False, True, True)
                If Results.Forced.ComputeStrat Then
                    FillStratTextBox(ForcedStratBoxHATab, Results.Forced.HandEVs(i).EVs.Strat(SelectedUC), False, FormRules.ColorTable)
                    FillNumberTextBox(ForcedMultiplierBoxHATab, Results.Forced.HandEVs(i).Multiplier(SelectedUC), 0, False, Results.Forced.ComputeStrat, True)
                Else
                    FillStratTextBox(ForcedStratBoxHATab, 0, False, FormRules.ColorTable)
                    FillNumberTextBox(ForcedMultiplierBoxHATab, 0.0#, 0, False, Results.Forced.ComputeStrat, True)
                End If
                ProbBoxHATab.Text = CStr(Results.PlayerHands(i).HandEVs.Prob(SelectedUC))
                FillNumberTextBox(StandBoxHATab, Results.PlayerHands(i).HandEVs.StandEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(DoubleBoxHATab, Results.PlayerHands(i).HandEVs.DEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(SurrenderBoxHATab, Results.PlayerHands(i).HandEVs.SurrEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(BJStandBoxHATab, Results.PlayerHands(i).HandEVs.BJStandEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(BonusBoxHATab, Results.PlayerHands(i).HandEVs.BonusEV(SelectedUC), 13, False, True, False)
                ' Same upcard test as on the suited tab: a zero BJ stand EV against a checked ace
                ' or ten upcard is shown as a plain "0".
                If (SelectedUC = 1 And Results.CheckAce Or SelectedUC = 10 And Results.CheckTen) And Results.PlayerHands(i).HandEVs.BJStandEV(SelectedUC) = 0 Then
                    BJStandBoxHATab.Text = "0"
                End If
                If Results.TD.ComputeStrat Then
                    FillNumberTextBox(TDHitBoxHATab, Results.TD.HandEVs(i).EVs.HitEV(SelectedUC), 13, False, True, False)
                    FillNumberTextBox(TDSplitBoxHATab, Results.TD.HandEVs(i).SplitEV(SelectedUC), 13, False, True, False)
                Else
                    FillNumberTextBox(TDHitBoxHATab, 0.0#, 13, False, True, False)
                    FillNumberTextBox(TDSplitBoxHATab, 0.0#, 13, False, True, False)
                End If
                If Results.TC.ComputeStrat Then
                    FillNumberTextBox(TCHitBoxHATab, Results.TC.HandEVs(i).EVs.HitEV(SelectedUC), 13, False, True, False)
                    FillNumberTextBox(TCSplitBoxHATab, Results.TC.HandEVs(i).SplitEV(SelectedUC), 13, False, True, False)
                Else
                    FillNumberTextBox(TCHitBoxHATab, 0.0#, 13, False, True, False)
                    FillNumberTextBox(TCSplitBoxHATab, 0.0#, 13, False, True, False)
                End If
                FillNumberTextBox(CDHitBoxHATab, Results.Opt.HandEVs(i).EVs.HitEV(SelectedUC), 13, False, True, False)
                FillNumberTextBox(CDSplitBoxHATab, Results.Opt.HandEVs(i).SplitEV(SelectedUC), 13, False, True, False)
                If Results.Forced.ComputeStrat Then
                    ' The pre and post forced flags are per upcard and come only from the Forced
                    ' results. Both are unchecked when Forced was not computed.
                    ForcedPreCheckBoxHATab.Checked = Results.Forced.HandEVs(i).PreForced(SelectedUC)
                    ForcedPostCheckBoxHATab.Checked = Results.Forced.HandEVs(i).PostForced(SelectedUC)
                    FillNumberTextBox(ForcedHitBoxHATab, Results.Forced.HandEVs(i).EVs.HitEV(SelectedUC), 13, False, True, False)
                    FillNumberTextBox(ForcedSplitBoxHATab, Results.Forced.HandEVs(i).SplitEV(SelectedUC), 13, False, True, False)
                Else
                    ForcedPreCheckBoxHATab.Checked = False
                    ForcedPostCheckBoxHATab.Checked = False
                    FillNumberTextBox(ForcedHitBoxHATab, 0.0#, 13, False, True, False)
                    FillNumberTextBox(ForcedSplitBoxHATab, 0.0#, 13, False, True, False)
                End If
            End If
        End If
    End Sub

    'EFFECTS: Loads hand list for current set of chosen options, Residence is the Player HA tab.
    Private Sub LoadHandListHAForm()
        Dim ExactMatchCheck As Boolean
        Dim EitherCheck As Boolean
        Dim HandLoad As New BJCAHandClass
        Dim i As Integer
        Dim IncludeFlag As Boolean
        Dim NCardsSelection As Integer
        Dim OrLessCheck As Boolean
        Dim OrMoreCheck As Boolean
        Dim SelectedUC As Integer
        Dim SoftOnlyCheck As Integer
        Dim TotalSelection As Integer
        ' Index 0 means any total, and any other index k filters on total k plus 3, so index 1
        ' selects total 4.
        If TotalComboBoxHATab.SelectedIndex = 0 Then
            TotalSelection = 0
        Else
            TotalSelection = TotalComboBoxHATab.SelectedIndex + 3
        End If
        EitherCheck = EitherCheckHATab.Checked
        ' CInt of a Boolean gives -1 for True and 0 for False. Soft is converted the same way on
        ' the comparison side, so the two values match.
        SoftOnlyCheck = CInt(SoftOnlyCheckHATab.Checked)
        ' Index 0 means any card count, and any other index k means k plus 1 cards, so index 1 is
        ' two cards and index 20 is 21 cards.
        If NCardsComboBoxHATab.SelectedIndex = 0 Then
            NCardsSelection = 0
        Else
            NCardsSelection = NCardsComboBoxHATab.SelectedIndex + 1
        End If
        SelectedUC = UCComboBoxHATab.SelectedIndex + 1
        OrMoreCheck = OrMoreCheckHATab.Checked
        OrLessCheck = OrLessCheckHATab.Checked
        HandLoad = HAHand
        ExactMatchCheck = ExactMatchCheckHATab.Checked
        ' The list is emptied from the end so that the remaining indices stay valid.
        For i = HandListBoxHATab.Items.Count - 1 To 0 Step -1
            HandListBoxHATab.Items.RemoveAt(i)
        Next i
        For i = 1 To Results.NumPHands
            IncludeFlag = False
            ' Only hands of two or more cards that can occur against the selected upcard are
            ' candidates.
            If Results.PlayerHands(i).Hand.NumCards > 1 And Results.PlayerHands(i).HandEVs.Prob(SelectedUC) > 0 Then
                ' In filter mode a hand must pass the total, softness, card count and card
                ' inclusion tests in turn.
                If Not ExactMatchCheck Then
                    If TotalSelection = 0 Or Results.PlayerHands(i).Hand.Total = TotalSelection Then
                        If EitherCheck Or CInt(Results.PlayerHands(i).Hand.Soft) = SoftOnlyCheck Then
                            ' The count passes when no count is chosen, when it matches exactly,
                            ' or when it lies on the chosen side of the selection under Or More or
                            ' Or Less. For example, a selection of 3 with Or More accepts 3, 4 and
                            ' more cards. Includes then requires the typed hand's cards to be
                            ' present.
                            If (NCardsSelection = 0 Or Results.PlayerHands(i).Hand.NumCards = NCardsSelection Or _
                                (OrMoreCheck And Results.PlayerHands(i).Hand.NumCards >= NCardsSelection) Or _
                                (OrLessCheck And Results.PlayerHands(i).Hand.NumCards <= NCardsSelection)) _
                                AndAlso Results.PlayerHands(i).Hand.Includes(HandLoad) Then
                                IncludeFlag = True
                            End If
                        End If
                    End If
                ElseIf HAHand.SameAs(Results.PlayerHands(i).Hand) Then
                    IncludeFlag = True
                End If
            End If
            If IncludeFlag Then HandListBoxHATab.Items.Add(GetHandString(Results.PlayerHands(i).Hand))
        Next i
        ListSizeBoxHATab.Text = CStr(HandListBoxHATab.Items.Count)
        ' The rebuilt list has no selection, so every detail field is cleared, names included.
        ClearHandHAForm(False)
    End Sub

    ''EFFECTS: Intiates reloading of HA Tab Form when Total is changed
    Private Sub TotalComboBoxHATab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalComboBoxHATab.SelectedIndexChanged
        LoadHandListHAForm()
    End Sub

    ''EFFECTS: Updates check boxes and intiates reloading of HA Tab Form when 
    '          Soft/Hard combo is changed
    Private Sub EitherCheckHATab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EitherCheckHATab.CheckedChanged
        ' Choosing either softness disables the two single-choice boxes and resets them to hard.
        ' Those assignments raise their own handlers, so the list may be rebuilt more than once
        ' before this call.
        If EitherCheckHATab.Checked Then
            HardOnlyCheckHATab.Enabled = False
            SoftOnlyCheckHATab.Enabled = False
            HardOnlyCheckHATab.Checked = True
            SoftOnlyCheckHATab.Checked = False
        Else
            HardOnlyCheckHATab.Enabled = True
            SoftOnlyCheckHATab.Enabled = True
        End If
        LoadHandListHAForm()
    End Sub

    ''EFFECTS: Updates check boxes and intiates reloading of HA Tab Form when 
    '          Soft/Hard combo is changed
    Private Sub HardOnlyCheckHATab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardOnlyCheckHATab.CheckedChanged
        ' Hard and soft are kept mutually exclusive and never both off. Setting the partner raises
        ' its handler, which then finds the values already consistent; the Checked setter raises
        ' CheckedChanged only on a real change, so there is no endless loop.
        If HardOnlyCheckHATab.Checked Then
            SoftOnlyCheckHATab.Checked = False
        Else
            SoftOnlyCheckHATab.Checked = True
        End If
        LoadHandListHAForm()
    End Sub

    ''EFFECTS: Updates check boxes and intiates reloading of HA Tab Form when 
    '          Soft/Hard combo is changed
    Private Sub SoftOnlyCheckHATab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftOnlyCheckHATab.CheckedChanged
        If SoftOnlyCheckHATab.Checked Then
            HardOnlyCheckHATab.Checked = False
        Else
            HardOnlyCheckHATab.Checked = True
        End If
        LoadHandListHAForm()
    End Sub

    ''EFFECTS: Updates check boxes and intiates reloading of HA Tab Form when 
    '          NCards is changed
    Private Sub NCardsComboBoxHATab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCardsComboBoxHATab.SelectedIndexChanged
        ' A count of any disables both range options. Two cards, the smallest listed count,
        ' disables Or Less, and index 20 (21 cards) disables Or More. Options turned off are also
        ' unchecked so that they cannot affect the filter.
        If NCardsComboBoxHATab.SelectedIndex = 0 Then
            OrMoreCheckHATab.Enabled = False
            OrLessCheckHATab.Enabled = False
            OrMoreCheckHATab.Checked = False
            OrLessCheckHATab.Checked = False
        ElseIf NCardsComboBoxHATab.SelectedIndex = 1 Then
            OrMoreCheckHATab.Enabled = True
            OrLessCheckHATab.Enabled = False
            OrLessCheckHATab.Checked = False
        ElseIf NCardsComboBoxHATab.SelectedIndex = 20 Then
            OrMoreCheckHATab.Enabled = False
            OrLessCheckHATab.Enabled = True
            OrMoreCheckHATab.Checked = False
        Else
            OrMoreCheckHATab.Enabled = True
            OrLessCheckHATab.Enabled = True
        End If
        LoadHandListHAForm()
    End Sub

    ''EFFECTS: Updates check boxes and intiates reloading of HA Tab Form when 
    '          the Or More option is changed
    Private Sub OrMoreCheckHATab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrMoreCheckHATab.CheckedChanged
        ' Or More and Or Less exclude each other. Unchecking one does not check the other, so both
        ' may be off, which means an exact count.
        If OrMoreCheckHATab.Checked Then
            OrLessCheckHATab.Checked = False
        End If
        LoadHandListHAForm()
    End Sub

    ''EFFECTS: Updates check boxes and intiates reloading of HA Tab Form when 
    '          the Or Less option is changed
    Private Sub OrLessCheckHATab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrLessCheckHATab.CheckedChanged
        If OrLessCheckHATab.Checked Then
            OrMoreCheckHATab.Checked = False
        End If
        LoadHandListHAForm()
    End Sub

    'EFFECTS: either constructs a valid hand from the string and loads the list of hands
    'or an error message is displayed
    Private Sub HandBoxHATab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HandBoxHATab.Validating
        Dim ValidHand As Boolean
        ' A hand is accepted only if the text parses as cards and the parsed total does not exceed
        ' 21.
        ValidHand = ValidCardString(HandBoxHATab.Text)
        If ValidHand Then
            HAHand = GetStringHand(HandBoxHATab.Text)
            If HAHand.Total > 21 Then ValidHand = False
        End If
        ' On rejection the box and HAHand are emptied, and e.Cancel keeps focus in the box until
        ' valid input is given.
        If Not ValidHand Then
            MsgBox("This is not a valid non-busted player hand.")
            HandBoxHATab.Text = ""
            HAHand.Empty()
            e.Cancel = True
        End If
        ' Exact matching needs a real hand of at least two cards with a nonzero total, so the
        ' option is switched off otherwise.
        If ExactMatchCheckHATab.Checked And (HAHand.NumCards < 2 Or HAHand.Total = 0) Then
            ExactMatchCheckHATab.Checked = False
        End If
        ' The list is rebuilt even after a rejection, using the emptied HAHand.
        LoadHandListHAForm()
    End Sub

End Class
