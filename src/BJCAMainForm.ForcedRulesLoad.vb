Imports System.ComponentModel

Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

#Region " Functions and Subroutines called by Windows Form Designer "

    ''' <summary>
    ''' Rebuilds the forced table rule list from the grid cells that hold a forced play. Rules come
    ''' out ordered by upcard, then hard totals, hard compositions, soft cells and pairs.
    ''' </summary>
    Private Sub GetFormForcedTables()

        Dim c As Integer
        Dim up, t As Integer
        Dim upstring As String
        Dim tempforcedrule As New BJCAForcedRulesClass

        ' The list is emptied first, so each call replaces every earlier table rule.
        FormRules.ForcedStrat.ForcedTableRulesList.Empty()

        ' Every table rule gets ExactMatch and RuleOn, and the tab's pre-split and post-split
        ' checkboxes apply to all of them alike.
        tempforcedrule.ExactMatch = True
        tempforcedrule.RuleOn = True
        tempforcedrule.PreSplit = ForcedTablePreCheckFSTab.Checked
        tempforcedrule.PostSplit = ForcedTablePostCheckFSTab.Checked

        ' get actual hard and soft table data from forced table
        For up = 0 To 9

            ' Upcard 1 is ace and 10 is ten. upstring turns this into A, 2 to 9, or T for the rule
            ' names.
            tempforcedrule.Upcard = up + 1

            Select Case up
                Case 0
                    upstring = "A"
                Case 9
                    upstring = "T"
                Case Else
                    upstring = CType(up + 1, String)
            End Select

            For t = 0 To 16
                ' Index 0 marks a cell with no forced play. Any higher value is the strategy code
                ' copied into Strat.
                If Me.HardTDForcedTableArray(t, up).Index > StratBlank Then
                    tempforcedrule.Hand = CloneObject(Me.HardTDForcedTableArray(t, up).Hand)
                    tempforcedrule.Strat = Me.HardTDForcedTableArray(t, up).Index
                    tempforcedrule.UseSpecificHand = False
                    ' For example, hard 16 against a ten is named "H16 vs T " followed by the long
                    ' strategy text.
                    tempforcedrule.Name = "H" & CStr(tempforcedrule.Hand.Total) & " vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(tempforcedrule)
                End If
            Next

            ' There are 36 rows, the number of ways to pick two different ranks from 2 to 10.
            For t = 0 To 35
                If Me.HardCDForcedTableArray(t, up).Index > StratBlank Then
                    tempforcedrule.Hand = CloneObject(Me.HardCDForcedTableArray(t, up).Hand)
                    tempforcedrule.Strat = Me.HardCDForcedTableArray(t, up).Index
                    tempforcedrule.UseSpecificHand = True

                    tempforcedrule.Name = ""

                    ' The name lists each rank present once, low to high, and never the ace. A 3
                    ' and a 9 give "39".
                    For c = 2 To 10
                        If tempforcedrule.Hand.Cards(c) > 0 Then
                            If c = 10 Then
                                tempforcedrule.Name = tempforcedrule.Name & "T"
                            Else
                                tempforcedrule.Name = tempforcedrule.Name & CStr(c)
                            End If
                        End If
                    Next

                    tempforcedrule.Name = tempforcedrule.Name & " vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(tempforcedrule)
                End If
            Next

            For t = 0 To 8
                If Me.SoftTDForcedTableArray(t, up).Index > StratBlank Then
                    tempforcedrule.Hand = CloneObject(Me.SoftTDForcedTableArray(t, up).Hand)
                    tempforcedrule.Strat = Me.SoftTDForcedTableArray(t, up).Index
                    tempforcedrule.UseSpecificHand = False
                    tempforcedrule.Name = "S" & CStr(tempforcedrule.Hand.Total) & " vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(tempforcedrule)
                End If

                If Me.SoftCDForcedTableArray(t, up).Index > StratBlank Then
                    tempforcedrule.Hand = CloneObject(Me.SoftCDForcedTableArray(t, up).Hand)
                    tempforcedrule.Strat = Me.SoftCDForcedTableArray(t, up).Index
                    tempforcedrule.UseSpecificHand = True
                    ' Soft names drop the ace's 11, so soft 17 becomes "A6".
                    tempforcedrule.Name = "A" & CStr(tempforcedrule.Hand.Total - 11) & " vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(tempforcedrule)
                End If
            Next

            For t = 0 To 9
                If Me.PairCDForcedTableArray(t, up).Index > StratBlank Then
                    tempforcedrule.Hand = CloneObject(Me.PairCDForcedTableArray(t, up).Hand)
                    tempforcedrule.Strat = Me.PairCDForcedTableArray(t, up).Index
                    If (t = 0 Or t = 1) And tempforcedrule.Strat = 7 Then tempforcedrule.Strat = 10 ' because original forced pair chart has YN combo that is now YNS
                    tempforcedrule.UseSpecificHand = True
                    Select Case t
                        Case 0
                            tempforcedrule.Name = "AA vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                        Case 9
                            tempforcedrule.Name = "TT vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                        Case Else
                            ' Middle rows repeat rank t + 1 twice, so row 4 gives "55".
                            tempforcedrule.Name = CStr(t + 1) & CStr(t + 1) & " vs " & upstring & " " & StratLongText(tempforcedrule.Strat)
                    End Select
                    FormRules.ForcedStrat.ForcedTableRulesList.AddForcedRule(tempforcedrule)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Reverse of GetFormForcedTables. It clears the grids, then places each table rule by its card
    ''' count: 0 for total rules, 2 for composition and pair rules.
    ''' </summary>
    Private Sub LoadFormForcedTables()

        Dim ruleindex As Integer
        Dim found As Boolean
        Dim ft, c As Integer

        Call ClearForcedTables()

        For ruleindex = 0 To FormRules.ForcedStrat.ForcedTableRulesList.NumRules - 1

            '' NOTE: This is buggy if more than one rule for the same hand.

            Select Case FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.NumCards
                Case 0
                    ' not using suit
                    If Not FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Soft Then ' 0 soft means hard
                        ' Hard total rows start at 5: total 5 is row 0 and 21 is row 16, matching
                        ' the 0 to 16 loop in GetFormForcedTables. Upcard 1 (ace) to 10 maps to
                        ' columns 0 to 9.
                        HardTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 5, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat
                        HardTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 5, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Text = StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                        HardTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 5, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                    Else
                        ' Soft total rows start at 13, so soft 13 is row 0 and soft 21 is row 8.
                        SoftTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat
                        SoftTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Text = StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                        SoftTDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                    End If
                Case 2 ' only pairs and soft total of A and X (soft X  impossible) with 2 cards
                    ' A two-card hand goes to the pair or hard grids when it is hard or holds two
                    ' aces. Any other soft two-card hand is an ace plus one other card and goes to
                    ' the soft composition grid. Hands with a card count other than 0 or 2 match
                    ' no case and appear in no grid.
                    If Not FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Soft Or FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Cards(1) = 2 Then
                        ' we know for sure that if soft, hand is pair
                        ' we know if hard hand, then hand is not pair (if pair then value for hand must be in range (4,20) - even 2,2 is soft)
                        ' if hand is soft aceful must be up card!
                        found = False
                        For ft = 1 To 10 ' ace to 10 have to have card at start
                            If FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Cards(ft) = 2 Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            ' hard hand with card c
                            For c = 0 To 35 ' smallest to largest hard hands
                                ' Hard two-card hands are found by comparing with each cell's own
                                ' hand through SameAs, not by computing an index. A hand that
                                ' matches no cell is left off the grid.
                                If FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.SameAs(HardCDForcedTableArray(c, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Hand) Then
                                    HardCDForcedTableArray(c, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat
                                    HardCDForcedTableArray(c, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Text = StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                                    HardCDForcedTableArray(c, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                                    Exit For
                                End If
                            Next
                        Else
                            ' The pair of rank ft sits in row ft - 1, so aces are row 0 and tens
                            ' row 9. This is the order the pair names follow in
                            ' GetFormForcedTables.
                            PairCDForcedTableArray(ft - 1, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat
                            PairCDForcedTableArray(ft - 1, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Text = StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                            PairCDForcedTableArray(ft - 1, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                        End If
                    Else
                        ' Same offset as the soft total grid: ace-2 (soft 13) is row 0 and ace-ten
                        ' (soft 21) is row 8.
                        SoftCDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Index = FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat
                        SoftCDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).Text = StratShortText(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                        SoftCDForcedTableArray(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Hand.Total - 13, FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Upcard - 1).BackColor = FormRules.ColorTable.C(FormRules.ForcedStrat.ForcedTableRulesList.L(ruleindex).Strat)
                    End If
            End Select

        Next
    End Sub

#End Region

#Region " Form Specific Functions and Subroutines "


    Private Sub PopulateForcedRulesHandRulesTable()

        Dim count As Integer

        ' create an array of card entry boxes on the form representing the cards of a hand.
        ' array indexed from A to T

        For count = 0 To 9

            Dim tempTextbox As New IndexedTextBox 'IndexedTextBox instead of normal Textbox

            tempTextbox.ImeMode = ImeMode.On
            tempTextbox.TextAlign = HorizontalAlignment.Center
            ' Boxes are 32 wide and placed 32 apart from x = 288, so they sit edge to edge with
            ' the ace at the left and the ten at the right. Index runs 0 for ace to 9 for ten.
            tempTextbox.Location = New Point(20 + 268 + 32 * count, 120)
            tempTextbox.Size = New Size(32, 20)
            tempTextbox.Index = count

            ForcedRulesHandArray(count) = tempTextbox
            Me.ForcedRuleDetailsGroupFSTab.Controls.Add(tempTextbox)

            AddHandler tempTextbox.Validating, AddressOf ForcedRulesHandArrayHandler_Validating

        Next count

    End Sub

    ''' <summary>
    ''' Runs when a card box is validated. It recomputes total, softness and card count from all ten
    ''' boxes, then writes them to ForcedRule.Hand and the summary boxes.
    ''' </summary>
    Private Sub ForcedRulesHandArrayHandler_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ForcedRulesHandArrayHandler.Validating

        ' Each box's upper limit comes from MaxHandNumCards for that box's rank. On bad input the
        ' box is reset to 0 and e.Cancel keeps focus on it.
        If Not CheckValidInteger(CType(sender, TextBox).Text, 0, MaxHandNumCards(CType(sender, IndexedTextBox).Index), True) Then

            CType(sender, IndexedTextBox).Text = CType(0, String)
            e.Cancel = True

        Else

            Dim c, i As Integer
            Dim total As Integer = 0
            Dim soft As Boolean = False
            Dim ncards As Integer = 0

            For i = 1 To 10
                c = CInt(ForcedRulesHandArray(i - 1).Text)
                total = total + c * i
                ncards = ncards + c
            Next i

            ' Aces are counted as 1 at first. When that total is below 12 and the hand holds an
            ' ace, one ace counts as 11 instead and the hand is soft. For ace and 6: 1 + 6 = 7,
            ' below 12, so the hand is soft 17.
            If total < 12 And CDbl(ForcedRulesHandArray(0).Text) > 0 Then
                soft = True
                total = total + 10
            End If

            ' A hand over 21 is refused and its box reset, while ForcedRule.Hand and the summary
            ' boxes keep their previous values.
            If total > 21 Then
                MsgBox("Total of hand must be <=21.")
                CType(sender, IndexedTextBox).Text = CType(0, String)
                e.Cancel = True
            Else
                With ForcedRule.Hand
                    For i = 1 To 10
                        .Cards(i) = CInt(ForcedRulesHandArray(i - 1).Text)
                    Next i
                    .Total = total
                    .Soft = soft
                    .NumCards = ncards
                End With

                TotalBoxFSTab.Text = CType(total, String)
                SoftCheckFSTab.Checked = soft
                NCardsBoxFSTab.Text = CType(ncards, String)

            End If

            ' special code to handle case of a card vs a card.... only two cards in hand
            Select Case CurrentForcedRuleStrat
                Case 7, 8, 9, 10, 11, 16
                    ' For strategy codes 7, 8, 9, 10, 11 and 16 the hand must be exactly two cards
                    ' of one rank. With two cards in all and every count 0 or 2, only a single
                    ' pair is possible. Any other hand resets the strategy to 0.
                    If CDbl(NCardsBoxFSTab.Text) <> 2 Then
                        ForcedRuleStratBoxFSTab.Text = StratShortText(StratBlank)
                        ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(StratBlank)
                        CurrentForcedRuleStrat = StratBlank
                    Else
                        For i = 1 To 10
                            If ForcedRule.Hand.Cards(i) <> 0 And ForcedRule.Hand.Cards(i) <> 2 Then
                                ForcedRuleStratBoxFSTab.Text = StratShortText(StratBlank)
                                ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(StratBlank)
                                CurrentForcedRuleStrat = StratBlank
                                Exit For
                            End If
                        Next i
                    End If
            End Select

            ' special code to handle case of pair vs pair
            Select Case CurrentForcedRuleStrat
                ' ExactMatch is forced on only while one of these codes survived the check above.
                Case 7, 8, 9, 10, 11, 16
                    ExactMatchCheckFSTab.Checked = True
            End Select
            ' Setting -1 clears the selection, and the selection handler loads nothing for -1.
            ForcedRulesCheckListBoxFSTab.SelectedIndex = -1 ' deselect

        End If

    End Sub

    Private Sub ClearForcedRule()

        ForcedRule.Empty()
        ' Shows the emptied rule with no list row selected.
        Call LoadFormForcedRule(-1)

        ForcedRulesCheckListBoxFSTab.SelectedIndex = -1

    End Sub

    Private Sub ClearForcedRuleButtonFSTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearForcedRuleButtonFSTab.Click

        Call ClearForcedRule()

    End Sub

    Private Sub LoadFormForcedRulesList(ByRef frList As BJCAForcedRulesListClass, Optional ByVal append As Boolean = False)

        ' create a dummy forcedrule list to load the form with
        Dim pfrList As New BJCAForcedRulesListClass
        Dim index As Integer

        pfrList = CType(CloneObject(frList), BJCAForcedRulesListClass)

        ' delete all forced rules on form if append = false
        ' (otherwise, just leave them in place, and add the rules from frList into the end of form frList)
        If Not append Then DeleteAllForcedRules()

        ' set local rule list to match placeholder list, or add the placeholder's rules after those in place
        If Not append Then FormRules.ForcedStrat.ForcedRulesList = New BJCAForcedRulesListClass

        ' add each forced rule in frList to LISTBOX
        ' CAUTION - the list off the form does NOT match the forcedruleslist!
        For index = 0 To pfrList.NumRules - 1
            FormRules.ForcedStrat.ForcedRulesList.AddForcedRule(pfrList.L(index))
            ' Each item's check state is taken from the rule's RuleOn.
            ForcedRulesCheckListBoxFSTab.Items.Add(pfrList.L(index).Name, pfrList.L(index).RuleOn)
        Next index

        ' populate current forced rule fields with blank values
        ClearForcedRule()

    End Sub

    Private Sub GetFormCurrentForcedRule()

        Dim index As Integer

        With ForcedRule

            ' get the name
            .Name = ForcedRuleNameBoxFSTab.Text

            .RuleOn = False

            ' get whether hand comp or total/size
            .UseSpecificHand = HandCompCheckFSTab.Checked

            ' get hand
            For index = 0 To 9
                ' Card counts are read in both modes. In total/size mode the total, softness and
                ' count come from the combo boxes instead.
                .Hand.Cards(index + 1) = CInt(ForcedRulesHandArray(index).Text)
            Next index

            If Not HandCompCheckFSTab.Checked Then

                ' if total checked, enter
                If HandTotalComboBoxFSTab.SelectedIndex = 0 Then
                    .Hand.Total = 0
                Else
                    ' Combo index 0 stores total 0. Any other index n stores n + 3, so index 1 is
                    ' total 4. LoadFormForcedRule reverses this with Total - 3.
                    .Hand.Total = HandTotalComboBoxFSTab.SelectedIndex + 3
                End If
                .Hand.Soft = HandSoftCheckFSTab.Checked

                ' if ncards checked, enter
                If HandNCardsComboBoxFSTab.SelectedIndex = 0 Then
                    .Hand.NumCards = 0
                Else
                    ' Combo index 0 stores 0 cards. Index n stores n + 1, so index 1 means 2
                    ' cards. LoadFormForcedRule reverses this with NumCards - 1.
                    .Hand.NumCards = HandNCardsComboBoxFSTab.SelectedIndex + 1
                End If

            Else

                ' In composition mode these come from the summary boxes last filled by the card
                ' box validator.
                .Hand.Total = CInt(TotalBoxFSTab.Text)
                .Hand.NumCards = CInt(NCardsBoxFSTab.Text)
                .Hand.Soft = SoftCheckFSTab.Checked

            End If

            .ExactMatch = ExactMatchCheckFSTab.Checked
            .OrMore = OrMoreCheckFSTab.Checked
            .OrLess = OrLessCheckFSTab.Checked
            .PreSplit = PreSplitCheckFSTab.Checked
            .PostSplit = PostSplitCheckFSTab.Checked

            ' Upcard is stored as the combo index with no offset, and LoadFormForcedRule writes it
            ' back unchanged. The grid code treats 1 as ace and 10 as ten.
            .Upcard = UpcardComboBoxFSTab.SelectedIndex

            ' This is the value the card box validator may have reset to 0.
            .Strat = CurrentForcedRuleStrat
        End With

    End Sub

    ''' <summary>
    ''' Shows ForcedRule on the form, then selects list row index. An index of -1 leaves no row
    ''' selected.
    ''' </summary>
    Private Sub LoadFormForcedRule(ByVal index As Integer)

        Dim i As Integer

        With ForcedRule

            ' load the name
            ForcedRuleNameBoxFSTab.Text = .Name

            ' we configure form for hand comp or total size first so that it properly freezes
            ' the opposite way of entry after loading the rule for that entry
            If Not .UseSpecificHand Then
                HandTotalSizeCheckFSTab.Checked = True
                HandCompCheckFSTab.Checked = False
            Else
                HandTotalSizeCheckFSTab.Checked = False
                HandCompCheckFSTab.Checked = True

                ' freeze access to total/size info
                HandTotalLabelFSTab.Enabled = False
                HandSoftLabelFSTab.Enabled = False
                HandNCardsLabelFSTab.Enabled = False
                HandTotalComboBoxFSTab.Enabled = False
                HandSoftCheckFSTab.Enabled = False
                HandNCardsComboBoxFSTab.Enabled = False
                OrMoreCheckFSTab.Enabled = False
                OrLessCheckFSTab.Enabled = False

                ' activate access to hand comp info
                CAceLabelFSTab.Enabled = True
                C2LabelFSTab.Enabled = True
                C3LabelFSTab.Enabled = True
                C4LabelFSTab.Enabled = True
                C5LabelFSTab.Enabled = True
                C6LabelFSTab.Enabled = True
                C7LabelFSTab.Enabled = True
                C8LabelFSTab.Enabled = True
                C9LabelFSTab.Enabled = True
                C10LabelFSTab.Enabled = True
                TotalLabelFSTab.Enabled = True
                SoftLabelFSTab.Enabled = True
                NCardsLabelFSTab.Enabled = True

                For i = 0 To 9
                    ForcedRulesHandArray(i).Enabled = True
                Next i

                ' enable exactmatch checkbox if using specific hand...
                ExactMatchCheckFSTab.Enabled = True

            End If

            ' This tests the checkbox set just above, so it follows .UseSpecificHand.
            If Not HandCompCheckFSTab.Checked Then

                ' load total, soft, and ncards
                If .Hand.Total = 0 Then
                    HandTotalComboBoxFSTab.SelectedIndex = 0
                Else
                    HandTotalComboBoxFSTab.SelectedIndex = .Hand.Total - 3
                End If
                HandSoftCheckFSTab.Checked = .Hand.Soft
                If .Hand.NumCards = 0 Then
                    HandNCardsComboBoxFSTab.SelectedIndex = 0
                Else
                    HandNCardsComboBoxFSTab.SelectedIndex = .Hand.NumCards - 1
                End If

                ' wipe out total, soft, and ncards from optional hand comp area
                TotalBoxFSTab.Text = CType(0, String)
                SoftCheckFSTab.Checked = False
                NCardsBoxFSTab.Text = CType(0, String)

                ' activate access to total/size info
                HandTotalLabelFSTab.Enabled = True
                HandSoftLabelFSTab.Enabled = True
                HandNCardsLabelFSTab.Enabled = True
                HandTotalComboBoxFSTab.Enabled = True
                HandSoftCheckFSTab.Enabled = True
                HandNCardsComboBoxFSTab.Enabled = True

                ' or more / or less depend on the number of cards chosen
                If HandNCardsComboBoxFSTab.SelectedIndex = 0 Then
                    OrMoreCheckFSTab.Enabled = False
                    OrLessCheckFSTab.Enabled = False
                ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 1 Then
                    OrMoreCheckFSTab.Enabled = True
                    OrLessCheckFSTab.Enabled = False
                ElseIf HandNCardsComboBoxFSTab.SelectedIndex = 20 Then
                    OrMoreCheckFSTab.Enabled = False
                    OrLessCheckFSTab.Enabled = True
                Else
                    OrMoreCheckFSTab.Enabled = True
                    OrLessCheckFSTab.Enabled = True
                End If

                ' deny access to hand comp info
                CAceLabelFSTab.Enabled = False
                C2LabelFSTab.Enabled = False
                C3LabelFSTab.Enabled = False
                C4LabelFSTab.Enabled = False
                C5LabelFSTab.Enabled = False
                C6LabelFSTab.Enabled = False
                C7LabelFSTab.Enabled = False
                C8LabelFSTab.Enabled = False
                C9LabelFSTab.Enabled = False
                C10LabelFSTab.Enabled = False
                TotalLabelFSTab.Enabled = False
                SoftLabelFSTab.Enabled = False
                NCardsLabelFSTab.Enabled = False

                For i = 0 To 9
                    ForcedRulesHandArray(i).Enabled = False
                Next i

                ' disable exactmatch checkbox
                ExactMatchCheckFSTab.Enabled = False


            Else ' yes hand comp

                ' load total, soft, and ncard fo optional hand comp area ***NOT***
                TotalBoxFSTab.Text = CType(.Hand.Total, String) ' <--****** NOT in optional hand comp
                SoftCheckFSTab.Checked = .Hand.Soft ' <--****** NOT in optional hand comp
                NCardsBoxFSTab.Text = CType(.Hand.NumCards, String) ' <--****** NOT in optional hand comp

                ' wipe out total, soft, and ncard in total/size area
                HandTotalComboBoxFSTab.SelectedIndex = 0
                HandSoftCheckFSTab.Checked = False
                HandNCardsComboBoxFSTab.SelectedIndex = 0

            End If

            ' load individual card numbers in hand comp area regardless
            For i = 1 To 10
                ForcedRulesHandArray(i - 1).Text = CType(.Hand.Cards(i), String)
            Next i

            ' load certain checkboxes
            ExactMatchCheckFSTab.Checked = .ExactMatch
            OrMoreCheckFSTab.Checked = .OrMore
            OrLessCheckFSTab.Checked = .OrLess

            ' now we try to make sure the pre/post splits are positioned as they were
            ' or given default settings reflective of their ordering at the time (since removal of
            ' rule to reorder) otherwise
            If Not PostSplitCheckFSTab.Checked Then
                ' post-split is not checked
                If .PreSplit Then
                    ' need to make sure presplit is higher up than postsplit
                    PreSplitCheckFSTab.Checked = .PreSplit
                    PostSplitCheckFSTab.Checked = .PostSplit
                Else
                    ' presplit is not checked, so we make sure that postsplit is higher
                    PostSplitCheckFSTab.Checked = .PostSplit
                    PreSplitCheckFSTab.Checked = .PreSplit
                End If
            ElseIf Not PreSplitCheckFSTab.Checked Then
                ' postsplit is checked but presplit is not, so we need to handle case of
                ' relative higher ordering of postsplit
                If .PostSplit Then
                    PostSplitCheckFSTab.Checked = .PostSplit
                    PreSplitCheckFSTab.Checked = .PreSplit
                Else
                    PreSplitCheckFSTab.Checked = .PreSplit
                    PostSplitCheckFSTab.Checked = .PostSplit
                End If
            Else
                ' both are checked, so order doesn't matter... just load them up
                PostSplitCheckFSTab.Checked = .PostSplit
                PreSplitCheckFSTab.Checked = .PreSplit
            End If

            ' set comboboxes, etc.
            UpcardComboBoxFSTab.SelectedIndex = .Upcard

            CurrentForcedRuleStrat = .Strat
            ForcedRuleStratBoxFSTab.Text = StratShortText(CurrentForcedRuleStrat)
            ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(CurrentForcedRuleStrat)

        End With

        ForcedRulesCheckListBoxFSTab.SelectedIndex = index

    End Sub

    Private Sub ForcedRulesCheckListBoxFSTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedRulesCheckListBoxFSTab.SelectedIndexChanged

        ' Only a real selection loads a rule. The -1 set when clearing is ignored.
        If ForcedRulesCheckListBoxFSTab.SelectedIndex >= 0 Then
            ForcedRule = CType(CloneObject(FormRules.ForcedStrat.ForcedRulesList.L(ForcedRulesCheckListBoxFSTab.SelectedIndex)), BJCAForcedRulesClass)
            Call LoadFormForcedRule(ForcedRulesCheckListBoxFSTab.SelectedIndex)
        End If

    End Sub

#End Region

End Class
