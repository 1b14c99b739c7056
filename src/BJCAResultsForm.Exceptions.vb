' Handles the hand analyzer and exception viewer tabs of the results form. Typed hands are
' validated into the shared DAHand and EHand fields, the filter controls are kept consistent with
' each other, and each change rebuilds a filtered hand list. For the exception viewer,
' LoadHandListEForm walks Results.ExceptionsList and keeps the entries that pass the upcard,
' hand-shape or exact-hand, and exception-type filters, recording each kept entry's position in
' CurrentEList. Selecting a row runs LoadHandEForm, which reads the exception through CurrentEList
' and shows the base and exception strategies and EVs side by side. Each list rebuild ends with
' ClearHandEForm, so details from an earlier selection are not left beside a new list.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " Hand Analyzer Tab "

    ''' <summary>
    ''' Parses the typed hand into DAHand and rejects it when ValidCardString fails or the total
    ''' exceeds 21. On rejection the box and DAHand are emptied and e.Cancel keeps focus in the box.
    ''' The hand list is rebuilt whether or not the hand was accepted.
    ''' </summary>
    Private Sub HandBoxDATab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HandBoxDATab.Validating
        Dim vHand As Boolean = BJCAShared.ValidCardString(HandBoxDATab.Text)
        If vHand Then
            DAHand = BJCAShared.GetStringHand(HandBoxDATab.Text)
            If DAHand.Total > 21 Then vHand = False
        End If
        If Not vHand Then
            MsgBox("This is not a valid non-busted player hand.", MsgBoxStyle.OKOnly, Nothing)
            HandBoxDATab.Text = ""
            DAHand.Empty()
            e.Cancel = True
        End If
        ' An exact match needs at least two cards and a nonzero total, so a hand that was just
        ' emptied or shortened turns exact match off. That change raises
        ' ExactMatchCheckDATab_CheckedChanged, which re-enables the filter controls.
        If ((ExactMatchCheckDATab.Checked = True) And ((DAHand.NumCards < 2) Or (DAHand.Total = 0))) Then ExactMatchCheckDATab.Checked = False
        LoadHandListDAForm()
    End Sub

    ''' <summary>
    ''' Refuses exact match when no hand is entered (total 0), silently, or when the hand has one
    ''' card, with a message. It then rebuilds the list and enables or disables the total, softness
    ''' and card-count filters. Unchecking inside this handler raises it again with Checked False,
    ''' so the enable pass runs in the nested call and again here, both with the same final state.
    ''' </summary>
    Private Sub ExactMatchCheckDATab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExactMatchCheckDATab.CheckedChanged
        If DAHand.Total = 0 Then
            ExactMatchCheckDATab.Checked = False
        ElseIf (DAHand.NumCards < 2) Then
            MsgBox("The hand must have at least two card for an exact match.", MsgBoxStyle.OKOnly, Nothing)
            ExactMatchCheckDATab.Checked = False
        End If
        LoadHandListDAForm()
        If ExactMatchCheckDATab.Checked Then
            TotalLabelDATab.Enabled = False
            TotalComboBoxDATab.Enabled = False
            SoftLabelDATab.Enabled = False
            EitherCheckDATab.Enabled = False
            HardOnlyCheckDATab.Enabled = False
            SoftOnlyCheckDATab.Enabled = False
            NCardLabelDATab.Enabled = False
            NCardsComboBoxDATab.Enabled = False
            OrMoreCheckDATab.Enabled = False
            OrLessCheckDATab.Enabled = False
        Else
            TotalLabelDATab.Enabled = True
            TotalComboBoxDATab.Enabled = True
            SoftLabelDATab.Enabled = True
            EitherCheckDATab.Enabled = True
            ' Hard only and soft only stay disabled while Either is checked, matching what
            ' EitherCheckETab_CheckedChanged does on the exception tab.
            If EitherCheckDATab.Checked Then
                HardOnlyCheckDATab.Enabled = False
                SoftOnlyCheckDATab.Enabled = False
            Else
                HardOnlyCheckDATab.Enabled = True
                SoftOnlyCheckDATab.Enabled = True
            End If
            NCardLabelDATab.Enabled = True
            NCardsComboBoxDATab.Enabled = True
            ' Restores the or more and or less controls with the same index rules as
            ' NCardsComboBoxETab_SelectedIndexChanged. That combo handler does not run when exact
            ' match is merely turned off. Index 0 clears both modifiers, while indexes 1 and 20
            ' each offer only one of them.
            If NCardsComboBoxDATab.SelectedIndex = 0 Then
                OrMoreCheckDATab.Enabled = False
                OrLessCheckDATab.Enabled = False
                OrMoreCheckDATab.Checked = False
                OrLessCheckDATab.Checked = False
            ElseIf NCardsComboBoxDATab.SelectedIndex = 1 Then
                OrMoreCheckDATab.Enabled = True
                OrLessCheckDATab.Enabled = False
                OrLessCheckDATab.Checked = False
            ElseIf NCardsComboBoxDATab.SelectedIndex = 20 Then
                OrMoreCheckDATab.Enabled = False
                OrLessCheckDATab.Enabled = True
                OrMoreCheckDATab.Checked = False
            Else
                OrMoreCheckDATab.Enabled = True
                OrLessCheckDATab.Enabled = True
            End If
        End If
    End Sub

    Private Sub HandListBoxDATab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandListBoxDATab.SelectedIndexChanged
        LoadHandDAForm()
    End Sub

    ''' <summary>
    ''' Calls LoadHandDAForm rather than LoadHandListDAForm, so an upcard change here does not
    ''' rebuild the hand list.
    ''' </summary>
    Private Sub UCComboBoxDATab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UCComboBoxDATab.SelectedIndexChanged
        LoadHandDAForm()
    End Sub

#End Region

#Region " Exception Viewer Tab "

    ''' <summary>
    ''' Blanks the exception detail panel. With leaveName False it also clears the hand identity
    ''' fields: name, total, softness, card count and upcard. The EV boxes are refilled with 0
    ''' through FillNumberTextBox using the same 13 and flag arguments as LoadHandEForm, and both
    ''' strategy boxes return to ColorTable entry 0.
    ''' </summary>
    Private Sub ClearHandEForm(ByVal leaveName As Boolean)
        If leaveName = False Then
            HandNameBoxETab.Text = ""
            TotalDetailsBoxETab.Text = ""
            SoftDetailsCheckETab.Checked = False
            NCardsDetailsBoxETab.Text = ""
            UCDetailsBoxETab.Text = ""
        End If
        ExTypeBoxETab.Text = ""
        ProbBoxETab.Text = ""
        PaircardBoxETab.Text = ""
        StateBoxETab.Text = ""
        BaseNameBoxETab.Text = ""
        BaseStratETab.Text = ""
        BaseStratETab.BackColor = FormRules.ColorTable.C(0)
        BJCAShared.FillNumberTextBox(BaseStandBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(BaseDoubleBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(BaseHitBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(BaseSurrenderBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(BaseSplitBoxETab, 0, 13, False, True, False)
        BaseHandUsedCheckETab.Checked = False
        ExNameBoxETab.Text = ""
        ExRuleNameBoxETab.Text = ""
        ExStratETab.Text = ""
        ExStratETab.BackColor = FormRules.ColorTable.C(0)
        BJCAShared.FillNumberTextBox(ExStandBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(ExDoubleBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(ExHitBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(ExSurrenderBoxETab, 0, 13, False, True, False)
        BJCAShared.FillNumberTextBox(ExSplitBoxETab, 0, 13, False, True, False)
        ExHandUsedCheckETab.Checked = False
    End Sub

    ''' <summary>
    ''' Shows the selected exception in three steps. CurrentEList turns the list row into a position
    ''' in Results.ExceptionsList. The exception type then picks which two strategy sets are
    ''' compared. The hand itself is located by its index into Results.PlayerHands and its upcard.
    ''' </summary>
    Private Sub LoadHandEForm()
        Dim baseData As BJCAStrategyClass
        Dim listHand As Boolean
        Dim exData As BJCAStrategyClass
        Dim upcard, paircard, index, listIndex, jsplit As Integer
        ' With no row selected, listIndex keeps its default of 0.
        If HandListBoxETab.SelectedIndex >= 0 Then listIndex = CurrentEList(HandListBoxETab.SelectedIndex)
        ' When no exception list exists, the panel is left as it is.
        If Results.ExceptionsList.L Is Nothing Then
        Else
            upcard = Results.ExceptionsList.L(listIndex).Upcard
            index = Results.ExceptionsList.L(listIndex).Index
            paircard = Results.ExceptionsList.L(listIndex).Paircard
            jsplit = Results.ExceptionsList.L(listIndex).SplitHand
            Dim success As Boolean = False
            ' Each case sets baseData and exData, and sets success only when the sets involved had
            ' ComputeStrat on. It also sets listHand True for types 7 to 10 and any unlisted type;
            ' those exceptions read split data by pair card and split hand.
            Select Case Results.ExceptionsList.L(listIndex).ExceptionType
                ' exception types are...
                ' 1. transition from dependent to basic
                ' 2. transition from correlated to basic
                ' 3. transition from forced to basic
                ' 4. transition from dependent to forced
                ' 5. transition from correlated to forced
                ' 6. transition from dependent to correlated
                ' 7. transition to dependent from basic
                ' 8. transition to correlated from basic
                ' 9. transition to forced from basic
                ' 10. transition to forced from dependent/correlated
                Case 1
                    If Results.TD.ComputeStrat And Results.Opt.ComputeStrat Then success = True
                    baseData = Results.TD : exData = Results.Opt
                    listHand = False
                Case 2
                    If Results.TC.ComputeStrat And Results.Opt.ComputeStrat Then success = True
                    baseData = Results.TC : exData = Results.Opt
                    listHand = False
                Case 3
                    If Results.Forced.ComputeStrat And Results.Opt.ComputeStrat Then success = True
                    baseData = Results.Forced : exData = Results.Opt
                    listHand = False
                Case 4
                    ' Example: type 4 shows TD as the base and Forced as the exception, and both
                    ' must have been computed.
                    If Results.Forced.ComputeStrat And Results.TD.ComputeStrat Then success = True
                    baseData = Results.TD : exData = Results.Forced
                    listHand = False
                Case 5
                    If Results.Forced.ComputeStrat And Results.TC.ComputeStrat Then success = True
                    baseData = Results.TC : exData = Results.Forced
                    listHand = False
                Case 6
                    If Results.TD.ComputeStrat And Results.TC.ComputeStrat Then success = True
                    baseData = Results.TD : exData = Results.TC
                    listHand = False
                Case 7
                    If Results.TD.ComputeStrat And Results.Opt.ComputeStrat Then success = True
                    baseData = Results.TD : exData = Results.Opt
                    listHand = True
                Case 8
                    If Results.TC.ComputeStrat And Results.Opt.ComputeStrat Then success = True
                    baseData = Results.TC : exData = Results.Opt
                    listHand = True
                Case 9
                    If Results.Forced.ComputeStrat And Results.Opt.ComputeStrat Then success = True
                    baseData = Results.Forced : exData = Results.Opt
                    listHand = True
                Case 10
                    ' Type 10 and any unlisted type compare Opt with itself, so only Opt has to be
                    ' computed.
                    If Results.Opt.ComputeStrat Then success = True
                    baseData = Results.Opt : exData = Results.Opt
                    listHand = True
                Case Else
                    If Results.Opt.ComputeStrat Then success = True
                    baseData = Results.Opt : exData = Results.Opt
                    listHand = True
            End Select
            ' The hand identity fields are filled even when success is False. In that case the
            ' strategy and EV fields keep whatever was last written to them.
            HandNameBoxETab.Text = BJCAShared.GetHandString(Results.PlayerHands(index).Hand)
            TotalDetailsBoxETab.Text = CStr(Results.PlayerHands(index).Hand.Total)
            SoftDetailsCheckETab.Checked = Results.PlayerHands(index).Hand.Soft
            NCardsDetailsBoxETab.Text = CStr(Results.PlayerHands(index).Hand.NumCards)
            UCDetailsBoxETab.Text = CStr(upcard)
            If success Then
                BaseNameBoxETab.Text = baseData.Name
                ExNameBoxETab.Text = exData.Name
                ExTypeBoxETab.Text = Results.C.ExText(Results.ExceptionsList.L(listIndex).ExceptionType)
                ExRuleNameBoxETab.Text = Results.ExceptionsList.L(listIndex).ExceptionName
                ' Prob is indexed by upcard, as are all the EV and strategy arrays below.
                ProbBoxETab.Text = CStr(Results.PlayerHands(index).HandEVs.Prob(upcard))
                ' Post-split exceptions show the pair card and the shoe state stored on the
                ' exception. All other exceptions show no pair card and the label Pre-Split.
                If listHand Then
                    PaircardBoxETab.Text = CStr(paircard)
                    StateBoxETab.Text = Results.ExceptionsList.L(listIndex).ShoeState
                Else
                    PaircardBoxETab.Text = ""
                    StateBoxETab.Text = "Pre-Split"
                End If
                ' The base side reads the unsplit EVs entry for the hand, whatever the exception
                ' type. Its stand, double and surrender EVs come from Results.PlayerHands, while
                ' the strategy, hit EV, split EV and hand-used flag come from baseData.
                BaseStratETab.Text = StratShortText(baseData.HandEVs(index).EVs.Strat(upcard))
                BaseStratETab.BackColor = FormRules.ColorTable.C(baseData.HandEVs(index).EVs.Strat(upcard))
                BJCAShared.FillNumberTextBox(BaseStandBoxETab, Results.PlayerHands(index).HandEVs.StandEV(upcard), 13, False, True, False)
                BJCAShared.FillNumberTextBox(BaseDoubleBoxETab, Results.PlayerHands(index).HandEVs.DEV(upcard), 13, False, True, False)
                BJCAShared.FillNumberTextBox(BaseHitBoxETab, baseData.HandEVs(index).EVs.HitEV(upcard), 13, False, True, False)
                BJCAShared.FillNumberTextBox(BaseSurrenderBoxETab, Results.PlayerHands(index).HandEVs.SurrEV(upcard), 13, False, True, False)
                BJCAShared.FillNumberTextBox(BaseSplitBoxETab, baseData.HandEVs(index).SplitEV(upcard), 13, False, True, False)
                BaseHandUsedCheckETab.Checked = (baseData.HandEVs(index).HandUsed(upcard) <> 0)
                If listHand Then
                    ' PairIndex maps the pair card to the first index of SplitData and SplitEVs,
                    ' and jsplit selects the split hand. The exception strategy, hit, stand,
                    ' double and surrender values are therefore read from that split entry. The
                    ' hand-used flag and split EV still come from the unsplit entries.
                    ExStratETab.Text = StratShortText(exData.HandEVs(index).SplitData(Results.PlayerHands(index).PairIndex(paircard), jsplit).Strat(upcard))
                    ExStratETab.BackColor = FormRules.ColorTable.C(exData.HandEVs(index).SplitData(Results.PlayerHands(index).PairIndex(paircard), jsplit).Strat(upcard))
                    BJCAShared.FillNumberTextBox(ExStandBoxETab, Results.PlayerHands(index).SplitEVs(Results.PlayerHands(index).PairIndex(paircard), jsplit).StandEV(upcard), 13, False, True, False)
                    BJCAShared.FillNumberTextBox(ExDoubleBoxETab, Results.PlayerHands(index).SplitEVs(Results.PlayerHands(index).PairIndex(paircard), jsplit).DEV(upcard), 13, False, True, False)
                    BJCAShared.FillNumberTextBox(ExHitBoxETab, exData.HandEVs(index).SplitData(Results.PlayerHands(index).PairIndex(paircard), jsplit).HitEV(upcard), 13, False, True, False)
                    BJCAShared.FillNumberTextBox(ExSurrenderBoxETab, Results.PlayerHands(index).SplitEVs(Results.PlayerHands(index).PairIndex(paircard), jsplit).SurrEV(upcard), 13, False, True, False)
                    ExHandUsedCheckETab.Checked = (exData.HandEVs(index).HandUsed(upcard) <> 0)
                    BJCAShared.FillNumberTextBox(ExSplitBoxETab, exData.HandEVs(index).SplitEV(upcard), 13, False, True, False)
                Else
                    ' Pre-split exceptions read both sides from the same unsplit entries. Stand,
                    ' double and surrender therefore match between the two panels, and only the
                    ' strategy, hit EV, split EV and hand-used flag can differ.
                    ExStratETab.Text = StratShortText(exData.HandEVs(index).EVs.Strat(upcard))
                    ExStratETab.BackColor = FormRules.ColorTable.C(exData.HandEVs(index).EVs.Strat(upcard))
                    BJCAShared.FillNumberTextBox(ExStandBoxETab, Results.PlayerHands(index).HandEVs.StandEV(upcard), 13, False, True, False)
                    BJCAShared.FillNumberTextBox(ExDoubleBoxETab, Results.PlayerHands(index).HandEVs.DEV(upcard), 13, False, True, False)
                    BJCAShared.FillNumberTextBox(ExHitBoxETab, exData.HandEVs(index).EVs.HitEV(upcard), 13, False, True, False)
                    BJCAShared.FillNumberTextBox(ExSurrenderBoxETab, Results.PlayerHands(index).HandEVs.SurrEV(upcard), 13, False, True, False)
                    ExHandUsedCheckETab.Checked = (exData.HandEVs(index).HandUsed(upcard) <> 0)
                    BJCAShared.FillNumberTextBox(ExSplitBoxETab, exData.HandEVs(index).SplitEV(upcard), 13, False, True, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the exception hand list from the filter controls. CurrentEList records which
    ''' ExceptionsList entry each row stands for, and LoadHandEForm relies on that mapping.
    ''' </summary>
    Private Sub LoadHandListEForm()
        Dim Either As Boolean
        Dim Includer As BJCAHandClass = New BJCAHandClass
        Dim MatchTotal, MatchNCards, UC As Integer
        Dim SoftDefined As Integer
        Dim OrMore, OrLess, PreSplit, PostSplit, success As Boolean
        ' Total combo index 0 means any total; any other index maps to index + 3. For example,
        ' index 1 selects a total of 4 and index 18 a total of 21.
        MatchTotal = TotalComboBoxETab.SelectedIndex
        If MatchTotal = 0 Then
            MatchTotal = 0
        Else
            MatchTotal = MatchTotal + 3
        End If
        ' With Either checked, soft and hard hands both pass.
        Either = EitherCheckETab.Checked
        ' CInt(True) is -1 in Visual Basic, so negating it gives 1 for soft only and 0 otherwise.
        ' The softness test below converts Hand.Soft the same way, so both sides compare as 0 or
        ' 1.
        SoftDefined = -CInt(SoftOnlyCheckETab.Checked)
        ' Card-count index 0 means any count; any other index maps to index + 1. Index 1 is
        ' therefore 2 cards and index 20 is 21 cards, the two ends where the combo handler offers
        ' only one of or more and or less.
        MatchNCards = NCardsComboBoxETab.SelectedIndex
        If MatchNCards = 0 Then
            MatchNCards = 0
        Else
            MatchNCards = MatchNCards + 1
        End If
        OrMore = OrMoreCheckETab.Checked
        OrLess = OrLessCheckETab.Checked
        UC = UCComboBoxETab.SelectedIndex
        PreSplit = PreSplitCheckETab.Checked
        PostSplit = PostSplitCheckETab.Checked
        ' Includer takes the hand typed in HandBoxETab, for the Includes test below.
        Includer = EHand
        Dim ExactM As Boolean = ExactMatchCheckETab.Checked
        Dim cCount, countE As Integer
        ' Rows are removed from the end so the remaining indexes stay valid during removal.
        For cCount = HandListBoxETab.Items.Count - 1 To 0 Step -1
            HandListBoxETab.Items.RemoveAt(cCount)
        Next cCount
        ' CurrentEList restarts with one slot and grows with ReDim Preserve as rows are added.
        ReDim CurrentEList(0)
        For countE = 0 To Results.ExceptionsList.NumExceptions - 1
            success = False
            ' Upcard index 0 accepts every upcard; any other index must equal the exception's
            ' upcard value. This test sits outside the exact-match branch, so the last upcard
            ' choice still applies while exact mode has that combo disabled.
            If (UC = 0) Or (UC = Results.ExceptionsList.L(countE).Upcard) Then
                If ExactM = False Then
                    If MatchTotal = 0 Or Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand.Total = MatchTotal Then
                        If Either Or (-CInt(Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand.Soft) = SoftDefined) Then
                            ' A card count passes when the count filter is off, when it is equal,
                            ' or when it lies on the chosen side of MatchNCards. AndAlso then also
                            ' requires Hand.Includes(Includer). Example: MatchNCards 3 with OrMore
                            ' passes 3-, 4- and 5-card hands and rejects 2-card hands.
                            If ((MatchNCards = 0) Or (Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand.NumCards = MatchNCards) Or ((OrMore) And (Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand.NumCards >= MatchNCards)) Or ((OrLess) And (Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand.NumCards <= MatchNCards))) AndAlso Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand.Includes(Includer) Then
                                success = True
                            End If
                        End If
                    End If
                ElseIf EHand.SameAs(Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand) Then
                    success = True
                End If
            End If
            If success Then
                ' The type combo narrows by exception kind, and the pre-split and post-split boxes
                ' narrow by phase. Types 1 and 3 need PreSplit, types 7, 9 and 10 need PostSplit,
                ' and types 2, 4, 5, 6 and 8 are dropped under every listed index. Index 0 keeps
                ' 1, 3, 7, 9 and 10; index 1 keeps 1 and 7; index 2 keeps 3 and 9; index 3 keeps
                ' 10. Example: type 9 with PostSplit checked survives indexes 0 and 2 only.
                Select Case ExTypeComboBoxETab.SelectedIndex
                    Case 0 ' all
                        Select Case Results.ExceptionsList.L(countE).ExceptionType
                            Case 1 ' trans from dep to basic
                                If PreSplit = False Then success = False
                            Case 7 ' trans from basic to dep
                                If PostSplit = False Then success = False
                            Case 3 ' trans from forced to basic
                                If PreSplit = False Then success = False
                            Case 9 ' trans from basic to forced
                                If PostSplit = False Then success = False
                            Case 10 ' trans from dep to forced
                                If PostSplit = False Then success = False
                            Case Else
                                success = False
                        End Select
                    Case 1 ' dependent
                        Select Case Results.ExceptionsList.L(countE).ExceptionType
                            Case 1 ' trans from dep to basic
                                If PreSplit = False Then success = False
                            Case 7 ' trans from basic to dep
                                If PostSplit = False Then success = False
                            Case 3 ' trans from forced to basic
                                success = False
                            Case 9 ' trans from basic to forced
                                success = False
                            Case 10 ' trans from dep to forced
                                success = False
                            Case Else
                                success = False
                        End Select
                    Case 2 ' basic
                        Select Case Results.ExceptionsList.L(countE).ExceptionType
                            Case 1 ' trans from dep to basic
                                success = False
                            Case 7 ' trans from basic to dep
                                success = False
                            Case 3 ' trans from forced to basic
                                If PreSplit = False Then success = False
                            Case 9 ' trans from basic to forced
                                If PostSplit = False Then success = False
                            Case 10 ' trans from dep to forced
                                success = False
                            Case Else
                                success = False
                        End Select
                    Case 3 ' forced
                        Select Case Results.ExceptionsList.L(countE).ExceptionType
                            Case 1 ' trans from dep to basic
                                success = False
                            Case 7 ' trans from basic to dep
                                success = False
                            Case 3 ' trans from forced to basic
                                success = False
                            Case 9 ' trans from basic to forced
                                success = False
                            Case 10 ' trans from dep to forced
                                If PostSplit = False Then success = False
                            Case Else
                                success = False
                        End Select
                End Select
            End If
            ' Each kept row appends its ExceptionsList position, so row r maps to CurrentEList(r).
            ' Resizing to Items.Count leaves the array one slot longer than the list.
            If success Then
                HandListBoxETab.Items.Add(BJCAShared.GetHandString(Results.PlayerHands(Results.ExceptionsList.L(countE).Index).Hand))
                ReDim Preserve CurrentEList(HandListBoxETab.Items.Count)
                CurrentEList(HandListBoxETab.Items.Count - 1) = countE
            End If
        Next
        ListSizeBoxETab.Text = CStr(HandListBoxETab.Items.Count)
        ' The rebuilt list has no selected row, so the whole detail panel is cleared, hand
        ' identity included.
        ClearHandEForm(False)
    End Sub

    Private Sub HandListBoxETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandListBoxETab.SelectedIndexChanged
        LoadHandEForm()
    End Sub

    Private Sub TotalComboBoxETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalComboBoxETab.SelectedIndexChanged
        LoadHandListEForm()
    End Sub

    ''' <summary>
    ''' Checking Either forces hard only on and soft only off, which sets SoftDefined to 0; Either
    ''' itself lets both soft and hard hands through. Each forced change raises the other handlers,
    ''' so the list can be rebuilt more than once.
    ''' </summary>
    Private Sub EitherCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EitherCheckETab.CheckedChanged
        If EitherCheckETab.Checked Then
            HardOnlyCheckETab.Enabled = False
            SoftOnlyCheckETab.Enabled = False
            HardOnlyCheckETab.Checked = True
            SoftOnlyCheckETab.Checked = False
        Else
            HardOnlyCheckETab.Enabled = True
            SoftOnlyCheckETab.Enabled = True
        End If
        LoadHandListEForm()
    End Sub

    ''' <summary>
    ''' Hard only and soft only act as a pair: clearing one sets the other. The cascade stops
    ''' because the second handler assigns a value the first box already has, and that raises no
    ''' further CheckedChanged.
    ''' </summary>
    Private Sub HardOnlyCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardOnlyCheckETab.CheckedChanged
        If HardOnlyCheckETab.Checked Then
            SoftOnlyCheckETab.Checked = False
        Else
            SoftOnlyCheckETab.Checked = True
        End If
        LoadHandListEForm()
    End Sub

    Private Sub SoftOnlyCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftOnlyCheckETab.CheckedChanged
        If SoftOnlyCheckETab.Checked Then
            HardOnlyCheckETab.Checked = False
        Else
            HardOnlyCheckETab.Checked = True
        End If
        LoadHandListEForm()
    End Sub

    ''' <summary>
    ''' Index 0 (any count) turns both modifiers off and clears them. Index 1 (2 cards) offers only
    ''' or more, index 20 (21 cards) offers only or less, and every other index offers both.
    ''' </summary>
    Private Sub NCardsComboBoxETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCardsComboBoxETab.SelectedIndexChanged
        If NCardsComboBoxETab.SelectedIndex = 0 Then
            OrMoreCheckETab.Enabled = False
            OrLessCheckETab.Enabled = False
            OrMoreCheckETab.Checked = False
            OrLessCheckETab.Checked = False
        ElseIf NCardsComboBoxETab.SelectedIndex = 1 Then
            OrMoreCheckETab.Enabled = True
            OrLessCheckETab.Enabled = False
            OrLessCheckETab.Checked = False
        ElseIf NCardsComboBoxETab.SelectedIndex = 20 Then
            OrMoreCheckETab.Enabled = False
            OrLessCheckETab.Enabled = True
            OrMoreCheckETab.Checked = False
        Else
            OrMoreCheckETab.Enabled = True
            OrLessCheckETab.Enabled = True
        End If
        LoadHandListEForm()
    End Sub

    ''' <summary>
    ''' Or more and or less exclude each other. Unchecking the other box raises its handler, which
    ''' rebuilds the list again.
    ''' </summary>
    Private Sub OrMoreCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrMoreCheckETab.CheckedChanged
        If OrMoreCheckETab.Checked Then OrLessCheckETab.Checked = False
        LoadHandListEForm()
    End Sub

    Private Sub OrLessCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrLessCheckETab.CheckedChanged
        If OrLessCheckETab.Checked Then OrMoreCheckETab.Checked = False
        LoadHandListEForm()
    End Sub

    Private Sub UCComboBoxETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UCComboBoxETab.SelectedIndexChanged
        LoadHandListEForm()
    End Sub

    ''' <summary>
    ''' Validity is checked character by character here, unlike on the hand analyzer tab: only A,
    ''' the digits 1 to 9 and T are accepted, letters in either case. A hand totalling over 21 is
    ''' also rejected. Rejection empties the box and EHand and cancels the focus change, but the
    ''' list is rebuilt either way.
    ''' </summary>
    Private Sub HandBoxETab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HandBoxETab.Validating
        Dim vHand As Boolean = True
        Dim ss As String
        Dim ii As Integer
        For ii = 0 To HandBoxETab.Text.Length - 1
            ss = CStr(HandBoxETab.Text.Chars(ii))
            Select Case ss
                Case "A", "a", "1", "2", "3", "4", "5", "6", "7", "8", "9", "T", "t"
                Case Else
                    vHand = False
            End Select
        Next ii
        If vHand Then
            EHand = BJCAShared.GetStringHand(HandBoxETab.Text)
            If EHand.Total > 21 Then vHand = False
        End If
        If Not vHand Then
            MsgBox("This is not a valid non-busted player hand.", MsgBoxStyle.OKOnly, Nothing)
            HandBoxETab.Text = ""
            EHand.Empty()
            e.Cancel = True
        End If
        ' Exact match is turned off when the remaining hand has fewer than two cards or a zero
        ' total, the same conditions ExactMatchCheckETab_CheckedChanged refuses.
        If ((ExactMatchCheckETab.Checked = True) And ((EHand.NumCards < 2) Or (EHand.Total = 0))) Then ExactMatchCheckETab.Checked = False
        LoadHandListEForm()
    End Sub

    ''' <summary>
    ''' Uses the same guards as the hand analyzer's exact-match handler, but exact mode here also
    ''' disables the upcard filter. The list is rebuilt before the controls are re-enabled, which
    ''' does not matter because LoadHandListEForm reads selections and check states, not whether a
    ''' control is enabled.
    ''' </summary>
    Private Sub ExactMatchCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExactMatchCheckETab.CheckedChanged
        If EHand.Total = 0 Then
            ExactMatchCheckETab.Checked = False
        ElseIf (EHand.NumCards < 2) Then
            MsgBox("The hand must have at least two card for an exact match.", MsgBoxStyle.OKOnly, Nothing)
            ExactMatchCheckETab.Checked = False
        End If
        LoadHandListEForm()
        If ExactMatchCheckETab.Checked Then
            TotalLabelETab.Enabled = False
            TotalComboBoxETab.Enabled = False
            SoftLabelETab.Enabled = False
            EitherCheckETab.Enabled = False
            HardOnlyCheckETab.Enabled = False
            SoftOnlyCheckETab.Enabled = False
            NCardLabelETab.Enabled = False
            NCardsComboBoxETab.Enabled = False
            OrMoreCheckETab.Enabled = False
            OrLessCheckETab.Enabled = False
            UCLabelETab.Enabled = False
            UCComboBoxETab.Enabled = False
        Else
            TotalLabelETab.Enabled = True
            TotalComboBoxETab.Enabled = True
            SoftLabelETab.Enabled = True
            EitherCheckETab.Enabled = True
            If EitherCheckETab.Checked Then
                HardOnlyCheckETab.Enabled = False
                SoftOnlyCheckETab.Enabled = False
            Else
                HardOnlyCheckETab.Enabled = True
                SoftOnlyCheckETab.Enabled = True
            End If
            NCardLabelETab.Enabled = True
            NCardsComboBoxETab.Enabled = True
            ' Restores the or more and or less states with the same index rules as
            ' NCardsComboBoxETab_SelectedIndexChanged, because that handler does not run when
            ' exact match is merely turned off.
            If NCardsComboBoxETab.SelectedIndex = 0 Then
                OrMoreCheckETab.Enabled = False
                OrLessCheckETab.Enabled = False
                OrMoreCheckETab.Checked = False
                OrLessCheckETab.Checked = False
            ElseIf NCardsComboBoxETab.SelectedIndex = 1 Then
                OrMoreCheckETab.Enabled = True
                OrLessCheckETab.Enabled = False
                OrLessCheckETab.Checked = False
            ElseIf NCardsComboBoxETab.SelectedIndex = 20 Then
                OrMoreCheckETab.Enabled = False
                OrLessCheckETab.Enabled = True
                OrMoreCheckETab.Checked = False
            Else
                OrMoreCheckETab.Enabled = True
                OrLessCheckETab.Enabled = True
            End If
            UCLabelETab.Enabled = True
            UCComboBoxETab.Enabled = True
        End If
    End Sub

#End Region

End Class
