' Fills the totals grid of the effect-of-removal tab. For every hard total from 4 to 21 and soft
' total from 12 to 21 it shows the strategy and the stand, hit, double and surrender values from
' the full results. Beside them it shows the same figures after the selected card is removed, plus
' the difference for each option. Two combo boxes pick the column index L passed to every
' per-option array and the entry K of EORs, and the forced button picks between the forced and the
' TD result sets. ClearTotalEORForm runs first, so any cell whose source data is missing stays
' blank. Column 2 of each row measures how removal changes the gap between the two best options,
' as ranked by the full-result values.
Option Strict Off
Option Explicit On

Partial Public Class BJCAResultsForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Reads the tab's current selections every time it runs and rebuilds the whole grid from them,
	''' keeping no state between calls other than the text boxes it writes. Both branches below run
	''' the same hard-then-soft pair of loops and differ only in which result set and EORs member
	''' they read.
	''' </summary>
	Private Sub LoadEORTotalForm()

		' J walks the totals. K picks the entry of EORs. L is the index passed to Strat and to
		' every EV array of both the full and the card-removed results.
		Dim J, K, L As Integer
		' Only slots with first index 0 are read or written. The second index is 0 for full-result
		' values and 1 for card-removed values. The third index is 0 for the best option's value
		' and 1 for the runner-up's value.
		Dim UCDouble(,,) As Double

        ' Sized once and shared by every row of all four loops. Each row resets the four slots it
        ' uses before ranking, so no value carries over from the previous total.
        ReDim UCDouble(1, 2, 2)
        ' Clearing comes first because every loop skips rows, or whole column groups, whose data
        ' is Nothing. Without it, figures from the previous selection would stay on screen beside
        ' the new ones.
        Call ClearTotalEORForm()
        ' SelectedIndex is zero-based and is -1 when nothing is selected. L is therefore 1 for the
        ' first list entry and 0 with no selection.
        L = UCTotalComboBoxEORTab.SelectedIndex + 1
        ' K is the matching one-based index into EORs, and likewise becomes 0 when no card is
        ' selected.
        K = CardRemovedTotalComboBoxEORTab.SelectedIndex + 1

        ' The forced branch reads Results.Forced and each entry's ForcedStratTD. The Else branch
        ' reads Results.TD and TDStratTD, with identical layout and arithmetic.
        If ForcedButtonEORTab.Checked Then

            ' Hard totals use second index 1 of StratTD and fill EORHardTotalArray rows J - 4.
            ' Total 4 lands in row 0 and total 21 in row 17.
            For J = 4 To 21
                    ' A total with no full result is skipped entirely, card-removed columns
                    ' included, so its row keeps the cleared state.
                    If Results.Forced.StratTD(J, 1) IsNot Nothing Then
                        ' Column 0 holds the full strategy, 1 the card-removed strategy and 2 the
                        ' gap change. Columns 3 to 14 form triples for stand, hit, double and
                        ' surrender in that order, each laid out as full value, card-removed
                        ' value, then card-removed minus full.
                        Call BJCAShared.FillStratTextBox(EORHardTotalArray(J - 4, 0), Results.Forced.StratTD(J, 1).Strat(L), False, FormRules.ColorTable)
                        Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 3), Results.Forced.StratTD(J, 1).StratStandEV(L), 3, False, True)
                        Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 6), Results.Forced.StratTD(J, 1).StratHitEV(L), 3, False, True)
                        Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 9), Results.Forced.StratTD(J, 1).StratDEV(L), 3, False, True)
                        Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 12), Results.Forced.StratTD(J, 1).StratSurrEV(L), 3, False, True)
                        ' With no card-removed results for K, only the full-result columns 0, 3,
                        ' 6, 9 and 12 of the row are filled.
                        If Not EORs(K) Is Nothing Then
                            If Not EORs(K).ForcedStratTD(J, 1) Is Nothing Then
                                Call BJCAShared.FillStratTextBox(EORHardTotalArray(J - 4, 1), EORs(K).ForcedStratTD(J, 1).Strat(L), False, FormRules.ColorTable)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 4), EORs(K).ForcedStratTD(J, 1).StratStandEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 7), EORs(K).ForcedStratTD(J, 1).StratHitEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 10), EORs(K).ForcedStratTD(J, 1).StratDEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 13), EORs(K).ForcedStratTD(J, 1).StratSurrEV(L), 3, False, True)
                                ' Each difference is card-removed minus full. For example, a full
                                ' stand value of -0.5 and a card-removed stand value of -0.48 show
                                ' 0.02.
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 5), EORs(K).ForcedStratTD(J, 1).StratStandEV(L) - Results.Forced.StratTD(J, 1).StratStandEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 8), EORs(K).ForcedStratTD(J, 1).StratHitEV(L) - Results.Forced.StratTD(J, 1).StratHitEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 11), EORs(K).ForcedStratTD(J, 1).StratDEV(L) - Results.Forced.StratTD(J, 1).StratDEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 14), EORs(K).ForcedStratTD(J, 1).StratSurrEV(L) - Results.Forced.StratTD(J, 1).StratSurrEV(L), 3, False, True)

                                ' Ranking starts with stand as best and 0 as the runner-up
                                ' placeholder. Only full-result values decide the ranking. Each
                                ' card-removed slot takes the value of whichever option its
                                ' full-result slot picked, so both gaps compare the same pair of
                                ' options.
                                UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 1).StratStandEV(L)
                                UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 1).StratStandEV(L)
                                ' A runner-up of exactly 0 is treated as empty by the double and
                                ' surrender tests below, which replace it regardless of their
                                ' value.
                                UCDouble(0, 0, 1) = 0.0#
                                UCDouble(0, 1, 1) = 0.0#

                                ' Hit is ranked while the runner-up is still the 0 placeholder, so
                                ' it needs no runner-up comparison. A hit above stand demotes
                                ' stand to runner-up; otherwise any nonzero hit becomes runner-up.
                                ' The zero test guards only the ElseIf, so a hit of exactly 0
                                ' above a negative stand still becomes best.
                                If Results.Forced.StratTD(J, 1).StratHitEV(L) > UCDouble(0, 0, 0) Then
                                    UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                    UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 1).StratHitEV(L)
                                    UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                    UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 1).StratHitEV(L)
                                ElseIf Results.Forced.StratTD(J, 1).StratHitEV(L) <> 0.0# Then
                                    UCDouble(0, 0, 1) = Results.Forced.StratTD(J, 1).StratHitEV(L)
                                    UCDouble(0, 1, 1) = EORs(K).ForcedStratTD(J, 1).StratHitEV(L)
                                End If

                                ' A double value of exactly 0 is ignored. Otherwise a double above
                                ' the current best takes the top place and pushes the old best,
                                ' with its card-removed partner, down to runner-up. A double that
                                ' only beats the runner-up, or meets an empty one, replaces just
                                ' the runner-up.
                                If (Not (Results.Forced.StratTD(J, 1).StratDEV(L) = 0.0#)) And Results.Forced.StratTD(J, 1).StratDEV(L) > UCDouble(0, 0, 0) Then
                                    UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                    UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 1).StratDEV(L)
                                    UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                    UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 1).StratDEV(L)
                                ElseIf (Not (Results.Forced.StratTD(J, 1).StratDEV(L) = 0.0#)) And (Results.Forced.StratTD(J, 1).StratDEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                    UCDouble(0, 0, 1) = Results.Forced.StratTD(J, 1).StratDEV(L)
                                    UCDouble(0, 1, 1) = EORs(K).ForcedStratTD(J, 1).StratDEV(L)
                                End If

                                ' Surrender follows exactly the same rule as double: ignored at
                                ' exactly 0, otherwise taking the top place or the runner-up
                                ' place.
                                If (Not (Results.Forced.StratTD(J, 1).StratSurrEV(L) = 0.0#)) And Results.Forced.StratTD(J, 1).StratSurrEV(L) > UCDouble(0, 0, 0) Then
                                    UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                    UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 1).StratSurrEV(L)
                                    UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                    UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 1).StratSurrEV(L)
                                ElseIf (Not (Results.Forced.StratTD(J, 1).StratSurrEV(L) = 0.0#)) And (Results.Forced.StratTD(J, 1).StratSurrEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                    UCDouble(0, 0, 1) = Results.Forced.StratTD(J, 1).StratSurrEV(L)
                                    UCDouble(0, 1, 1) = EORs(K).ForcedStratTD(J, 1).StratSurrEV(L)
                                End If

                                ' Shows (removed best - removed runner-up) - (full best - full
                                ' runner-up). With full stand -0.5, hit -0.2, double -0.4 and
                                ' surrender 0, hit ranks best and double runner-up, for a gap of
                                ' 0.2. Removed hit -0.19 and double -0.37 give a gap of 0.18, so
                                ' -0.02 is shown. If nothing reaches the runner-up slot, the cell
                                ' is just the change in the best option's value.
                                Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 2), UCDouble(0, 1, 0) - UCDouble(0, 1, 1) - (UCDouble(0, 0, 0) - UCDouble(0, 0, 1)), 3, False, True)
                            End If
                        End If
                    End If
            Next J

            ' Soft totals use second index 0 of StratTD and fill EORSoftTotalArray rows J - 12.
            ' Total 12 lands in row 0 and total 21 in row 9, with the same column layout as the
            ' hard grid.
            For J = 12 To 21
                    ' Soft totals without a full result are skipped, leaving their cleared row
                    ' untouched.
                    If Results.Forced.StratTD(J, 0) IsNot Nothing Then
                        Call BJCAShared.FillStratTextBox(EORSoftTotalArray(J - 12, 0), Results.Forced.StratTD(J, 0).Strat(L), False, FormRules.ColorTable)
                        Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 3), Results.Forced.StratTD(J, 0).StratStandEV(L), 3, False, True)
                        Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 6), Results.Forced.StratTD(J, 0).StratHitEV(L), 3, False, True)
                        Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 9), Results.Forced.StratTD(J, 0).StratDEV(L), 3, False, True)
                        Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 12), Results.Forced.StratTD(J, 0).StratSurrEV(L), 3, False, True)
                        ' As for hard totals, a missing EORs entry or a missing ForcedStratTD row
                        ' limits the output to the full-result columns.
                        If Not EORs(K) Is Nothing Then
                            If Not EORs(K).ForcedStratTD(J, 0) Is Nothing Then
                                Call BJCAShared.FillStratTextBox(EORSoftTotalArray(J - 12, 1), EORs(K).ForcedStratTD(J, 0).Strat(L), False, FormRules.ColorTable)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 4), EORs(K).ForcedStratTD(J, 0).StratStandEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 7), EORs(K).ForcedStratTD(J, 0).StratHitEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 10), EORs(K).ForcedStratTD(J, 0).StratDEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 13), EORs(K).ForcedStratTD(J, 0).StratSurrEV(L), 3, False, True)
                                ' Card-removed minus full for each soft-total option, in columns
                                ' 5, 8, 11 and 14.
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 5), EORs(K).ForcedStratTD(J, 0).StratStandEV(L) - Results.Forced.StratTD(J, 0).StratStandEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 8), EORs(K).ForcedStratTD(J, 0).StratHitEV(L) - Results.Forced.StratTD(J, 0).StratHitEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 11), EORs(K).ForcedStratTD(J, 0).StratDEV(L) - Results.Forced.StratTD(J, 0).StratDEV(L), 3, False, True)
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 14), EORs(K).ForcedStratTD(J, 0).StratSurrEV(L) - Results.Forced.StratTD(J, 0).StratSurrEV(L), 3, False, True)

                                ' Reset again because UCDouble still holds the last ranked row,
                                ' either the last hard total or the previous soft total.
                                UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 0).StratStandEV(L)
                                UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 0).StratStandEV(L)
                                UCDouble(0, 0, 1) = 0.0#
                                UCDouble(0, 1, 1) = 0.0#

                                ' Same hit ranking as the hard-total loop: hit either replaces
                                ' stand as best or, if nonzero, fills the empty runner-up.
                                If Results.Forced.StratTD(J, 0).StratHitEV(L) > UCDouble(0, 0, 0) Then
                                    UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                    UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 0).StratHitEV(L)
                                    UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                    UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 0).StratHitEV(L)
                                ElseIf Results.Forced.StratTD(J, 0).StratHitEV(L) <> 0.0# Then
                                    UCDouble(0, 0, 1) = Results.Forced.StratTD(J, 0).StratHitEV(L)
                                    UCDouble(0, 1, 1) = EORs(K).ForcedStratTD(J, 0).StratHitEV(L)
                                End If

                                ' Soft-total doubles are ranked with the same zero skip and
                                ' best/runner-up tests as the hard-total doubles.
                                If (Not (Results.Forced.StratTD(J, 0).StratDEV(L) = 0.0#)) And Results.Forced.StratTD(J, 0).StratDEV(L) > UCDouble(0, 0, 0) Then
                                    UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                    UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 0).StratDEV(L)
                                    UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                    UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 0).StratDEV(L)
                                ElseIf (Not (Results.Forced.StratTD(J, 0).StratDEV(L) = 0.0#)) And (Results.Forced.StratTD(J, 0).StratDEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                    UCDouble(0, 0, 1) = Results.Forced.StratTD(J, 0).StratDEV(L)
                                    UCDouble(0, 1, 1) = EORs(K).ForcedStratTD(J, 0).StratDEV(L)
                                End If

                                ' Soft-total surrender uses the same tests, completing the ranking
                                ' before the gap change is written.
                                If (Not (Results.Forced.StratTD(J, 0).StratSurrEV(L) = 0.0#)) And Results.Forced.StratTD(J, 0).StratSurrEV(L) > UCDouble(0, 0, 0) Then
                                    UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                    UCDouble(0, 0, 0) = Results.Forced.StratTD(J, 0).StratSurrEV(L)
                                    UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                    UCDouble(0, 1, 0) = EORs(K).ForcedStratTD(J, 0).StratSurrEV(L)
                                ElseIf (Not (Results.Forced.StratTD(J, 0).StratSurrEV(L) = 0.0#)) And (Results.Forced.StratTD(J, 0).StratSurrEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                    UCDouble(0, 0, 1) = Results.Forced.StratTD(J, 0).StratSurrEV(L)
                                    UCDouble(0, 1, 1) = EORs(K).ForcedStratTD(J, 0).StratSurrEV(L)
                                End If

                                ' Gap change for the soft row, following the formula and example
                                ' given for the hard totals.
                                Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 2), UCDouble(0, 1, 0) - UCDouble(0, 1, 1) - (UCDouble(0, 0, 0) - UCDouble(0, 0, 1)), 3, False, True)
                            End If
                        End If
                    End If
            Next J
        Else
            ' Non-forced hard totals read Results.TD, filling the same rows J - 4 and columns as
            ' the forced branch.
            For J = 4 To 21
                ' Rows whose TD result is Nothing are left as cleared.
                If Results.TD.StratTD(J, 1) IsNot Nothing Then
                    Call BJCAShared.FillStratTextBox(EORHardTotalArray(J - 4, 0), Results.TD.StratTD(J, 1).Strat(L), False, FormRules.ColorTable)
                    Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 3), Results.TD.StratTD(J, 1).StratStandEV(L), 3, False, True)
                    Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 6), Results.TD.StratTD(J, 1).StratHitEV(L), 3, False, True)
                    Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 9), Results.TD.StratTD(J, 1).StratDEV(L), 3, False, True)
                    Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 12), Results.TD.StratTD(J, 1).StratSurrEV(L), 3, False, True)
                    ' Only the TDStratTD member of the chosen entry is used here. Its
                    ' ForcedStratTD is not read in this branch.
                    If Not EORs(K) Is Nothing Then
                        If Not EORs(K).TDStratTD(J, 1) Is Nothing Then
                            Call BJCAShared.FillStratTextBox(EORHardTotalArray(J - 4, 1), EORs(K).TDStratTD(J, 1).Strat(L), False, FormRules.ColorTable)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 4), EORs(K).TDStratTD(J, 1).StratStandEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 7), EORs(K).TDStratTD(J, 1).StratHitEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 10), EORs(K).TDStratTD(J, 1).StratDEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 13), EORs(K).TDStratTD(J, 1).StratSurrEV(L), 3, False, True)
                            ' Card-removed minus full for each TD hard-total option, in columns 5,
                            ' 8, 11 and 14.
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 5), EORs(K).TDStratTD(J, 1).StratStandEV(L) - Results.TD.StratTD(J, 1).StratStandEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 8), EORs(K).TDStratTD(J, 1).StratHitEV(L) - Results.TD.StratTD(J, 1).StratHitEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 11), EORs(K).TDStratTD(J, 1).StratDEV(L) - Results.TD.StratTD(J, 1).StratDEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 14), EORs(K).TDStratTD(J, 1).StratSurrEV(L) - Results.TD.StratTD(J, 1).StratSurrEV(L), 3, False, True)

                            ' Fresh ranking for this row, seeded with stand as best and an empty
                            ' runner-up.
                            UCDouble(0, 0, 0) = Results.TD.StratTD(J, 1).StratStandEV(L)
                            UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 1).StratStandEV(L)
                            UCDouble(0, 0, 1) = 0.0#
                            UCDouble(0, 1, 1) = 0.0#

                            ' Hit demotes stand when higher, otherwise fills the runner-up if
                            ' nonzero, exactly as in the forced branch.
                            If Results.TD.StratTD(J, 1).StratHitEV(L) > UCDouble(0, 0, 0) Then
                                UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                UCDouble(0, 0, 0) = Results.TD.StratTD(J, 1).StratHitEV(L)
                                UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 1).StratHitEV(L)
                            ElseIf Results.TD.StratTD(J, 1).StratHitEV(L) <> 0.0# Then
                                UCDouble(0, 0, 1) = Results.TD.StratTD(J, 1).StratHitEV(L)
                                UCDouble(0, 1, 1) = EORs(K).TDStratTD(J, 1).StratHitEV(L)
                            End If

                            ' Double ranking for TD hard totals, with the same zero skip and
                            ' placeholder replacement.
                            If (Not (Results.TD.StratTD(J, 1).StratDEV(L) = 0.0#)) And Results.TD.StratTD(J, 1).StratDEV(L) > UCDouble(0, 0, 0) Then
                                UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                UCDouble(0, 0, 0) = Results.TD.StratTD(J, 1).StratDEV(L)
                                UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 1).StratDEV(L)
                            ElseIf (Not (Results.TD.StratTD(J, 1).StratDEV(L) = 0.0#)) And (Results.TD.StratTD(J, 1).StratDEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                UCDouble(0, 0, 1) = Results.TD.StratTD(J, 1).StratDEV(L)
                                UCDouble(0, 1, 1) = EORs(K).TDStratTD(J, 1).StratDEV(L)
                            End If

                            ' Surrender ranking for TD hard totals, with the same tests as double.
                            If (Not (Results.TD.StratTD(J, 1).StratSurrEV(L) = 0.0#)) And Results.TD.StratTD(J, 1).StratSurrEV(L) > UCDouble(0, 0, 0) Then
                                UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                UCDouble(0, 0, 0) = Results.TD.StratTD(J, 1).StratSurrEV(L)
                                UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 1).StratSurrEV(L)
                            ElseIf (Not (Results.TD.StratTD(J, 1).StratSurrEV(L) = 0.0#)) And (Results.TD.StratTD(J, 1).StratSurrEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                UCDouble(0, 0, 1) = Results.TD.StratTD(J, 1).StratSurrEV(L)
                                UCDouble(0, 1, 1) = EORs(K).TDStratTD(J, 1).StratSurrEV(L)
                            End If

                            ' Gap change for the TD hard row, computed from the four slots just
                            ' ranked.
                            Call BJCAShared.FillNumberTextBox(EORHardTotalArray(J - 4, 2), UCDouble(0, 1, 0) - UCDouble(0, 1, 1) - (UCDouble(0, 0, 0) - UCDouble(0, 0, 1)), 3, False, True)

                        End If
                    End If
                End If
            Next J

            ' Non-forced soft totals fill EORSoftTotalArray rows J - 12 from StratTD second index
            ' 0.
            For J = 12 To 21
                If Results.TD.StratTD(J, 0) IsNot Nothing Then
                    Call BJCAShared.FillStratTextBox(EORSoftTotalArray(J - 12, 0), Results.TD.StratTD(J, 0).Strat(L), False, FormRules.ColorTable)
                    Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 3), Results.TD.StratTD(J, 0).StratStandEV(L), 3, False, True)
                    Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 6), Results.TD.StratTD(J, 0).StratHitEV(L), 3, False, True)
                    Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 9), Results.TD.StratTD(J, 0).StratDEV(L), 3, False, True)
                    Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 12), Results.TD.StratTD(J, 0).StratSurrEV(L), 3, False, True)
                    ' Without an EORs entry for K, the soft row shows only full-result values.
                    If Not EORs(K) Is Nothing Then
                        If Not EORs(K).TDStratTD(J, 0) Is Nothing Then
                            Call BJCAShared.FillStratTextBox(EORSoftTotalArray(J - 12, 1), EORs(K).TDStratTD(J, 0).Strat(L), False, FormRules.ColorTable)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 4), EORs(K).TDStratTD(J, 0).StratStandEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 7), EORs(K).TDStratTD(J, 0).StratHitEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 10), EORs(K).TDStratTD(J, 0).StratDEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 13), EORs(K).TDStratTD(J, 0).StratSurrEV(L), 3, False, True)
                            ' Differences for the TD soft row, card-removed minus full as
                            ' elsewhere.
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 5), EORs(K).TDStratTD(J, 0).StratStandEV(L) - Results.TD.StratTD(J, 0).StratStandEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 8), EORs(K).TDStratTD(J, 0).StratHitEV(L) - Results.TD.StratTD(J, 0).StratHitEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 11), EORs(K).TDStratTD(J, 0).StratDEV(L) - Results.TD.StratTD(J, 0).StratDEV(L), 3, False, True)
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 14), EORs(K).TDStratTD(J, 0).StratSurrEV(L) - Results.TD.StratTD(J, 0).StratSurrEV(L), 3, False, True)

                            ' Reset so the previous row's ranking cannot leak into this soft
                            ' total.
                            UCDouble(0, 0, 0) = Results.TD.StratTD(J, 0).StratStandEV(L)
                            UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 0).StratStandEV(L)
                            UCDouble(0, 0, 1) = 0.0#
                            UCDouble(0, 1, 1) = 0.0#

                            ' Hit ranking against stand for the TD soft row, using the same rule
                            ' as every other loop.
                            If Results.TD.StratTD(J, 0).StratHitEV(L) > UCDouble(0, 0, 0) Then
                                UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                UCDouble(0, 0, 0) = Results.TD.StratTD(J, 0).StratHitEV(L)
                                UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 0).StratHitEV(L)
                            ElseIf Results.TD.StratTD(J, 0).StratHitEV(L) <> 0.0# Then
                                UCDouble(0, 0, 1) = Results.TD.StratTD(J, 0).StratHitEV(L)
                                UCDouble(0, 1, 1) = EORs(K).TDStratTD(J, 0).StratHitEV(L)
                            End If

                            ' Double ranking for TD soft totals, skipping a value of exactly 0.
                            If (Not (Results.TD.StratTD(J, 0).StratDEV(L) = 0.0#)) And Results.TD.StratTD(J, 0).StratDEV(L) > UCDouble(0, 0, 0) Then
                                UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                UCDouble(0, 0, 0) = Results.TD.StratTD(J, 0).StratDEV(L)
                                UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 0).StratDEV(L)
                            ElseIf (Not (Results.TD.StratTD(J, 0).StratDEV(L) = 0.0#)) And (Results.TD.StratTD(J, 0).StratDEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                UCDouble(0, 0, 1) = Results.TD.StratTD(J, 0).StratDEV(L)
                                UCDouble(0, 1, 1) = EORs(K).TDStratTD(J, 0).StratDEV(L)
                            End If

                            ' Surrender ranking for TD soft totals, skipping a value of exactly 0.
                            If (Not (Results.TD.StratTD(J, 0).StratSurrEV(L) = 0.0#)) And Results.TD.StratTD(J, 0).StratSurrEV(L) > UCDouble(0, 0, 0) Then
                                UCDouble(0, 0, 1) = UCDouble(0, 0, 0)
                                UCDouble(0, 0, 0) = Results.TD.StratTD(J, 0).StratSurrEV(L)
                                UCDouble(0, 1, 1) = UCDouble(0, 1, 0)
                                UCDouble(0, 1, 0) = EORs(K).TDStratTD(J, 0).StratSurrEV(L)
                            ElseIf (Not (Results.TD.StratTD(J, 0).StratSurrEV(L) = 0.0#)) And (Results.TD.StratTD(J, 0).StratSurrEV(L) > UCDouble(0, 0, 1) Or UCDouble(0, 0, 1) = 0.0#) Then
                                UCDouble(0, 0, 1) = Results.TD.StratTD(J, 0).StratSurrEV(L)
                                UCDouble(0, 1, 1) = EORs(K).TDStratTD(J, 0).StratSurrEV(L)
                            End If

                            ' Last gap change written. After this loop every row with data shows
                            ' its strategies, per-option values, differences and gap change.
                            Call BJCAShared.FillNumberTextBox(EORSoftTotalArray(J - 12, 2), UCDouble(0, 1, 0) - UCDouble(0, 1, 1) - (UCDouble(0, 0, 0) - UCDouble(0, 0, 1)), 3, False, True)
                        End If
                    End If
                End If
            Next J
        End If
    End Sub

End Class
