Option Strict Off
Option Explicit On
Partial Public Class BJCAResultsForm
	Inherits System.Windows.Forms.Form
	
	Private Sub PreSplitCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreSplitCheckETab.CheckedChanged
		
		' At least one split box must stay checked. Clearing both re-checks both.
		If PreSplitCheckETab.Checked = False And PostSplitCheckETab.Checked = False Then
			PreSplitCheckETab.Checked = True
			PostSplitCheckETab.Checked = True
		End If
		
		' Index 3 is "CD-CD", as added in LoadExTypeComboBoxETab. For this type only the
		' post-split box is left checked. Setting Checked raises this handler and the other one
		' again, so the list can reload more than once.
		If ExTypeComboBoxETab.SelectedIndex = 3 Then
			PreSplitCheckETab.Checked = False
			PostSplitCheckETab.Checked = True
		End If
		
		LoadHandListEForm()
		
	End Sub
	
	Private Sub PostSplitCheckETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PostSplitCheckETab.CheckedChanged
		
		If PreSplitCheckETab.Checked = False And PostSplitCheckETab.Checked = False Then
			PreSplitCheckETab.Checked = True
			PostSplitCheckETab.Checked = True
		End If
		
		If ExTypeComboBoxETab.SelectedIndex = 3 Then
			PreSplitCheckETab.Checked = False
			PostSplitCheckETab.Checked = True
		End If
		
		LoadHandListEForm()
		
	End Sub
	
	Private Sub ExTypeComboBoxETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExTypeComboBoxETab.SelectedIndexChanged
		Select Case ExTypeComboBoxETab.SelectedIndex
			Case 3
				PreSplitCheckETab.Checked = False
				PostSplitCheckETab.Checked = True
		End Select
		
		LoadHandListEForm()
	End Sub
	
	Private Sub LoadExTypeComboBoxETab()
		
		' Other handlers test SelectedIndex = 3 for CD-CD, so this item order is relied on.
		ExTypeComboBoxETab.Items.Add("All")
		ExTypeComboBoxETab.Items.Add("CD-TD")
		ExTypeComboBoxETab.Items.Add("CD-Forced")
		ExTypeComboBoxETab.Items.Add("CD-CD")
		
		' Setting the index from -1 to 0 raises SelectedIndexChanged, which loads the hand list.
		ExTypeComboBoxETab.SelectedIndex = 0
		
	End Sub
	
	Private Function GetEFormCurrentForcedRule() As Boolean
		
		Dim EList As Integer
		Dim Upcard As Integer
		Dim Index As Integer
		Dim PairCard As Integer
		Dim SplitHand As Integer
		Dim StratObj As BJCAStrategyClass
		Dim SplitBool As Boolean
		Dim StratType As Integer
		
		GetEFormCurrentForcedRule = True
		
		' Returning False keeps the click handler from calling AddForcedRule.
		If HandListBoxETab.SelectedIndex >= 0 Then
			EList = CurrentEList(HandListBoxETab.SelectedIndex)
		Else
			MsgBox("No exception is currently selected.")
			GetEFormCurrentForcedRule = False
		End If
		
		If Not Results.ExceptionsList.L Is Nothing Then
			
			Upcard = Results.ExceptionsList.L(EList).Upcard
			Index = Results.ExceptionsList.L(EList).Index
			PairCard = Results.ExceptionsList.L(EList).Paircard
			SplitHand = Results.ExceptionsList.L(EList).SplitHand
			
			' Codes 1-6 read the per-hand EVs of the chosen strategy. Codes 7 and above read the
			' split data of the optimal strategy, and the resulting rule is marked post-split.
			Select Case Results.ExceptionsList.L(EList).ExceptionType
				Case 1, 2, 3 'TD-TD
					StratObj = Results.Opt
					SplitBool = False
				Case 4, 5 'Forced-Forced
					StratObj = Results.Forced
					SplitBool = False
				Case 6 'TC-TC
					StratObj = Results.TC
					SplitBool = False
				Case 7, 8, 9, 10 'CD-CD(TD)
					StratObj = Results.Opt
					SplitBool = True
				Case Else
					StratObj = Results.Opt
					SplitBool = True
			End Select
			
			If SplitBool = False Then
				StratType = StratObj.HandEVs(Index).EVs.Strat(Upcard)
			Else
				' Split data is indexed by the pair index of PairCard within this hand and by
				' SplitHand.
				StratType = StratObj.HandEVs(Index).SplitData(Results.PlayerHands(Index).PairIndex(PairCard), SplitHand).Strat(Upcard)
			End If
			
			With ForcedRule
				' The name is the hand, " v ", the upcard and the strategy short text, with "
				' Pre-Split" or " Post-Split" appended. With upcard 10, it reads "<hand> v 10
				' <strat> Post-Split".
				.Name = GetHandString(Results.PlayerHands(Index).Hand) & " v " & Upcard & " " & Results.C.StratShortText(StratType)
				If SplitBool = True Then
					.Name = .Name & " Post-Split"
				Else
					.Name = .Name & " Pre-Split"
				End If
				' The rule is added switched off. Only rules with RuleOn set are listed after a
				' recalculation.
				.RuleOn = False
				' The rule matches this exact hand, and only in the split state the exception came
				' from.
				.UseSpecificHand = True
				.Hand.Copy(Results.PlayerHands(Index).Hand)
				.Hand.Total = Results.PlayerHands(Index).Hand.Total
				.Hand.NumCards = Results.PlayerHands(Index).Hand.NumCards
				.Hand.Soft = Results.PlayerHands(Index).Hand.Soft
				.ExactMatch = True
				.OrMore = False
				.OrLess = False
				.PreSplit = Not SplitBool
				.PostSplit = SplitBool
				.Upcard = Upcard
				.Strat = StratType
			End With
			
		Else
			MsgBox("There aren't any listed exceptions.")
			GetEFormCurrentForcedRule = False
		End If
		
	End Function
	
	Private Sub ExForcedButtonETab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExForcedButtonETab.Click
		
		If GetEFormCurrentForcedRule Then
			AddForcedRule(False)
		End If
		
	End Sub
	
	''' <summary>
	''' Passing True keeps the hand description boxes and clears only the strategy and EV fields.
	''' </summary>
	Private Sub ClearHandNCEForm(ByVal leaveName As Boolean)
		
		'This procedure clears/initializes the 'Detailed Exception Info' Tab.
		
		If leaveName = False Then
			TotalDetailsBoxNCETab.Text = ""
			SoftDetailsCheckNCETab.Checked = False
			NCardsDetailsBoxNCETab.Text = ""
			UCDetailsBoxNCETab.Text = ""
		End If
		
		ExTypeBoxNCETab.Text = ""
		ExRuleNameBoxNCETab.Text = ""
		BaseNameBoxNCETab.Text = ""
		
		BaseStratNCETab.Text = ""
		' Colour 0 is the blank background. When an exception is loaded, the same table is indexed
		' by strategy code.
		BaseStratNCETab.BackColor = FormRules.ColorTable.C(0)
		
		FillNumberTextBox(BaseStandBoxNCETab, 0, 13, False, True, False)
		FillNumberTextBox(BaseDoubleBoxNCETab, 0, 13, False, True, False)
		FillNumberTextBox(BaseHitBoxNCETab, 0, 13, False, True, False)
		FillNumberTextBox(BaseSurrenderBoxNCETab, 0, 13, False, True, False)
		
		ExNameBoxNCETab.Text = ""
		
		ExStratNCETab.Text = ""
		ExStratNCETab.BackColor = FormRules.ColorTable.C(0)
		
		FillNumberTextBox(ExStandBoxNCETab, 0, 13, False, True, False)
		FillNumberTextBox(ExDoubleBoxNCETab, 0, 13, False, True, False)
		FillNumberTextBox(ExHitBoxNCETab, 0, 13, False, True, False)
		FillNumberTextBox(ExSurrenderBoxNCETab, 0, 13, False, True, False)
		
	End Sub
	
	Private Sub LoadHandNCEForm()
		
		'This procedure loads the Detailed N-Card Exception tab as needed, when
		'different exceptions from the hand list are selected.
		
		Dim NList As Integer
		Dim Upcard As Integer
		Dim Total As Integer
		Dim Index As Integer
		Dim StratObj As BJCAStrategyClass
		Dim Soft As Integer
		Dim StratBool As Boolean
		
		If HandListBoxNCETab.SelectedIndex >= 0 Then
			NList = CurrentNCEList(HandListBoxNCETab.SelectedIndex)
		End If
		
		If Not Results.NCardExceptionsList.L Is Nothing Then
			
			Upcard = Results.NCardExceptionsList.L(NList).Upcard
			Total = Results.NCardExceptionsList.L(NList).Total
			
			'Set soft or hard
			If Results.NCardExceptionsList.L(NList).Soft = True Then
				' The second index of StratTD uses 0 for soft and 1 for hard, the reverse of the
				' Boolean. CInt(Soft) would give -1, so it can't be used here.
				Soft = 0
			Else
				Soft = 1
			End If
			
			StratBool = False
			
			' Codes 11-13 need both their own strategy and the optimal strategy computed. Other
			' codes need only TD. When StratBool is False, only the hand attributes below are
			' filled.
			Select Case Results.NCardExceptionsList.L(NList).ExceptionType
				Case 11 'TD-TD
					If Results.TD.ComputeStrat And Results.Opt.ComputeStrat Then StratBool = True
					StratObj = Results.TD
				Case 12 'TC-TC
					If Results.TC.ComputeStrat And Results.Opt.ComputeStrat Then StratBool = True
					StratObj = Results.TC
				Case 13 'Forced-Forced
					If Results.Forced.ComputeStrat And Results.Opt.ComputeStrat Then StratBool = True
					StratObj = Results.Forced
				Case Else 'All, TD-Forced, TC-Forced
					If Results.TD.ComputeStrat Then StratBool = True
					StratObj = Results.TD
			End Select
			
			'Load common attributes
			TotalDetailsBoxNCETab.Text = Total
			SoftDetailsCheckNCETab.Checked = Results.NCardExceptionsList.L(NList).Soft
			NCardsDetailsBoxNCETab.Text = Results.NCardExceptionsList.L(NList).NCards
			UCDetailsBoxNCETab.Text = Upcard
			
			'Load rest
			If StratBool Then
				'Base
				BaseNameBoxNCETab.Text = StratObj.Name
				'Exception
				ExNameBoxNCETab.Text = StratObj.Name
				ExTypeBoxNCETab.Text = Results.C.ExText(Results.NCardExceptionsList.L(NList).ExceptionType)
				ExRuleNameBoxNCETab.Text = Results.NCardExceptionsList.L(NList).ExceptionName
				'Base
				BaseStratNCETab.Text = StratShortText(StratObj.StratTD(Total, Soft).Strat(Upcard))
				BaseStratNCETab.BackColor = FormRules.ColorTable.C(StratObj.StratTD(Total, Soft).Strat(Upcard))
				FillNumberTextBox(BaseStandBoxNCETab, StratObj.StratTD(Total, Soft).StratStandEV(Upcard), 13, False, True, False)
				FillNumberTextBox(BaseDoubleBoxNCETab, StratObj.StratTD(Total, Soft).StratDEV(Upcard), 13, False, True, False)
				FillNumberTextBox(BaseHitBoxNCETab, StratObj.StratTD(Total, Soft).StratHitEV(Upcard), 13, False, True, False)
				FillNumberTextBox(BaseSurrenderBoxNCETab, StratObj.StratTD(Total, Soft).StratSurrEV(Upcard), 13, False, True, False)
				'Exception
				ExStratNCETab.Text = StratShortText(Results.NCardExceptionsList.L(NList).Strat)
				ExStratNCETab.BackColor = FormRules.ColorTable.C(Results.NCardExceptionsList.L(NList).Strat)
				FillNumberTextBox(ExStandBoxNCETab, Results.NCardExceptionsList.L(NList).SEV, 13, False, True, False)
				FillNumberTextBox(ExDoubleBoxNCETab, Results.NCardExceptionsList.L(NList).DEV, 13, False, True, False)
				FillNumberTextBox(ExHitBoxNCETab, Results.NCardExceptionsList.L(NList).HEV, 13, False, True, False)
				FillNumberTextBox(ExSurrenderBoxNCETab, Results.NCardExceptionsList.L(NList).SurrEV, 13, False, True, False)
			End If
			
		End If
		
	End Sub
	
	Private Sub LoadHandListNCEForm()
		
		'This procedure loads the hand list for the detailed N-card strategy exceptions tab.
		
		Dim J As Integer
		Dim ELoad As Boolean
		
		'Set sort variables
		Dim TSorter As Integer
		Dim ESorter As Boolean
		Dim UCSorter As Integer
		Dim SSorter As Integer
		Dim CSorter As Integer
		
		'First determine hand list display criteria.  Set all display criteria to 'All', but check
		'for else.
		If TotalComboBoxNCETab.SelectedIndex = 0 Then
			TSorter = 0
		Else
			' Combo index i maps to hand total i+3. For example, index 2 filters on total 5. Index
			' 0 means all totals.
			TSorter = TotalComboBoxNCETab.SelectedIndex + 3
		End If
		ESorter = EitherCheckNCETab.Checked
		SSorter = CInt(SoftOnlyCheckNCETab.Checked)
		If NCardsComboBoxNCETab.SelectedIndex = 0 Then
			CSorter = 0
		Else
			' Combo index i maps to i+1 cards. For example, index 1 filters on 2-card hands. Index
			' 0 means any count.
			CSorter = NCardsComboBoxNCETab.SelectedIndex + 1
		End If
		' The upcard combo index is compared directly with the exception's Upcard, so the item
		' order must match upcard values. 0 means all upcards.
		UCSorter = UCComboBoxNCETab.SelectedIndex
		
		'Clear current hand list and index array, since both will be repopulated.
		For J = HandListBoxNCETab.Items.Count - 1 To 0 Step -1
			HandListBoxNCETab.Items.RemoveAt(J)
		Next J
		' The index array always stays one element longer than the list. After three hands are
		' added, indices 0 to 3 exist, but only 0 to 2 are used. CurrentNCEList(row) holds the
		' position of that list row in NCardExceptionsList.
		ReDim CurrentNCEList(0)
		
		'Check to see whether a given exception code is to be added to the list and the index
		'array only after checking to see if it satisfies the sort criteria.  Add to list and
		'redim array only if code satisfies sort criteria.
		For J = 0 To Results.NCardExceptionsList.NumExceptions - 1
			
			ELoad = False
			
			If (UCSorter = 0 Or UCSorter = Results.NCardExceptionsList.L(J).Upcard) AndAlso (TSorter = 0 Or Results.NCardExceptionsList.L(J).Total = TSorter) AndAlso (ESorter = True Or CInt(Results.NCardExceptionsList.L(J).Soft) = SSorter) AndAlso (CSorter = 0 Or Results.NCardExceptionsList.L(J).NCards = CSorter) Then
				ELoad = True
			End If
			
			If ELoad = True Then
				
				' Type filters apply only after the hand criteria pass. Combo indices 1, 2 and 3
				' correspond to exception codes 11, 12 and 13.
				Select Case ExTypeComboBoxNCETab.SelectedIndex
					Case 0 'All
					Case 1 'TD-TD
						Select Case Results.NCardExceptionsList.L(J).ExceptionType
							Case 11
							Case Else
								ELoad = False
						End Select
					Case 2 'TC-TC
						Select Case Results.NCardExceptionsList.L(J).ExceptionType
							Case 12
							Case Else
								ELoad = False
						End Select
					Case 3 'Forced-Forced
						Select Case Results.NCardExceptionsList.L(J).ExceptionType
							Case 13
							Case Else
								ELoad = False
						End Select
				End Select
				
			End If
			
			If ELoad = True Then
				
				'Add code to the appropriate list box and redimension the current index array.
				HandListBoxNCETab.Items.Add(Results.NCardExceptionsList.L(J).ExceptionName)
				ReDim Preserve CurrentNCEList(HandListBoxNCETab.Items.Count)
				CurrentNCEList(HandListBoxNCETab.Items.Count - 1) = J
				
			End If
			
		Next J
		
		'Update the size box as well.
		ListSizeBoxNCETab.Text = HandListBoxNCETab.Items.Count()
		
		'Clear the hand form
		ClearHandNCEForm(False)
		
	End Sub
	
	Private Sub HandListBoxNCETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandListBoxNCETab.SelectedIndexChanged
		
		'This procedure loads the detailed N-Card Exception info on the tab as needed, when
		'different hands from the hand list are selected.
		
		LoadHandNCEForm()
		
	End Sub
	
	Private Sub TotalComboBoxNCETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalComboBoxNCETab.SelectedIndexChanged
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub EitherCheckNCETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EitherCheckNCETab.CheckedChanged
		
		'Automatically disable/enable the 'Soft Only' and 'Hard Only' boxes.
		
		If EitherCheckNCETab.Checked = True Then
			HardOnlyCheckNCETab.Enabled = False
			SoftOnlyCheckNCETab.Enabled = False
			HardOnlyCheckNCETab.Checked = True
			SoftOnlyCheckNCETab.Checked = False
		Else
			HardOnlyCheckNCETab.Enabled = True
			SoftOnlyCheckNCETab.Enabled = True
		End If
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub HardOnlyCheckNCETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HardOnlyCheckNCETab.CheckedChanged
		
		'Automatically check/uncheck the 'Soft Only' box.
		
		If HardOnlyCheckNCETab.Checked = True Then
			SoftOnlyCheckNCETab.Checked = False
		Else
			SoftOnlyCheckNCETab.Checked = True
		End If
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub SoftOnlyCheckNCETab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftOnlyCheckNCETab.CheckedChanged
		
		'Automatically check/uncheck the 'Hard Only' box.
		
		If SoftOnlyCheckNCETab.Checked = True Then
			HardOnlyCheckNCETab.Checked = False
		Else
			HardOnlyCheckNCETab.Checked = True
		End If
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub NCardsComboBoxNCETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCardsComboBoxNCETab.SelectedIndexChanged
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub UCComboBoxNCETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UCComboBoxNCETab.SelectedIndexChanged
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub ExTypeComboBoxNCETab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExTypeComboBoxNCETab.SelectedIndexChanged
		
		LoadHandListNCEForm()
		
	End Sub
	
	Private Sub LoadExTypeComboBoxNCETab()
		
		ExTypeComboBoxNCETab.Items.Add("All")
		ExTypeComboBoxNCETab.Items.Add("TD-TD")
		ExTypeComboBoxNCETab.Items.Add("TC-TC")
		ExTypeComboBoxNCETab.Items.Add("Forced-Forced")
		ExTypeComboBoxNCETab.SelectedIndex = 0
		
	End Sub
	
	Private Function GetNCEFormCurrentForcedRule() As Boolean
		
		'Extracts the currently selected forced rule and checks whether it is a member of the
		'forced list.
		
		Dim TestExcept As Integer
		
		GetNCEFormCurrentForcedRule = True
		
		If HandListBoxNCETab.SelectedIndex >= 0 Then
			TestExcept = CurrentNCEList(HandListBoxNCETab.SelectedIndex)
		Else
			MsgBox("No exception is currently selected.")
			GetNCEFormCurrentForcedRule = False
		End If
		
		If Not Results.NCardExceptionsList.L Is Nothing Then
			
			With ForcedRule
				.Name = Results.NCardExceptionsList.L(TestExcept).ExceptionName
				.RuleOn = False
				' Unlike the exception-tab rule, this one matches any hand with the same total,
				' card count and softness, both before and after splits.
				.UseSpecificHand = False
				.Hand.Empty()
				.Hand.Total = Results.NCardExceptionsList.L(TestExcept).Total
				.Hand.NumCards = Results.NCardExceptionsList.L(TestExcept).NCards
				.Hand.Soft = Results.NCardExceptionsList.L(TestExcept).Soft
				.ExactMatch = False
				.OrMore = False
				.OrLess = False
				.PreSplit = True
				.PostSplit = True
				.Upcard = Results.NCardExceptionsList.L(TestExcept).Upcard
				.Strat = Results.NCardExceptionsList.L(TestExcept).Strat
			End With
			
		Else
			MsgBox("There aren't any listed N card exceptions.")
			GetNCEFormCurrentForcedRule = False
		End If
		
	End Function
	
	Private Sub ExForcedButtonNCETab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExForcedButtonNCETab.Click
		
		If GetNCEFormCurrentForcedRule Then
			AddForcedRule(False)
		End If
		
	End Sub
	
	Private Sub ExAllForcedButtonNCETab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExAllForcedButtonNCETab.Click
		
		'Passes all N card exceptions to the forced table.
		
		Dim NList As Integer
		Dim J As Integer
		
		'Pass all listed exceptions to the forced table.
		For J = 0 To HandListBoxNCETab.Items.Count - 1
			
			NList = CurrentNCEList(J)
			
			If Not Results.NCardExceptionsList.L Is Nothing Then
				
				With ForcedRule
					.Name = Results.NCardExceptionsList.L(NList).ExceptionName
					.RuleOn = False
					.UseSpecificHand = False
					.Hand.Empty()
					.Hand.Total = Results.NCardExceptionsList.L(NList).Total
					.Hand.NumCards = Results.NCardExceptionsList.L(NList).NCards
					.Hand.Soft = Results.NCardExceptionsList.L(NList).Soft
					.ExactMatch = False
					.OrMore = False
					.OrLess = False
					.PreSplit = True
					.PostSplit = True
					.Upcard = Results.NCardExceptionsList.L(NList).Upcard
					.Strat = Results.NCardExceptionsList.L(NList).Strat
				End With
				
				AddForcedRule(False)
				
			End If
			
		Next J
		
	End Sub
	
	Private Sub RecalcForcedStrat()
		
		Dim Counter As Integer
		Dim Counter2 As Integer
		
		Try
			Results.Forced.NCardOn = False
			
			'First add the rules shown in the forced table to the forced list.
			GetFormForcedTables()
			
			'Now that forced tables are properly loaded, copy them into the results.
			Results.ForcedTableRulesList = CType(CloneObject(FormRules.ForcedStrat.ForcedTableRulesList), BJCAForcedRulesListClass)
			
			'Load the forced rules on list to the global.
			GetForcedRulesOn()
			Results.ForcedRulesList = CType(CloneObject(FormRules.ForcedStrat.ForcedRulesList), BJCAForcedRulesListClass)
			
			' CInt throws on non-numeric text. Any error in this block shows the message and
			' closes the form.
			Results.ForcednCD = CInt(ForcednCDBoxFSTab.Text)
			Results.ForcedTablePreSplit = ForcedTablePreCheckFSTab.Checked
			Results.ForcedTablePostSplit = ForcedTablePostCheckFSTab.Checked
			
			Results.Forced.NCardsCD = CInt(ForcednCDBoxFSTab.Text) 'Store for later use
			Results.Forced.ComputeStrat = True
			
			'Apply the forced rules and compute the forced strategy and compute the
			'game EV for the new strategy. Note that if the N-card-cardcount strategy hasn't
			'been computed yet, this does not compute it.
			Results.ApplyForcedRules()
			' Rules are applied before the strategy is computed, and the strategy is computed
			' before game EVs. The form tables are loaded only after all three.
			Results.ComputeStrategy(Results.Forced)
			Results.ComputeGameEVsStrat(Results.Forced)
			
			'Load the strategy tables.
			LoadFormStrategyTables()
			
			'Load summary page
			LoadFormSummaryPage()
			
			'Load splitting table.
			LoadFormSplitTable()
			
			'Load the Hand Analysis tab and the hand size analysis.
			LoadHandHAForm()
			LoadHandSizeAnalysisForm()
			
			'Update the number of forced rules that are on in the forced box on the
			'results form.  Note if there aren't any, as would be the case only
			'if a conditional strategy was loaded, put 'None' in the box.
			ForcedRulesBoxRTab.Items.Clear()
			' Rules that are on are counted across both lists. "None" is shown only if neither
			' list has one.
			Counter2 = 0
			For Counter = 0 To Results.ForcedRulesList.NumRules - 1
				If Results.ForcedRulesList.L(Counter).RuleOn Then
					ForcedRulesBoxRTab.Items.Add(Results.ForcedRulesList.L(Counter).Name)
					Counter2 = Counter2 + 1
				End If
			Next Counter
			
			For Counter = 0 To Results.ForcedTableRulesList.NumRules - 1
				If Results.ForcedTableRulesList.L(Counter).RuleOn Then
					ForcedRulesBoxRTab.Items.Add(Results.ForcedTableRulesList.L(Counter).Name)
					Counter2 = Counter2 + 1
				End If
			Next Counter
			
			If Counter2 = 0 Then ForcedRulesBoxRTab.Items.Add("None")
		Catch
			MsgBox("An error has occurred - please restart.")
			Me.Close()
		End Try
	End Sub
	
	
	Private Sub CalcNCardStrat()
		
		Dim Counter1 As Integer
		Dim Counter2 As Integer
		
		'Always force the full forced table rules.  This should (at least for now) make
		'no results different from only applying the rules on the forced list.  However
		'it simplifies the code.
		
		'First set the N-card table rules to both pre and post splits.
		Results.ForcednCD = CInt(ForcednCDBoxFSTab.Text)
		Results.ForcedTablePreSplit = True
		Results.ForcedTablePostSplit = True
		
		'Only calculate the N-card strategy - do not apply the forced rules yet, and do
		'not load the forced strategy.
		Results.ComputeNCardStrat()
		
		'Now apply the forced rules and compute the forced strategy.
		Results.ApplyForcedRules()
		Results.ComputeStrategy(Results.Forced)
		Results.ComputeGameEVsStrat(Results.Forced)
		
		'Set the forced rules number and presplit and postsplit values
		FormRules.ForcedStrat.ForcednCD = Results.Forced.NCardsCD
		FormRules.ForcedStrat.ForcedTablePreSplit = Results.ForcedTablePreSplit
		FormRules.ForcedStrat.ForcedTablePostSplit = Results.ForcedTablePostSplit
		FormRules.ForcedStrat.ForcedTableRulesList = CType(CloneObject(Results.ForcedTableRulesList), BJCAForcedRulesListClass) 'Note this effectively loads the forced table onto the list.
		FormRules.ForcedStrat.ForcedRulesList = CType(CloneObject(Results.ForcedRulesList), BJCAForcedRulesListClass)
		
		LoadFormForcedStrat()
		
		'Load the strategy tables.
		LoadFormStrategyTables()
		
		'Load summary page
		LoadFormSummaryPage()
		
		'Load splitting table.
		LoadFormSplitTable()
		
		'Load the Hand Analysis tab and the hand size analysis.
		LoadHandHAForm()
		LoadHandSizeAnalysisForm()
		
		'Zero the forced EORs, which belong to the old forced strategy, and show the new forced EV.
		
		For Counter2 = 1 To 11
			If Not EORs(Counter2 - 1) Is Nothing Then
				EORs(Counter2 - 1).ForcedNetGameEV = 0
				EORs(Counter2 - 1).ForcedNetGameEVEOR = 0
			End If
			FillNumberTextBox(EOREVsArray(1, Counter2 - 1), 0, 2, True, True, False)
			FillNumberTextBox(EORNetEVsArray(1, Counter2 - 1), 0, 2, True, True, False)
		Next Counter2
		EORs(11).ForcedNetGameEV = 0
		
		If Results.Forced.ComputeStrat Then
			FillNumberTextBox(ForcedEVBoxEORTab, Results.Forced.GameEVs.NetGameEV, 15, True, True, False)
		End If
		
		'Show the forced rule box on the summary page.
		ForcedRulesBoxRTab.Items.Clear()
		Counter1 = 0
		For Counter2 = 0 To Results.ForcedRulesList.NumRules - 1
			If Results.ForcedRulesList.L(Counter2).RuleOn Then
				ForcedRulesBoxRTab.Items.Add(Results.ForcedRulesList.L(Counter2).Name)
				Counter1 = Counter1 + 1
			End If
		Next Counter2
		
		For Counter2 = 0 To Results.ForcedTableRulesList.NumRules - 1
			If Results.ForcedTableRulesList.L(Counter2).RuleOn Then
				ForcedRulesBoxRTab.Items.Add(Results.ForcedTableRulesList.L(Counter2).Name)
				Counter1 = Counter1 + 1
			End If
		Next Counter2
		
		If Counter1 = 0 Then ForcedRulesBoxRTab.Items.Add("None")
		
		'Check the forced button so that the strategy tables show the forced strategy.
		ForcedButtonTDHardSoftTab.Checked = True
		
		ResultsFormTabControl.SelectedTab = SummaryTab
		
	End Sub
	
	Private Sub CalcNCardStratButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcNCardStratButtonFSTab.Click
		
		'Now actually recalculate N card strat with current settings.
		CalcNCardStrat()
		
	End Sub
	
	Private Sub RecalcForcedStratButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecalcForcedStratButtonFSTab.Click
		
		'This procedure reloads the forced strategy and presents it to the user.
		
		Dim Counter2 As Integer
		
		RecalcForcedStrat()
		
		'Zero the forced EORs, which belong to the old forced strategy, and show the new forced EV.
		For Counter2 = 1 To 11
			If Not EORs(Counter2 - 1) Is Nothing Then
				EORs(Counter2 - 1).ForcedNetGameEV = 0
				EORs(Counter2 - 1).ForcedNetGameEVEOR = 0
			End If
			FillNumberTextBox(EOREVsArray(1, Counter2 - 1), 0, 2, True, True, False)
			FillNumberTextBox(EORNetEVsArray(1, Counter2 - 1), 0, 2, True, True, False)
		Next Counter2
		EORs(11).ForcedNetGameEV = 0
		
		If Results.Forced.ComputeStrat Then
			FillNumberTextBox(ForcedEVBoxEORTab, Results.Forced.GameEVs.NetGameEV, 15, True, True, False)
		End If
		
		'Check the forced button so that the strategy tables show the forced strategy.
		ForcedButtonCDHardTab.Checked = True
		
		'Finally show the summary tab.
		ResultsFormTabControl.SelectedTab = SummaryTab
		
	End Sub
	
	''' <summary>
	''' The valid values are 0 or 2 to 21. Invalid input resets the box to "2", and e.Cancel keeps
	''' focus in the box.
	''' </summary>
	Private Sub ForcednCardBoxFTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ForcednCDBoxFSTab.Validating
		
		'Check to see if the proper value has been entered in the box.
		If CheckValidInteger(ForcednCDBoxFSTab.Text, 0, 21, False) = False Then
			MsgBox("Please either enter 0 or a number between 2 and 21.")
			ForcednCDBoxFSTab.Text = "2"
			e.Cancel = True
		ElseIf CDbl(ForcednCDBoxFSTab.Text) > 0 And CDbl(ForcednCDBoxFSTab.Text) < 2 Then
			MsgBox("Please either enter 0 or a number between 2 and 21.")
			ForcednCDBoxFSTab.Text = "2"
			e.Cancel = True
		End If
		
	End Sub
	
	Private Sub ForcedTablePreCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedTablePreCheckFSTab.CheckedChanged
		
		' This only warns. The unchecked state is kept.
		If ForcedTablePreCheckFSTab.Checked = False And ForcedTablePostCheckFSTab.Checked = False Then
			MsgBox("If neither the pre-split nor the post-split boxes are checked then the forced rules tables will be ignored.")
		End If
		
	End Sub
	
	Private Sub ForcedTablePostCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedTablePostCheckFSTab.CheckedChanged
		
		If ForcedTablePreCheckFSTab.Checked = False And ForcedTablePostCheckFSTab.Checked = False Then
			MsgBox("If neither the pre-split nor the post-split boxes are checked then the forced rules tables will be ignored.")
		End If
		
	End Sub
	
	Private Sub PopulateForcedTableUpcardLabels()
		
		'This procedure populates the upcard tables which appear as labels in the forced
		'table section of the frmResults needed to allow the user to easily set forced
		'rules.
		
		'First the hard total exceptions box
		PopulateUpcardLabels(HardTDGroupFSTab, 56, 24, 28)
		
		'Now the soft total exceptions box
		PopulateUpcardLabels(SoftTDGroupFSTab, 56, 24, 28)
		
		'Now the soft total cardcount box
		PopulateUpcardLabels(SoftCDGroupFSTab, 56, 24, 28)
		
		'Now the pair cardcount box
		PopulateUpcardLabels(PairCDGroupFSTab, 56, 24, 28)
		
		'Now the hard cardcount tab
		PopulateUpcardLabels(HardCDTabFSTab, 88, 16, 28)
		PopulateUpcardLabels(HardCDTabFSTab, 504, 16, 28)
		
	End Sub
	
	Private Sub PopulateHardTDLabels()
		
		'Populate the labels for the hard totals from 5-21.  Store them all also in the HardTDLabelArray.
		
		Dim Counter As Integer
		Dim NewHardTDLabel As IndexedLabel
		
		' There are 17 labels for totals 5 to 21, at indices 0 to 16, so the label array must hold
		' at least 17 entries. The Y position is 48 + (total-5)*24, so total 12 sits at 216.
		For Counter = 5 To 21
			NewHardTDLabel = New IndexedLabel
			
			With NewHardTDLabel
				.TextAlign = System.Drawing.ContentAlignment.TopCenter
				.Size = New System.Drawing.Size(40, 20)
				.Location = New System.Drawing.Point(8, 48 + (Counter - 5) * 24)
				.Text = CStr(Counter)
				.Index = Counter - 5
			End With
			
			HardTDGroupFSTab.Controls.Add(NewHardTDLabel)
			
			HardTDForcedTableLabelArray(Counter - 5) = NewHardTDLabel
			
			' All labels share one handler. Index tells which total was clicked.
			AddHandler NewHardTDLabel.Click, AddressOf HardTDForcedTableLabelArrayHandler_Click
			
		Next Counter
		
	End Sub
	
End Class
