' Fills the rules tab and the strategy grids of the results form from the shared Results object,
' and fills the EV panel for one hand against one upcard. LoadRulesForm copies the shoe
' composition, rule settings and enabled bonus and forced rules into text boxes and list boxes.
' LoadFormStrategyTables picks a strategy set from the radio buttons. It fills the hard, soft and
' pair grids by dealing cards into a scratch hand, looking up its index with
' Results.FindPlayerHand and undealing again. It also fills total-dependent grids from StratTD.
' LoadEVsBox shows per-action EVs, either from a dealt hand's index or, for an empty hand, from
' the total-dependent row for its total and softness.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes every rule setting of the finished run into the rules tab. Rule and forced-rule lines
    ''' are appended to the list boxes, so those boxes must be empty before this runs or entries
    ''' repeat.
    ''' </summary>
    Private Sub LoadRulesForm()

        Dim i As Integer
        ' Running column totals: slot 0 sums card counts and slots 1 to 4 sum the four suit
        ' counts, shown in grid column 10.
        Dim ShoeCardSuit(5) As Integer
        Dim BonusName As String
        Dim CurrentBonus As Integer


        NDecksBoxRTab.Text = Results.DeckType

        ' Card ranks 1 to 10 map to grid columns 0 to 9. Row 0 holds the rank count and rows 1 to
        ' 4 hold its per-suit counts.
        For i = 1 To 10

            ShoeArray(0, i - 1).Text = Results.OriginalShoe.Cards(i)
            ShoeArray(1, i - 1).Text = Results.OriginalShoe.Suits(i, 0)
            ShoeArray(2, i - 1).Text = Results.OriginalShoe.Suits(i, 1)
            ShoeArray(3, i - 1).Text = Results.OriginalShoe.Suits(i, 2)
            ShoeArray(4, i - 1).Text = Results.OriginalShoe.Suits(i, 3)

            ShoeCardSuit(0) += Results.OriginalShoe.Cards(i)
            ShoeCardSuit(1) += Results.OriginalShoe.Suits(i, 0)
            ShoeCardSuit(2) += Results.OriginalShoe.Suits(i, 1)
            ShoeCardSuit(3) += Results.OriginalShoe.Suits(i, 2)
            ShoeCardSuit(4) += Results.OriginalShoe.Suits(i, 3)

        Next

        ' Column 10 is the totals column, one sum per row accumulated in the loop above.
        ShoeArray(0, 10).Text = ShoeCardSuit(0)
        ShoeArray(1, 10).Text = ShoeCardSuit(1)
        ShoeArray(2, 10).Text = ShoeCardSuit(2)
        ShoeArray(3, 10).Text = ShoeCardSuit(3)
        ShoeArray(4, 10).Text = ShoeCardSuit(4)


        ' Any value other than CS17 is shown as H17.
        If Results.StandOnSoft = CS17 Then
            StandsOnSoftBoxRTab.Text = "S17"
        Else
            StandsOnSoftBoxRTab.Text = "H17"
        End If

        ' The checks run in a fixed priority: if several flags are set, ENHC wins, then BBO, OBBO
        ' and AOBBO, and OBO is the fallback when none is set.
        If Results.ENHC Then

            BJRuleBoxRTab.Text = "ENHC"
        ElseIf Results.BBO Then
            BJRuleBoxRTab.Text = "BBO"
        ElseIf Results.OBBO Then
            BJRuleBoxRTab.Text = "OBBO"
        ElseIf Results.AOBBO Then
            BJRuleBoxRTab.Text = "AOBBO"
        Else
            BJRuleBoxRTab.Text = "OBO"
        End If

        DTypeBoxRTab.Text = Results.DoubleType


        ' Boolean and numeric settings are assigned straight to Text, so VB's implicit conversion
        ' shows Booleans as "True" or "False".
        DANBoxRTab.Text = Results.DAN
        DASBoxRTab.Text = Results.DAS
        SurrTypeBoxRTab.Text = Results.SurrType

        SANBoxRTab.Text = Results.SAN
        SASBoxRTab.Text = Results.SAS
        SPLBoxRTab.Text = "SPL" & Results.SPL


        BJPaysBoxRTab.Text = Results.BJPays
        SMABoxRTab.Text = Results.SMA
        HSABoxRTab.Text = Results.HSA
        DSABoxRTab.Text = Results.DSA
        SSABoxRTab.Text = Results.SSA

        ' With re-doubling on, the box shows the depth, for example 3 gives "3x", or "3x AS" when
        ' RDAPS is also set.
        If Results.RDA Then
            If Results.RDAPS Then
                RDABoxRTab.Text = Results.RDDepth & "x AS"
            Else
                RDABoxRTab.Text = Results.RDDepth & "x"
            End If
        Else
            ' Reached only when RDA is False, so this shows "False".
            RDABoxRTab.Text = Results.RDA
        End If

        If Results.DDR Then
            DDRTypeBoxRTab.Visible = True
            ' Only a DDRType of 1 reads "Late"; every other value is shown as "Early".
            If Results.DDRType = 1 Then
                DDRTypeBoxRTab.Text = "Late"
            Else
                DDRTypeBoxRTab.Text = "Early"
            End If
            If Results.DDRPS Then
                DDRBoxRTab.Text = "Always"
            Else
                DDRBoxRTab.Text = "Presplit"
            End If
        Else
            ' Reached only when DDR is False, so the box reads "False" and the type box is hidden.
            DDRBoxRTab.Text = Results.DDR
            DDRTypeBoxRTab.Visible = False
        End If


        ' DSoftAllHard takes precedence, so "19 Only" appears only when the all-hard flag is off.
        If Results.DSoftAllHard Then
            DSoftHardBoxRTab.Text = "All"
        ElseIf Results.DSoft19Hard Then

            DSoftHardBoxRTab.Text = "19 Only"
        Else
            DSoftHardBoxRTab.Text = "False"
        End If


        P21AutowinBoxRTab.Text = Results.P21AutoWin
        SurrPaysBoxRTab.Text = Results.SurrPays
        SurrPaysDBJBoxRTab.Text = Results.SurrDBJPays
        MacauBoxRTab.Text = Results.MacauType

        ' CDP is checked before CDPN, and "CDZ-" covers the case where neither is set.
        If Results.CDP Then
            CDTypeBoxRTab.Text = "CDP"
        ElseIf Results.CDPN Then
            CDTypeBoxRTab.Text = "CDPN"
        Else
            CDTypeBoxRTab.Text = "CDZ-"
        End If

        BJSplitAcesBoxRTab.Text = Results.BJSplitAces
        BJSplitTensBoxRTab.Text = Results.BJSplitTens
        CheckTenBoxRTab.Text = Results.CheckTen
        CheckAceBoxRTab.Text = Results.CheckAce


        ' SplitAllowed is indexed by rank 1 to 10 and fills boxes 0 to 9.
        For i = 1 To 10
            SplitsAllowedArray(i - 1).Text = Results.SplitAllowed(i)
        Next
        ' PDTies is indexed by totals 17 to 22, so 17 lands in box 0 and 22 in box 5.
        For i = 17 To 22
            PDTiesArray(i - 17).Text = CStr(Results.PDTies(i))
        Next

        'bonus rules
        CurrentBonus = 0

        ' CurrentBonus counts the lines added to the list so that "None" can be shown when nothing
        ' was added.
        If Results.BJBonuses.PayoffSuited > 0 Then
            BonusRulesBoxRTab.Items.Add("Suited BJ Bonus " & Results.BJBonuses.PayoffSuited)
            CurrentBonus += 1
        End If
        If Results.BJBonuses.PayoffSpecificSuit > 0 Then

            ' SuitToWin values 0, 1 and 2 name a suit; any other value, including negative ones,
            ' falls through to clubs.
            If Results.BJBonuses.SuitToWin = 0 Then
                BonusName = "Spades BJ Bonus "
            ElseIf Results.BJBonuses.SuitToWin = 1 Then
                BonusName = "Hearts BJ Bonus "
            ElseIf Results.BJBonuses.SuitToWin = 2 Then
                BonusName = "Diamonds BJ Bonus "
            Else
                BonusName = "Clubs BJ Bonus "
            End If

            BonusRulesBoxRTab.Items.Add(BonusName & Results.BJBonuses.PayoffSpecificSuit)
            CurrentBonus += 1
        End If
        If Results.BJBonuses.PayoffGeneralBJ > 0 Then
            BonusRulesBoxRTab.Items.Add("Specific Ten BJ Bonus " & Results.BJBonuses.PayoffGeneralBJ)
            CurrentBonus += 1
        End If
        If Results.BJBonuses.PayoffGeneral > 0 Then
            BonusRulesBoxRTab.Items.Add("Specific Ten Suited BJ Bonus " & Results.BJBonuses.PayoffGeneral)
            CurrentBonus += 1
        End If
        If Results.BJBonuses.PayoffUCGeneral > 0 Then

            ' Same suit mapping as above, but keyed on Upcard. Values other than 0, 1 or 2 are
            ' shown as clubs.
            If Results.BJBonuses.Upcard = 0 Then
                BonusName = "Specific Ten Spades Bonus "
            ElseIf Results.BJBonuses.Upcard = 1 Then
                BonusName = "Specific Ten Hearts Bonus "
            ElseIf Results.BJBonuses.Upcard = 2 Then
                BonusName = "Specific Ten Diamonds Bonus "
            Else
                BonusName = "Specific Ten Clubs Bonus "
            End If

            BonusRulesBoxRTab.Items.Add(BonusName & Results.BJBonuses.PayoffUCGeneral)
            CurrentBonus += 1
        End If
        ' The fraction line appears only if at least one of the three specific-ten payoffs is
        ' positive and the fraction itself is positive.
        If (Results.BJBonuses.PayoffGeneralBJ > 0 Or Results.BJBonuses.PayoffGeneral > 0 Or Results.BJBonuses.PayoffUCGeneral > 0) And Results.BJBonuses.SpecificTenFraction > 0 Then
            BonusRulesBoxRTab.Items.Add("BJ Bonus Specific Ten Fraction " & Results.BJBonuses.SpecificTenFraction)
            CurrentBonus += 1
        End If

        ' Only rules whose RuleOn is set are listed, by name. An empty list leaves the count
        ' unchanged.
        For i = 0 To Results.BonusRulesList.NumRules - 1
            If (Results.BonusRulesList.L(i).RuleOn) Then
                BonusRulesBoxRTab.Items.Add(Results.BonusRulesList.L(i).Name)
                CurrentBonus += 1
            End If
        Next


        ' The count includes both the fixed blackjack bonuses and the rule list, so "None" means
        ' neither added a line.
        If CurrentBonus = 0 Then
            BonusRulesBoxRTab.Items.Add("None")
        End If

        'forced rules
        CurrentBonus = 0

        ' Player forced rules and table forced rules share one list box and one counter, so "None"
        ' appears only if both lists have no active rule.
        For i = 0 To Results.ForcedRulesList.NumRules - 1
            If (Results.ForcedRulesList.L(i).RuleOn) Then
                ForcedRulesBoxRTab.Items.Add(Results.ForcedRulesList.L(i).Name)
                CurrentBonus += 1
            End If
        Next

        For i = 0 To Results.ForcedTableRulesList.NumRules - 1
            If (Results.ForcedTableRulesList.L(i).RuleOn) Then
                ForcedRulesBoxRTab.Items.Add(Results.ForcedTableRulesList.L(i).Name)
                CurrentBonus += 1
            End If
        Next


        If CurrentBonus = 0 Then
            ForcedRulesBoxRTab.Items.Add("None")
        End If

    End Sub

    ''' <summary>
    ''' Fills the strategy grids. Each cell gets the short text, the colour and the numeric strategy
    ''' code in Index for the chosen strategy against each allowed upcard.
    ''' </summary>
    Private Sub LoadFormStrategyTables()
        Dim StratClassA As BJCAStrategyClass
        Dim CurrentHand As New BJCAHandClass
        Dim hardtot, ctot, i As Integer
        Dim currentstrat As Integer
        Dim handindex As Integer

        ' Cells for disallowed upcards or absent cards are skipped below, so clearing first keeps
        ' stale entries from an earlier strategy out of them.
        ClearFormStrategyTables()

        ' A strategy set is used only if its button is checked and it was computed. Otherwise the
        ' Opt set is shown and the CD button is checked, so the buttons match what is displayed.
        If TDButtonCDHardTab.Checked And Results.TD.ComputeStrat Then
            StratClassA = Results.TD
        ElseIf TCButtonCDHardTab.Checked And Results.TC.ComputeStrat Then
            StratClassA = Results.TC
        ElseIf ForcedButtonCDHardTab.Checked And Results.Forced.ComputeStrat Then
            StratClassA = Results.Forced
        Else
            StratClassA = Results.Opt

            CDButtonCDHardTab.Checked = True

        End If

        ' currentstrat is the hard-grid row and advances once per card pair, even when a card is
        ' absent, so each row keeps a fixed meaning.
        currentstrat = 0
        ' Each total is listed as two different cards, lowest first, with the second card at most
        ' 10. For example, total 7 gives 2+5 and 3+4, and total 13 starts at 3+10 and runs to 6+7.
        For hardtot = 5 To 19

            If hardtot < 13 Then
                ctot = 2
            Else
                ctot = hardtot - 10
            End If

            ' The test sits at the bottom, so one pair is always tried. The loop stops before the
            ' two cards become equal or swap: for total 6 it tries 2+4 and then stops at 3, so 3+3
            ' is left to the pair grid.
            Do
                ' A card with zero probability in the starting shoe cannot be dealt, so its cells
                ' stay cleared.
                If Results.CardProb(ctot, 0) > 0 Then
                    CurrentHand.Deal(ctot)
                    If Results.CardProb(hardtot - ctot, 0) > 0 Then
                        CurrentHand.Deal(hardtot - ctot)
                        handindex = Results.FindPlayerHand(CurrentHand)
                        For i = 1 To 10
                            If Results.UCAllowed(i) Then
                                HardCDStratTableArray(currentstrat, i - 1).Text = Results.C.StratShortText(StratClassA.HandEVs(handindex).EVs.Strat(i))
                                HardCDStratTableArray(currentstrat, i - 1).BackColor = FormRules.ColorTable.C(StratClassA.HandEVs(handindex).EVs.Strat(i))
                                HardCDStratTableArray(currentstrat, i - 1).Index = StratClassA.HandEVs(handindex).EVs.Strat(i)
                            End If
                        Next
                        ' Cards are undealt in reverse order so the scratch hand is empty again
                        ' before the next pair.
                        CurrentHand.Undeal(hardtot - ctot)
                    End If
                    CurrentHand.Undeal(ctot)
                End If
                currentstrat += 1
                ctot += 1

            Loop While ctot < hardtot - ctot
        Next

        ' Soft grid rows are the ace plus a second card: A,2 goes in row 0 and A,10 in row 8.
        If Results.CardProb(CAce, 0) > 0 Then
            CurrentHand.Deal(CAce)
            handindex = Results.FindPlayerHand(CurrentHand)
            For hardtot = 2 To 10
                If Results.CardProb(hardtot, 0) > 0 Then
                    CurrentHand.Deal(hardtot)

                    For i = 1 To 10
                        If Results.UCAllowed(i) Then
                            ' The two-card soft hand is reached through HitHand of the one-card
                            ' ace hand rather than a new lookup, so handindex stays the index of
                            ' the lone ace.
                            SoftCDStratTableArray(hardtot - 2, i - 1).Text = Results.C.StratShortText(StratClassA.HandEVs(Results.PlayerHands(handindex).HitHand(hardtot)).EVs.Strat(i))
                            SoftCDStratTableArray(hardtot - 2, i - 1).BackColor = FormRules.ColorTable.C(StratClassA.HandEVs(Results.PlayerHands(handindex).HitHand(hardtot)).EVs.Strat(i))
                            SoftCDStratTableArray(hardtot - 2, i - 1).Index = StratClassA.HandEVs(Results.PlayerHands(handindex).HitHand(hardtot)).EVs.Strat(i)
                        End If
                    Next
                    CurrentHand.Undeal(hardtot)

                End If

            Next
            CurrentHand.Undeal(CAce)
        End If

        ' The pair grid row is the rank minus one. A pair needs at least two of that rank left in
        ' the current shoe.
        For hardtot = CAce To CTen
            For i = 1 To 10
                If Results.CurrentShoe.Cards(hardtot) >= 2 And Results.UCAllowed(i) Then
                    CurrentHand.Deal(hardtot)
                    CurrentHand.Deal(hardtot)

                    ' ctot is reused here as the pair hand's index. Both cards are undealt before
                    ' the cells are written, so the scratch hand is empty for the next upcard.
                    ctot = Results.FindPlayerHand(CurrentHand)
                    CurrentHand.Undeal(hardtot)
                    CurrentHand.Undeal(hardtot)

                    PairCDStratTableArray(hardtot - 1, i - 1).Text = Results.C.StratShortText(StratClassA.HandEVs(ctot).EVs.Strat(i))
                    PairCDStratTableArray(hardtot - 1, i - 1).BackColor = FormRules.ColorTable.C(StratClassA.HandEVs(ctot).EVs.Strat(i))
                    PairCDStratTableArray(hardtot - 1, i - 1).Index = StratClassA.HandEVs(ctot).EVs.Strat(i)
                End If
            Next
        Next

        ' Total-dependent grids are filled only when the selected set's Name is not "CD". In
        ' StratTD, column 1 holds hard totals and column 0 holds soft totals.
        If Not StratClassA.Name = "CD" Then


            ' Hard totals 4 to 21 map to rows 0 to 17.
            For hardtot = 4 To 21
                For i = 1 To 10
                    If Results.UCAllowed(i) Then
                        HardTDStratTableArray(hardtot - 4, i - 1).Text = Results.C.StratShortText(StratClassA.StratTD(hardtot, 1).Strat(i))
                        If StratClassA.NCardOn Then
                            ' A nonzero NCardStrat appends the deviation and the alternate play's
                            ' short text to the cell. The colour and Index still come from the
                            ' base play only.
                            If Not StratClassA.StratTD(hardtot, 1).NCardStrat(i) = 0 Then
                                HardTDStratTableArray(hardtot - 4, i - 1).Text = HardTDStratTableArray(hardtot - 4, i - 1).Text & StratClassA.StratTD(hardtot, 1).NCardDeviation(i)
                                HardTDStratTableArray(hardtot - 4, i - 1).Text = HardTDStratTableArray(hardtot - 4, i - 1).Text & Constants.StratShortText(StratClassA.StratTD(hardtot, 1).NCardStrat(i))
                            End If
                        End If

                        HardTDStratTableArray(hardtot - 4, i - 1).BackColor = FormRules.ColorTable.C(StratClassA.StratTD(hardtot, 1).Strat(i))
                        HardTDStratTableArray(hardtot - 4, i - 1).Index = StratClassA.StratTD(hardtot, 1).Strat(i)

                    End If
                Next
            Next

            ' Soft totals 12 to 21 map to rows 0 to 9.
            For hardtot = 12 To 21
                For i = 1 To 10
                    If Results.UCAllowed(i) Then
                        SoftTDStratTableArray(hardtot - 12, i - 1).Text = Results.C.StratShortText(StratClassA.StratTD(hardtot, 0).Strat(i))
                        If StratClassA.NCardOn Then
                            If Not StratClassA.StratTD(hardtot, 0).NCardStrat(i) = 0 Then
                                SoftTDStratTableArray(hardtot - 12, i - 1).Text = SoftTDStratTableArray(hardtot - 12, i - 1).Text & StratClassA.StratTD(hardtot, 0).NCardDeviation(i)
                                SoftTDStratTableArray(hardtot - 12, i - 1).Text = SoftTDStratTableArray(hardtot - 12, i - 1).Text & Constants.StratShortText(StratClassA.StratTD(hardtot, 0).NCardStrat(i))
                            End If
                        End If

                        SoftTDStratTableArray(hardtot - 12, i - 1).BackColor = FormRules.ColorTable.C(StratClassA.StratTD(hardtot, 0).Strat(i))
                        SoftTDStratTableArray(hardtot - 12, i - 1).Index = StratClassA.StratTD(hardtot, 0).Strat(i)

                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows the probability and the EV of each permitted action for one hand against one upcard. A
    ''' hand with cards uses its composition-dependent entry; an empty hand uses the total-dependent
    ''' row of cStrat for the hand's Total and Soft.
    ''' </summary>
    Private Sub LoadEVsBox(ByRef cStrat As BJCAStrategyClass, ByVal hand As BJCAHandClass, ByVal upcard As Integer)
        Dim j As Integer

        ' For a dealt hand, stand, blackjack-stand, double and surrender EVs are read from
        ' Results.PlayerHands, while hit and split EVs come from cStrat. So only the hit and split
        ' values, and which rows show, change with the chosen strategy.
        If hand.NumCards > 0 Then
            j = Results.FindPlayerHand(hand)

            ProbLabelBoxSTab.Text = "Probability:"
            ' Values are rounded to 15 decimal places before being written as text.
            ProbBoxSTab.Text = Math.Round(Results.PlayerHands(j).HandEVs.Prob(upcard), 15)

            ' Each EV row is shown only if cStrat marks that action as preallowed for this upcard,
            ' and hidden otherwise so no old value stays visible.
            If cStrat.HandEVs(j).SPreallowed(upcard) Then
                StandLabelBoxSTab.Text = "Stand EV:"
                FillNumberTextBox(StandEVBoxSTab, Results.PlayerHands(j).HandEVs.StandEV(upcard), 15, False, True, False)
                ' Each label copies its box's background after FillNumberTextBox, so label and
                ' value always show the same colour.
                StandLabelBoxSTab.BackColor = StandEVBoxSTab.BackColor
                StandLabelBoxSTab.Visible = True
                StandEVBoxSTab.Visible = True
            Else
                StandLabelBoxSTab.Visible = False
                StandEVBoxSTab.Visible = False

            End If

            ' The blackjack-stand row applies only when the dealer checks this upcard: an ace with
            ' CheckAce set or a ten with CheckTen set.
            If (upcard = CAce And Results.CheckAce) Or (upcard = CTen And Results.CheckTen) Then
                BJStandLabelBoxSTab.Text = "BJ Stand EV:"
                FillNumberTextBox(BJStandEVBoxSTab, Results.PlayerHands(j).HandEVs.BJStandEV(upcard), 15, False, True, False)
                ' An EV of exactly zero overrides the filled text with "0" and resets the label
                ' colour to its default instead of matching the box.
                If Results.PlayerHands(j).HandEVs.BJStandEV(upcard) = 0 Then
                    BJStandLabelBoxSTab.BackColor = Nothing
                    BJStandEVBoxSTab.Text = "0"
                Else
                    BJStandLabelBoxSTab.BackColor = BJStandEVBoxSTab.BackColor
                End If
                BJStandLabelBoxSTab.Visible = True
                BJStandEVBoxSTab.Visible = True
            Else
                BJStandLabelBoxSTab.Visible = False
                BJStandEVBoxSTab.Visible = False

            End If

            If cStrat.HandEVs(j).HPreallowed(upcard) Then
                HitLabelBoxSTab.Text = "Hit EV:"
                FillNumberTextBox(HitEVBoxSTab, cStrat.HandEVs(j).EVs.HitEV(upcard), 15, False, True, False)
                HitLabelBoxSTab.BackColor = HitEVBoxSTab.BackColor
                HitLabelBoxSTab.Visible = True
                HitEVBoxSTab.Visible = True
            Else
                HitLabelBoxSTab.Visible = False
                HitEVBoxSTab.Visible = False

            End If

            If cStrat.HandEVs(j).DPreallowed(upcard) Then
                DoubleLabelBoxSTab.Text = "Double EV:"
                FillNumberTextBox(DoubleEVBoxSTab, Results.PlayerHands(j).HandEVs.DEV(upcard), 15, False, True, False)
                DoubleLabelBoxSTab.BackColor = DoubleEVBoxSTab.BackColor
                DoubleLabelBoxSTab.Visible = True
                DoubleEVBoxSTab.Visible = True
            Else
                DoubleLabelBoxSTab.Visible = False
                DoubleEVBoxSTab.Visible = False

            End If

            If cStrat.HandEVs(j).RPreallowed(upcard) Then

                SurrLabelBoxSTab.Text = "Surrender EV:"
                FillNumberTextBox(SurrEVBoxSTab, Results.PlayerHands(j).HandEVs.SurrEV(upcard), 15, False, True, False)
                SurrLabelBoxSTab.BackColor = SurrEVBoxSTab.BackColor
                SurrLabelBoxSTab.Visible = True
                SurrEVBoxSTab.Visible = True
            Else
                SurrLabelBoxSTab.Visible = False
                SurrEVBoxSTab.Visible = False

            End If

            ' Split is gated by PAllowed rather than a preallowed flag, and its EV comes from
            ' cStrat.
            If cStrat.HandEVs(j).PAllowed(upcard) Then
                SplitLabelBoxSTab.Text = "Split EV:"
                FillNumberTextBox(SplitEVBoxSTab, cStrat.HandEVs(j).SplitEV(upcard), 15, False, True, False)
                SplitLabelBoxSTab.BackColor = SplitEVBoxSTab.BackColor
                SplitLabelBoxSTab.Visible = True
                SplitEVBoxSTab.Visible = True
            Else
                SplitLabelBoxSTab.Visible = False
                SplitEVBoxSTab.Visible = False

            End If
        Else 'hand doesn't exist
            ' No blackjack-stand or split row for a total: hide those left by a card-hand cell.
            BJStandLabelBoxSTab.Visible = False
            BJStandEVBoxSTab.Visible = False
            SplitLabelBoxSTab.Visible = False
            SplitEVBoxSTab.Visible = False
            ProbLabelBoxSTab.Text = "Probability:"
            ' If Soft is a Boolean, CInt(True) is -1 in VB, so soft hands use column 0 and hard
            ' hands column 1, matching the grids above. The probability is the net one for that
            ' total.
            ProbBoxSTab.Text = Math.Round(cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).NetProb(upcard), 15)
            ' The grey background marks the probability as a total-dependent figure.
            ProbLabelBoxSTab.BackColor = Color.FromArgb(192, 192, 192)
            ProbBoxSTab.BackColor = Color.FromArgb(192, 192, 192)
            ' Each action row appears only when its net probability for this total and upcard is
            ' positive; a zero means the action is never taken here.
            If cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).NetSProb(upcard) > 0 Then

                StandLabelBoxSTab.Text = "Stand EV:"
                FillNumberTextBox(StandEVBoxSTab, cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).StratStandEV(upcard), 15, False, True, False)
                StandLabelBoxSTab.BackColor = StandEVBoxSTab.BackColor
                StandLabelBoxSTab.Visible = True
                StandEVBoxSTab.Visible = True
            Else
                StandLabelBoxSTab.Visible = False
                StandEVBoxSTab.Visible = False

            End If

            If cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).NetHProb(upcard) > 0 Then
                HitLabelBoxSTab.Text = "Hit EV:"
                FillNumberTextBox(HitEVBoxSTab, cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).StratHitEV(upcard), 15, False, True, False)
                HitLabelBoxSTab.BackColor = HitEVBoxSTab.BackColor
                HitLabelBoxSTab.Visible = True
                HitEVBoxSTab.Visible = True
            Else
                HitLabelBoxSTab.Visible = False
                HitEVBoxSTab.Visible = False

            End If

            If cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).NetDProb(upcard) > 0 Then
                DoubleLabelBoxSTab.Text = "Double EV:"
                FillNumberTextBox(DoubleEVBoxSTab, cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).StratDEV(upcard), 15, False, True, False)
                DoubleLabelBoxSTab.BackColor = DoubleEVBoxSTab.BackColor
                DoubleLabelBoxSTab.Visible = True
                DoubleEVBoxSTab.Visible = True
            Else
                DoubleLabelBoxSTab.Visible = False
                DoubleEVBoxSTab.Visible = False

            End If

            If cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).NetSurrProb(upcard) > 0 Then

                SurrLabelBoxSTab.Text = "Surrender EV:"
                FillNumberTextBox(SurrEVBoxSTab, cStrat.StratTD(hand.Total, CInt(hand.Soft) + 1).StratSurrEV(upcard), 15, False, True, False)
                SurrLabelBoxSTab.BackColor = SurrEVBoxSTab.BackColor
                SurrLabelBoxSTab.Visible = True
                SurrEVBoxSTab.Visible = True
            Else
                SurrLabelBoxSTab.Visible = False
                SurrEVBoxSTab.Visible = False

            End If
        End If
    End Sub
End Class
