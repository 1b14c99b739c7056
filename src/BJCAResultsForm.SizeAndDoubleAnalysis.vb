' Wires the Hand Analysis, Hand Size Analysis and Double Analysis tabs of the results form to the
' shared Results object. Most control events lead into one of three loaders.
' LoadHandSizeAnalysisForm refills a 20-by-5 grid of strategy and EV boxes, one row per card
' count. LoadHandListDAForm rebuilds the double-analysis hand list from the filter controls, and
' LoadHandDAForm fills the detail boxes for the hand picked in that list. The two grids are
' created in code by the Populate methods, which must run before any loader indexes
' HandSizeAnalysisArray or DoubleAnalysisArray. LoadHandDAForm deals cards out of the shared
' Results.CurrentShoe and resets it from Results.OriginalShoe afterwards.
Partial Public Class BJCAResultsForm
   Inherits System.Windows.Forms.Form


#Region " Event Handling Methods -- Hand Analysis Tab "

   ' Event handling for various controls (checkboxes, comboboxes, etc.)
   Private Sub ExactMatchCheckHATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExactMatchCheckHATab.CheckedChanged

      ' Cannot set exact match when HandType = 0
      If ExactMatchCheckHATab.Checked And HAHand.Total = 0 Then
         ' Clearing the box here raises CheckedChanged again, and that call, with the box
         ' unchecked, does the rest.
         ExactMatchCheckHATab.Checked = False
         Exit Sub
      ElseIf ExactMatchCheckHATab.Checked And HAHand.NumCards < 2 Then
         ' Must also be at least two cards in hand
         MsgBox("The hand must have at least two card for an exact match.")
         ' Clearing the box re-raises CheckedChanged, and that nested call runs the re-enable
         ' branch with the box unchecked.
         ExactMatchCheckHATab.Checked = False
         Exit Sub
      End If

      ' When checkbox is changed for exact match
      LoadHandListHAForm()

      ' First, set combo boxes based on exact match 
      If ExactMatchCheckHATab.Checked = True Then
         ' Exact match greys out every total, soft/hard and card-count filter control. Their
         ' checked states are left alone here, so they come back as they were when exact match is
         ' cleared.
         TotalLabelHATab.Enabled = False
         TotalComboBoxHATab.Enabled = False
         SoftLabelHATab.Enabled = False
         EitherCheckHATab.Enabled = False
         HardOnlyCheckHATab.Enabled = False
         SoftOnlyCheckHATab.Enabled = False
         NCardLabelHATab.Enabled = False
         NCardsComboBoxHATab.Enabled = False
         OrMoreCheckHATab.Enabled = False
         OrLessCheckHATab.Enabled = False
      Else
         ' Re-enable items
         TotalLabelHATab.Enabled = True
         TotalComboBoxHATab.Enabled = True
         SoftLabelHATab.Enabled = True
         EitherCheckHATab.Enabled = True
         ' Hard-only and soft-only stay disabled while "either" is checked, the same rule
         ' EitherCheckDATab_CheckedChanged keeps on the double tab.
         If EitherCheckHATab.Checked = True Then
            HardOnlyCheckHATab.Enabled = False
            SoftOnlyCheckHATab.Enabled = False
         Else
            HardOnlyCheckHATab.Enabled = True
            SoftOnlyCheckHATab.Enabled = True
         End If
         NCardLabelHATab.Enabled = True
         NCardsComboBoxHATab.Enabled = True
         ' Or-more/or-less availability follows the card-count index. Index 0 disables and clears
         ' both, 1 allows only "or more", 20 allows only "or less", and any other index allows
         ' both. On the double tab, index 0 means no count filter, 1 means two cards and 20 means
         ' 21 cards.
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
      End If
   End Sub
   ''' <summary>
   ''' Picking a hand or changing the upcard only refreshes the details through LoadHandHAForm; the
   ''' hand list is not rebuilt.
   ''' </summary>
   Private Sub HandListBoxHATab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandListBoxHATab.SelectedIndexChanged
      LoadHandHAForm()
   End Sub
   Private Sub UCComboBoxHATab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UCComboBoxHATab.SelectedIndexChanged
      LoadHandHAForm()
   End Sub

#End Region

#Region " Event Handling Methods -- Hand Size Analysis Tab "

   ' Event handling for various controls (checkboxes, comboboxes, etc.)
   Private Sub TotalComboBoxHSATab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TotalComboBoxHSATab.SelectedIndexChanged
      ' The total is index + 4, so index 0 is total 4. Totals under 11 (index below 7) force the
      ' soft box off. If it was checked, that raises SoftCheckHSATab_CheckedChanged, so the grid
      ' loads twice.
      If TotalComboBoxHSATab.SelectedIndex + 4 < 11 Then
         SoftCheckHSATab.Checked = False
      End If
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub SoftCheckHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftCheckHSATab.CheckedChanged
      ' Unchecking here re-enters this same handler once with the box already clear; that inner
      ' call loads the grid, and the outer call loads it again.
      If TotalComboBoxHSATab.SelectedIndex + 4 < 11 Then
         SoftCheckHSATab.Checked = False
      End If
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub OrMoreCheckHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrMoreCheckHSATab.CheckedChanged
      ' "Or more" and "or less" are kept mutually exclusive. Clearing the other box raises its
      ' handler, which also reloads the grid.
      If OrMoreCheckHSATab.Checked = True Then
         OrLessCheckHSATab.Checked = False
      End If
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub OrLessCheckHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrLessCheckHSATab.CheckedChanged
      If OrLessCheckHSATab.Checked = True Then
         OrMoreCheckHSATab.Checked = False
      End If
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub HandUsedCheckHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandUsedCheckHSATab.CheckedChanged
      LoadHandSizeAnalysisForm()
   End Sub
   ' Event handling for analysis type radio buttons
   Private Sub TDButtonHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDButtonHSATab.CheckedChanged
      ' In WinForms, CheckedChanged fires both for the radio button losing its check and for the
      ' one gaining it. Switching analysis type therefore reloads the grid twice.
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub TCButtonHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCButtonHSATab.CheckedChanged
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub CDButtonHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CDButtonHSATab.CheckedChanged
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub ForcedButtonHSATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedButtonHSATab.CheckedChanged
      LoadHandSizeAnalysisForm()
   End Sub
   Private Sub UCComboBoxHSATab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UCComboBoxHSATab.SelectedIndexChanged
      LoadHandSizeAnalysisForm()
   End Sub
   ' Sub to populate the table in the Hand Size Analysis Tab (one-time) -- done in code only
   '    to simplify layout.
   Private Sub PopulateHandSizeAnalysisTable()
      ' Builds 20 rows by 5 columns, laid out as two blocks of ten rows side by side; rows 10-19
      ' sit in the right block. Column 0 is the 48-pixel strategy box and columns 1-4 are 64-pixel
      ' EV boxes. For example, I = 12 and J = 2 gives x = 544 + 64 = 608 and y = 232 + 2 * 28 =
      ' 288.
      Dim I, J As Integer
      For I = 0 To 19
         For J = 0 To 4
            Dim NewTextBox As New IndexedTextBox
            NewTextBox.TextAlign = HorizontalAlignment.Center
            NewTextBox.ReadOnly = True
            NewTextBox.TabStop = False
            NewTextBox.Index = 0
            If I < 10 Then
               If J = 0 Then
                  NewTextBox.Size = New System.Drawing.Size(48, 20)
                  NewTextBox.Location = New System.Drawing.Point(80, 232 + I * 28)
               Else
                  NewTextBox.Size = New System.Drawing.Size(64, 20)
                  NewTextBox.Location = New System.Drawing.Point(134 + ((J - 1) * 64), 232 + I * 28)
               End If
            Else
               If J = 0 Then
                  NewTextBox.Size = New System.Drawing.Size(48, 20)
                  NewTextBox.Location = New System.Drawing.Point(488, 232 + (I - 10) * 28)
               Else
                  NewTextBox.Size = New System.Drawing.Size(64, 20)
                  NewTextBox.Location = New System.Drawing.Point(544 + ((J - 1) * 64), 232 + (I - 10) * 28)
               End If
            End If
            ' Each box goes onto the tab and into HandSizeAnalysisArray. LoadHandSizeAnalysisForm
            ' addresses that array by (card count - 1, column).
            Me.HandSizeAnalysisTab.Controls.Add(NewTextBox)
            HandSizeAnalysisArray(I, J) = NewTextBox
         Next
      Next
   End Sub
   ' Central sub for Hand Size Analysis Data Analysis tab.
   Private Sub LoadHandSizeAnalysisForm()
      Dim StratClass As New BJCAStrategyClass
      ' The total is index + 4, matching the total handler above. CInt(True) is -1 in VB, so
      ' CurrSoft is 0 when the soft box is checked and 1 when it is not. CurrUC runs from 1 to 10
      ' from index + 1.
      Dim CurrTotal As Integer = Me.TotalComboBoxHSATab.SelectedIndex + 4
      Dim CurrSoft As Integer = CInt(Me.SoftCheckHSATab.Checked) + 1
      Dim CurrUC As Integer = Me.UCComboBoxHSATab.SelectedIndex + 1
      Dim CurrOrMore As Boolean = Me.OrMoreCheckHSATab.Checked
      Dim CurrOrLess As Boolean = Me.OrLessCheckHSATab.Checked
      Dim CurrUsed As Boolean = Me.HandUsedCheckHSATab.Checked
      ' The radio buttons pick the strategy set: TD, TC, Opt for the CD button, and Forced
      ' otherwise. The assignment replaces the New instance made above.
      If Me.TDButtonHSATab.Checked = True Then
         StratClass = Results.TD
      ElseIf Me.TCButtonHSATab.Checked = True Then
         StratClass = Results.TC
      ElseIf Me.CDButtonHSATab.Checked = True Then
         StratClass = Results.Opt
      Else
         StratClass = Results.Forced
      End If
      ' Decide whether this analysis is possible: If total is 5 or more for soft or 7 or more
      ' for for then analysis is possible, since there are at least three cards and four cards, respectively.
      ' Otherwise no strategy data appears.
      If Results.PlayerHandTotal(CurrTotal, CurrSoft) > 0 And StratClass.ComputeStrat Then
         Dim I, TempI As Integer

         ' For I = 1 to 20.  Only think about this when NCards = I
         '  Rows of Array are for I = 0 to 19, so we set TempI = I - 1.
         For I = 1 To 20
            Dim TempStratClass As New BJCATDStratClass
            If I = 1 Then
               TempStratClass = Results.ComputeNCardStratEVs(StratClass, CurrTotal, CurrSoft, CurrUC, 2, True, False, CurrUsed)
               FillNumberTextBox(Me.SplitEVBoxHSATab, TempStratClass.StratEV(CurrUC), 6, False, True, False)
            Else
               TempStratClass = Results.ComputeNCardStratEVs(StratClass, CurrTotal, CurrSoft, CurrUC, I, CurrOrMore, CurrOrLess, CurrUsed)
            End If
            TempI = I - 1
            ' Columns hold strategy, stand EV, hit EV, double EV and surrender EV, each taken for
            ' the current upcard.
            FillStratTextBox(HandSizeAnalysisArray(TempI, 0), TempStratClass.Strat(CurrUC), False, ColorTable)
            FillNumberTextBox(HandSizeAnalysisArray(TempI, 1), TempStratClass.StratStandEV(CurrUC), 6, False, True, False)
            FillNumberTextBox(HandSizeAnalysisArray(TempI, 2), TempStratClass.StratHitEV(CurrUC), 6, False, True, False)
            FillNumberTextBox(HandSizeAnalysisArray(TempI, 3), TempStratClass.StratDEV(CurrUC), 6, False, True, False)
            FillNumberTextBox(HandSizeAnalysisArray(TempI, 4), TempStratClass.StratSurrEV(CurrUC), 6, False, True, False)
            TempStratClass = Nothing
         Next
      End If
      StratClass = Nothing
   End Sub
#End Region

#Region " Event Handling Methods -- Double Analysis tabs "


   ' Sub to populate the table in the Double Analysis Tab (one-time) -- done in code only
   '    to simplify layout.
   Private Sub PopulateDoubleAnalysisTable()
      ' Builds 3 rows by 10 columns of 48x20 boxes inside HandDetailsGroupDATab. LoadHandDAForm
      ' uses column J for drawn card J + 1 and rows for strategy, card probability and resulting
      ' EV. For example, I = 2 and J = 9 sits at (728, 250).
      Dim I, J As Integer
      For I = 0 To 2
         For J = 0 To 9
            Dim NewTextBox As New IndexedTextBox
            NewTextBox.TextAlign = HorizontalAlignment.Center
            NewTextBox.Size = New System.Drawing.Size(48, 20)
            NewTextBox.ReadOnly = True
            NewTextBox.TabStop = False
            NewTextBox.Index = 0
            NewTextBox.Location = New System.Drawing.Point(296 + 48 * J, 194 + 28 * I)
            Me.HandDetailsGroupDATab.Controls.Add(NewTextBox)
            DoubleAnalysisArray(I, J) = NewTextBox
         Next
      Next
   End Sub

   ' Sub to clear the Hand Details section of data analysis tab
   Private Sub ClearHandDAForm(ByVal leaveName As Boolean)
      ' With leaveName True, the identity boxes (name, total, soft, card count, upcard) keep their
      ' values and only the EV boxes and the grid are zeroed. LoadHandDAForm relies on this when a
      ' hand has zero probability for the upcard.
      If Not leaveName Then
         Me.HandNameBoxDATab.Text = ""
         Me.TotalDetailsBoxDATab.Text = ""
         Me.SoftDetailsCheckDATab.Checked = False
         Me.NCardsDetailsBoxDATab.Text = ""
         Me.UCDetailsBoxDATab.Text = ""
      End If
      FillNumberTextBox(Me.StandBoxDATab, 0, 13, False, True, False)
      FillNumberTextBox(Me.DoubleBoxDATab, 0, 13, False, True, False)
      FillNumberTextBox(Me.DoubleBox2DATab, 0, 13, False, True, False)
      FillNumberTextBox(Me.SurrenderBoxDATab, 0, 13, False, True, False)

      Dim I As Integer
      ' The loop counts cards 1 to 10, so the column index is I - 1.
      For I = 1 To 10
         FillNumberTextBox(DoubleAnalysisArray(0, I - 1), 0, 13, False, True, False)
         FillNumberTextBox(DoubleAnalysisArray(1, I - 1), 0, 13, False, True, False)
         FillNumberTextBox(DoubleAnalysisArray(2, I - 1), 0, 13, False, True, False)
      Next
   End Sub

   ' Sub to load Hand Details part of data analysis tab
   Private Sub LoadHandDAForm()
      Dim I As Integer
      Dim SelectedHand As New BJCAHandClass
      Dim PlayerHandRef, UC As Integer
      Dim CurrDoubleEV As Double
      UC = Me.UCComboBoxDATab.SelectedIndex + 1
      ' Nothing happens when no item is selected, as after LoadHandListDAForm empties the list.
      If Me.HandListBoxDATab.SelectedIndex >= 0 Then
         ' The list holds only the text from GetHandString. The hand is rebuilt with GetStringHand
         ' and found by a linear SameAs search over PlayerHands from 1 to NumPHands.
         SelectedHand = GetStringHand(Me.HandListBoxDATab.Items(Me.HandListBoxDATab.SelectedIndex))
         For PlayerHandRef = 1 To Results.NumPHands
            If SelectedHand.SameAs(Results.PlayerHands(PlayerHandRef).Hand) Then Exit For
         Next
         Me.HandNameBoxDATab.Text = GetHandString(Results.PlayerHands(PlayerHandRef).Hand)
         Me.TotalDetailsBoxDATab.Text = Results.PlayerHands(PlayerHandRef).Hand.Total
         Me.SoftDetailsCheckDATab.Checked = Results.PlayerHands(PlayerHandRef).Hand.Soft
         Me.NCardsDetailsBoxDATab.Text = Results.PlayerHands(PlayerHandRef).Hand.NumCards
         Me.UCDetailsBoxDATab.Text = UC
         ' A zero probability for this upcard means there is no data to show. The EV boxes are
         ' cleared, but the identity boxes just filled are kept.
         If Results.PlayerHands(PlayerHandRef).HandEVs.Prob(UC) = 0 Then
            ClearHandDAForm(True)
            Exit Sub
         Else
            ' DoubleBox2DATab gets the hand's DEV for the upcard whichever branch follows.
            FillNumberTextBox(Me.DoubleBox2DATab, Results.PlayerHands(PlayerHandRef).HandEVs.DEV(UC), 13, False, True, False)
            Me.DAllowedCheckDATab.Checked = Results.PlayerHands(PlayerHandRef).DPreallowed(UC)
            ' The stand/double/surrender breakdown appears only for hands of more than two cards
            ' where DoubleNeeded holds for this upcard. Every other hand gets strategy code 0 and
            ' zero EVs.
            If Results.PlayerHands(PlayerHandRef).Hand.NumCards > 2 And Results.DoubleNeeded(PlayerHandRef, UC) Then
               FillStratTextBox(StratBoxDATab, Results.PlayerHands(PlayerHandRef).HandEVs.DStrat(UC), False, ColorTable)
               FillNumberTextBox(StandBoxDATab, Results.PlayerHands(PlayerHandRef).HandEVs.StandEV(UC), 13, False, True, False)

               ' When RDA is off, the double box is zeroed and then overwritten with "N/A". When
               ' RDA is on and DEV is exactly zero, the text is set to "0" after formatting.
               If Results.RDA Then
                  FillNumberTextBox(DoubleBoxDATab, Results.PlayerHands(PlayerHandRef).HandEVs.DEV(UC), 13, False, True, False)
                  If Results.PlayerHands(PlayerHandRef).HandEVs.DEV(UC) = 0 Then DoubleBoxDATab.Text = "0"
               Else
                  FillNumberTextBox(DoubleBoxDATab, 0, 13, False, True, False)
                  DoubleBoxDATab.Text = "N/A"
               End If
               ' When DDR is on and DDRType is 2, the surrender box shows the flat
               ' Results.SurrPays; any other DDR type shows the hand's SurrEV for the upcard.
               ' CurrDoubleEV is reused as a scratch value here and as a card probability below.
               If Results.DDR Then
                  If Results.DDRType = 2 Then
                     CurrDoubleEV = Results.SurrPays
                  Else
                     CurrDoubleEV = Results.PlayerHands(PlayerHandRef).HandEVs.SurrEV(UC)
                  End If
                  FillNumberTextBox(Me.SurrenderBoxDATab, CurrDoubleEV, 13, False, True, False)
                  If CurrDoubleEV = 0 Then SurrenderBoxDATab.Text = "0"
               Else
                  FillNumberTextBox(Me.SurrenderBoxDATab, 0, 13, False, True, False)
                  SurrenderBoxDATab.Text = "N/A"
               End If
            Else
               FillStratTextBox(Me.StratBoxDATab, 0, False, ColorTable)
               FillNumberTextBox(Me.StandBoxDATab, 0, 13, False, True, False)
               FillNumberTextBox(Me.DoubleBoxDATab, 0, 13, False, True, False)
               FillNumberTextBox(Me.SurrenderBoxDATab, 0, 13, False, True, False)
            End If
            ' The per-card grid is built only when doubling is pre-allowed for this hand and
            ' upcard; otherwise all thirty boxes are zeroed.
            If Results.PlayerHands(PlayerHandRef).DPreallowed(UC) Then
               ' This changes Results.CurrentShoe, which is shared, so it is put back to the
               ' full shoe after the loop.
               Results.CurrentShoe.Reset(Results.OriginalShoe)
               ' The upcard is dealt first and then the hand's cards, so the shoe holds what is
               ' left after both before CardProb is read below.
               Results.CurrentShoe.Deal(UC, 1)
               Results.CurrentShoe.Deal(Results.PlayerHands(PlayerHandRef).Hand)
               For I = 1 To 10
                  ' Row 1 of column I - 1 is this probability. A zero probability zeroes all three
                  ' rows of that column.
                  CurrDoubleEV = Results.CardProb(I, UC)
                  If CurrDoubleEV = 0 Then
                     FillNumberTextBox(DoubleAnalysisArray(0, I - 1), 0, 13, False, True, False)
                     FillNumberTextBox(DoubleAnalysisArray(1, I - 1), 0, 13, False, True, False)
                     FillNumberTextBox(DoubleAnalysisArray(2, I - 1), 0, 13, False, True, False)
                  ElseIf Results.PlayerHands(PlayerHandRef).HitHand(I) > 0 Then
                     If Not (Results.DDR Or Results.RDA) Then
                        FillStratTextBox(DoubleAnalysisArray(0, I - 1), 1, False, ColorTable)
                        FillNumberTextBox(DoubleAnalysisArray(1, I - 1), CurrDoubleEV, 13, False, True, False)
                        FillNumberTextBox(DoubleAnalysisArray(2, I - 1), Results.PlayerHands(Results.PlayerHands(PlayerHandRef).HitHand(I)).HandEVs.StandEV(UC), 13, False, True, False)
                     Else
                        FillStratTextBox(DoubleAnalysisArray(0, I - 1), Results.PlayerHands(Results.PlayerHands(PlayerHandRef).HitHand(I)).HandEVs.DStrat(UC), False, ColorTable)
                        FillNumberTextBox(DoubleAnalysisArray(1, I - 1), CurrDoubleEV, 13, False, True, False)
                        FillNumberTextBox(DoubleAnalysisArray(2, I - 1), Results.PlayerHands(Results.PlayerHands(PlayerHandRef).HitHand(I)).HandEVs.DStratEV(UC), 13, False, True, False)
                     End If
                  Else
                     FillStratTextBox(DoubleAnalysisArray(0, I - 1), 0, False, ColorTable)
                     FillNumberTextBox(DoubleAnalysisArray(1, I - 1), CurrDoubleEV, 13, False, True, False)
                     FillNumberTextBox(DoubleAnalysisArray(2, I - 1), -1, 13, False, True, False)
                  End If
               Next
               ' Putting the full shoe back keeps the dealt cards from carrying into other users
               ' of Results.CurrentShoe.
               Results.CurrentShoe.Reset(Results.OriginalShoe)
            Else
               For I = 1 To 10
                  FillNumberTextBox(DoubleAnalysisArray(0, I - 1), 0, 13, False, True, False)
                  FillNumberTextBox(DoubleAnalysisArray(1, I - 1), 0, 13, False, True, False)
                  FillNumberTextBox(DoubleAnalysisArray(2, I - 1), 0, 13, False, True, False)
               Next
            End If
         End If
      End If
   End Sub
   ' Sub to load Hand listbox based on search criteria.
   Private Sub LoadHandListDAForm()
      ' Need to get all inputs into right form
      Dim Temp As New BJCAHandClass
      Dim CurrTotal As Integer
      ' Index 0 means any total (0). Otherwise the total is index + 3, so index 1 is total 4,
      ' which lines up with the Hand Size tab's + 4 on a list without an "any" entry.
      If Me.TotalComboBoxDATab.SelectedIndex = 0 Then
         CurrTotal = 0
      Else
         CurrTotal = Me.TotalComboBoxDATab.SelectedIndex + 3
      End If
      Dim CurrEither As Boolean = Me.EitherCheckDATab.Checked
      ' CInt gives -1 when soft-only is checked and 0 when it is not. This value is compared with
      ' Hand.Soft unless "either" is checked.
      Dim CurrSoft As Integer = CInt(Me.SoftOnlyCheckDATab.Checked)
      Dim CurrNCards As Integer
      ' Index 0 means any card count; otherwise the count is index + 1, so index 3 is four cards.
      If Me.NCardsComboBoxDATab.SelectedIndex = 0 Then
         CurrNCards = 0
      Else
         CurrNCards = Me.NCardsComboBoxDATab.SelectedIndex + 1
      End If
      Dim UpCard As Integer = Me.UCComboBoxDATab.SelectedIndex + 1
      Dim CurrOrMore As Boolean = Me.OrMoreCheckDATab.Checked
      Dim CurrOrLess As Boolean = Me.OrLessCheckDATab.Checked
      Dim CheckHand As Boolean
      Temp = Me.DAHand
      Dim CurrExact As Boolean = Me.ExactMatchCheckDATab.Checked

      Dim I As Integer

      ' Items are removed from the end backwards, so the indexes still to be removed do not shift.
      For I = Me.HandListBoxDATab.Items.Count - 1 To 0 Step -1
         Me.HandListBoxDATab.Items.RemoveAt(I)
      Next

      ' A hand is listed only if DoubleNeeded holds for the upcard. It must then either match
      ' DAHand exactly in exact mode, or pass every filter: total, softness, card count and
      ' Includes(Temp). For example, a count of 4 with "or more" passes hands of 4, 5 or more
      ' cards.
      For I = 1 To Results.NumPHands
         CheckHand = False
         If Results.DoubleNeeded(I, UpCard) Then
            If Not CurrExact Then
               If CurrTotal = 0 Or Results.PlayerHands(I).Hand.Total = CurrTotal Then
                  If CurrEither Or (Results.PlayerHands(I).Hand.Soft = CurrSoft) Then
                     If CurrNCards = 0 Or Results.PlayerHands(I).Hand.NumCards = CurrNCards Or (CurrOrMore And Results.PlayerHands(I).Hand.NumCards >= CurrNCards) Or (CurrOrLess And Results.PlayerHands(I).Hand.NumCards <= CurrNCards) Then
                        If Results.PlayerHands(I).Hand.Includes(Temp) Then
                           CheckHand = True
                        End If
                     End If
                  End If
               End If
            Else
               If DAHand.SameAs(Results.PlayerHands(I).Hand) Then CheckHand = True
            End If
            If CheckHand Then Me.HandListBoxDATab.Items.Add(GetHandString(Results.PlayerHands(I).Hand))
         End If
      Next

      Me.ListSizeBoxDATab.Text = CStr(Me.HandListBoxDATab.Items.Count)

      ' The list was just rebuilt with nothing selected, so the details are cleared, name
      ' included.
      ClearHandDAForm(False)
   End Sub

   ' Event handling for various controls (checkboxes, comboboxes, etc.)
   Private Sub TotalComboBoxDATab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TotalComboBoxDATab.SelectedIndexChanged
      LoadHandListDAForm()
   End Sub
   Private Sub EitherCheckDATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EitherCheckDATab.CheckedChanged
      ' Checking "either" forces hard-only on and soft-only off. Those assignments raise their own
      ' handlers, so one click can rebuild the list several times.
      If Me.EitherCheckDATab.Checked = True Then
         HardOnlyCheckDATab.Enabled = False
         SoftOnlyCheckDATab.Enabled = False
         HardOnlyCheckDATab.Checked = True
         SoftOnlyCheckDATab.Checked = False
      Else
         HardOnlyCheckDATab.Enabled = True
         SoftOnlyCheckDATab.Enabled = True
      End If
      LoadHandListDAForm()
   End Sub
   Private Sub HardOnlyCheckDATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HardOnlyCheckDATab.CheckedChanged
      ' Hard-only and soft-only are kept opposite. Each handler sets the other, which re-enters
      ' the first handler, but that second assignment finds the value already set and raises no
      ' further event, so the chain stops.
      If HardOnlyCheckDATab.Checked = True Then
         SoftOnlyCheckDATab.Checked = False
      Else
         SoftOnlyCheckDATab.Checked = True
      End If
      LoadHandListDAForm()
   End Sub
   Private Sub SoftOnlyCheckDATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftOnlyCheckDATab.CheckedChanged
      If SoftOnlyCheckDATab.Checked = True Then
         HardOnlyCheckDATab.Checked = False
      Else
         HardOnlyCheckDATab.Checked = True
      End If
      LoadHandListDAForm()
   End Sub
   Private Sub NCardsComboBoxDATab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NCardsComboBoxDATab.SelectedIndexChanged
      ' These are the same index rules as on the Hand Analysis tab. Here index 1 is two cards and
      ' index 20 is 21 cards, following the index + 1 mapping in LoadHandListDAForm.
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
      LoadHandListDAForm()
   End Sub
   Private Sub OrMoreCheckDATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrMoreCheckDATab.CheckedChanged
      ' "Or more" and "or less" exclude each other. Clearing the other box raises its handler,
      ' which also rebuilds the list.
      If Me.OrMoreCheckDATab.Checked = True Then
         OrLessCheckDATab.Checked = False
      End If
      LoadHandListDAForm()
   End Sub
   Private Sub OrLessCheckDATab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrLessCheckDATab.CheckedChanged
      If Me.OrLessCheckDATab.Checked = True Then
         OrMoreCheckDATab.Checked = False
      End If
      LoadHandListDAForm()
   End Sub

#End Region

End Class
