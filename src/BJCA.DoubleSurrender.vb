' Computes, for each player hand and dealer upcard, the expected value of doubling down and of
' surrendering, plus the suited-blackjack bonus EVs of the blackjack hand. ComputeDouble walks
' hand totals from high to low. For each hand flagged in DoubleNeeded it deals the hand and upcard
' into CurrentShoe, stores ComputeDoubleHand's result in that hand's HandEVs, then undeals.
' ComputeDoubleHand weighs each drawable card by CardProb at twice the stake, either standing on
' the drawn hand or, when RDA or DDR is on, following that hand's stored DStrat through
' ComputeDoubleCardEV; ComputeDoubleStratHand sets that stored choice: 1 stand, 2 redouble, 5
' surrender. ComputeSurrender fills SurrEV, which the double code reads when DDRType is not 2, and
' every path reads stand EVs already held in HandEVs. Each Deal or DealPCard is paired with an
' Undeal, so the shoe ends as it started.
Option Strict Off
Option Explicit On
Partial Public Class BJCA
	
	Public AOBBO As Boolean
	''' <summary>
	''' With one of BBO, OBBO or AOBBO set, a 21 reached by doubling is marked for the
	''' dealer-blackjack adjustment in ComputeDoubleHand.
	''' </summary>
	Public P21AutoWin As Boolean
	''' <summary>
	''' DDRType 2 values a surrender after doubling at the flat SurrPays; any other value uses the
	''' hand's own SurrEV.
	''' </summary>
	Public DDRType As Integer
	Public Opt As BJCAStrategyClass
	
	''' <summary>
	''' Heads of per-total hand lists, indexed (total, soft + 1). Under Option Strict Off a True
	''' soft flag converts to -1, so column 0 holds soft hands and column 1 hard ones, and each list
	''' continues through PlayerHands(i).NextHand until 0.
	''' </summary>
	Public PlayerHandTotal(,) As Integer
	''' <summary>
	''' Index of the blackjack hand in PlayerHands; 0 or less skips the suited bonus work.
	''' </summary>
	Public BJIndex As Integer
	''' <summary>
	''' Indexed (hand index, upcard 1 to 10); only entries set True get an EV computed, and the
	''' others keep whatever HandEVs already held.
	''' </summary>
	Public DoubleNeeded(,) As Boolean
	Public SurrenderNeeded(,) As Boolean
	
	''' <summary>
	''' Counts for SuitedBonusHands and SuitedHandsList; each is incremented before the store, so
	''' the lists fill from element 1.
	''' </summary>
	Public NSuitedBonusHands As Integer
	Public NSuitedHands As Integer
	Public SuitedBonusHands() As Integer
	Public SuitedHandsList() As Integer
	
	''' <summary>
	''' SurrDBJPays replaces this payoff against a dealer blackjack, but only in surrender mode 2.
	''' </summary>
	Public SurrPays As Double
	Public SurrDBJPays As Double
	Public BBO As Boolean
	Public OBBO As Boolean
	Public DDR As Boolean
	Public RDA As Boolean
	''' <summary>
	''' ComputeDoubleCardEV treats a redouble choice deeper than this as standing.
	''' </summary>
	Public RDDepth As Integer
	''' <summary>
	''' Either flag makes ComputeDoubleHand value a doubled soft hand holding one ace at total minus
	''' 10 plus the drawn card; DSoft19Hard does so only at soft 19.
	''' </summary>
	Public DSoftAllHard As Boolean
	Public DSoft19Hard As Boolean
	''' <summary>
	''' Builds, for one upcard, the blackjack hand's value in each suit 0 to 3, in SuitedStandEV
	''' and, where the dealer checks under an ace or ten, in SuitedStandBJEV. A configured payoff of
	''' 0 means the suited case is paid as the plain stand EV (SCEV, or BJCEV for the
	''' dealer-blackjack case). Suits where SuitedPossible is False get the plain StandEV only.
	''' </summary>
	Private Function ApplyBJSuitedBonusesPayoffHand(ByRef pHand As BJCAPlayerHandClass, ByVal upcard As Integer, ByVal bjprob As Double) As BJCASuitedBonusEVClass
		Dim SCEV As Double
		Dim BJCEV As Double
		ApplyBJSuitedBonusesPayoffHand = New BJCASuitedBonusEVClass
		SCEV = pHand.HandEVs.StandEV(upcard)
		BJCEV = pHand.HandEVs.BJStandEV(upcard)
		
		Dim specificWeight As Double
		Dim suitedWeight As Double
		Dim tenWeight As Double
		Dim tenSuitWeight As Double
		Dim tenProb As Double
		Dim tenPays As Double
		Dim tenBJEV As Double
		
		' tenProb is the share of blackjacks holding the specific ten; with SpecificTen off both
		' ten weights become 0, so the ten blend near the end is skipped.
		If BJBonuses.SpecificTen = True Then
			tenProb = BJBonuses.SpecificTenFraction
		Else
			tenProb = 0
		End If
		
		Dim s As Integer
		For s = 0 To 3
			If pHand.HandEVs.SuitedPossible(upcard, s) = True Then
				If BJBonuses.SpecificSuit = True Then
					' The winning suit gets the specific-suit payoff through specificWeight. Every
					' other suit gets the general suited payoff through suitedWeight.
					If BJBonuses.SuitToWin = s Then
						suitedWeight = 0
						specificWeight = 1
					Else
						suitedWeight = 1
						specificWeight = 0
					End If
				Else
					suitedWeight = 1
					specificWeight = 0
				End If
				If tenProb > 0 Then
					' With PostSplit on, the suit equal to BJBonuses.Upcard takes PayoffUCGeneral
					' and every other suit PayoffGeneral; otherwise all suits take PayoffGeneral.
					If BJBonuses.PostSplit = True Then
						If BJBonuses.Upcard = s Then
							tenWeight = 0
							tenSuitWeight = 1
						Else
							tenWeight = 1
							tenSuitWeight = 0
						End If
					Else
						tenWeight = 1
						tenSuitWeight = 0
					End If
				Else
					tenWeight = 0
					tenSuitWeight = 0
				End If
				
				' Upcards 2 to 9 cannot give the dealer blackjack, so the bonus or stand EV is
				' used as is and no BJ-case value is written.
				If upcard <> 1 And upcard <> 10 Then
					If suitedWeight > 0 Then
						If BJBonuses.PayoffSuited = 0 Then
							ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * SCEV
						Else
							ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * BJBonuses.PayoffSuited
						End If
					End If
					If specificWeight > 0 Then
						If BJBonuses.PayoffSpecificSuit = 0 Then
							ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * SCEV
						Else
							ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * BJBonuses.PayoffSpecificSuit
						End If
					End If
					
				ElseIf (upcard = 1 And CheckAce = False) Or (upcard = 10 And CheckTen = False) Then
					' Ace or ten upcard with no hole-card check, so a dealer blackjack is still
					' possible. Without MustWin the bonus is paid regardless; with MustWin a fixed
					' payoff is mixed with PDTies(22) by bjprob, e.g. bjprob 0.3, payoff 3 and
					' PDTies(22) 0 give 0.7 * 3 = 2.1.
					If BJBonuses.MustWin = False Then
						If suitedWeight > 0 Then
							If BJBonuses.PayoffSuited = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * SCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * BJBonuses.PayoffSuited
							End If
						End If
						If specificWeight > 0 Then
							If BJBonuses.PayoffSpecificSuit = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * SCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * BJBonuses.PayoffSpecificSuit
							End If
						End If
					Else
						If suitedWeight > 0 Then
							If BJBonuses.PayoffSuited = 0 Then 
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * SCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * ((1 - bjprob) * BJBonuses.PayoffSuited + bjprob * PDTies(22))
							End If
						End If
						If specificWeight > 0 Then
							If BJBonuses.PayoffSpecificSuit = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * SCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * ((1 - bjprob) * BJBonuses.PayoffSpecificSuit + bjprob * PDTies(22))
							End If
						End If
					End If
					
				Else
					' Remaining case: ace or ten upcard where the dealer checks. SuitedStandBJEV
					' is filled too, and under MustWin a fixed payoff reaches only SuitedStandEV
					' while the BJ-case value stays BJCEV.
					If BJBonuses.MustWin = False Then
						If suitedWeight > 0 Then
							If BJBonuses.PayoffSuited = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * SCEV
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = suitedWeight * BJCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * BJBonuses.PayoffSuited
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = suitedWeight * BJBonuses.PayoffSuited
							End If
						End If
						If specificWeight > 0 Then
							If BJBonuses.PayoffSpecificSuit = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * SCEV
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = specificWeight * BJCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * BJBonuses.PayoffSpecificSuit
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = specificWeight * BJBonuses.PayoffSpecificSuit
							End If
						End If
						
					Else
						If suitedWeight > 0 Then
							If BJBonuses.PayoffSuited = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * SCEV
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = suitedWeight * BJCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = suitedWeight * BJBonuses.PayoffSuited
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = suitedWeight * BJCEV
							End If
						End If
						If specificWeight > 0 Then
							If BJBonuses.PayoffSpecificSuit = 0 Then
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * SCEV
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = specificWeight * BJCEV
							Else
								ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = specificWeight * BJBonuses.PayoffSpecificSuit
								ApplyBJSuitedBonusesPayoffHand.SuitedStandBJEV(upcard, s) = specificWeight * BJCEV
							End If
						End If
					End If
				End If
				
				' The suited blackjacks with the ten (tenProb of them) are paid the specific-ten
				' payoffs, tenWeight's in every suit and tenSuitWeight's in the ten's own suit, against the
				' dealer's blackjack as above. A payoff of 0 leaves them paid as the other ones.
				tenPays = tenWeight * BJBonuses.PayoffGeneral + tenSuitWeight * BJBonuses.PayoffUCGeneral
				' A nonzero tenPays is mixed in by tenProb, e.g. tenProb 0.25, suited EV 2 and
				' tenPays 10 give 0.75 * 2 + 0.25 * 10 = 4.
				If tenPays <> 0 Then
					tenBJEV = tenPays
					If BJBonuses.MustWin = True Then
						tenBJEV = BJCEV
						If (upcard = 1 And CheckAce = False) Or (upcard = 10 And CheckTen = False) Then tenPays = (1 - bjprob) * tenPays + bjprob * PDTies(22)
					End If
					With ApplyBJSuitedBonusesPayoffHand
						.SuitedStandEV(upcard, s) = (1 - tenProb) * .SuitedStandEV(upcard, s) + tenProb * tenPays
						' The BJ-case value is blended only where the dealer checks, the same
						' cases that filled SuitedStandBJEV above.
						If (upcard = 1 And CheckAce = True) Or (upcard = 10 And CheckTen = True) Then .SuitedStandBJEV(upcard, s) = (1 - tenProb) * .SuitedStandBJEV(upcard, s) + tenProb * tenBJEV
					End With
				End If
			Else
				' Suits where no suited blackjack can occur keep the plain stand EV, and
				' SuitedStandBJEV is not written for them.
				ApplyBJSuitedBonusesPayoffHand.SuitedStandEV(upcard, s) = pHand.HandEVs.StandEV(upcard)
			End If
		Next s
	End Function
	
	
	''' <summary>
	''' Runs only when BJIndex names a hand and suited bonuses are on. It appends that hand to both
	''' suited lists and gives it a fresh SuitedBonusEVs. For each allowed upcard it copies the
	''' per-suit stand values from ApplyBJSuitedBonusesPayoffHand, then asks ComputeSuitedStratHand,
	''' with Opt, for each suit's strategy and its EVs.
	''' </summary>
	Private Sub ApplyBJSuitedBonuses()
		Dim bjprob As Double
		Dim pIndex As Integer
		Dim suitBonusEV As BJCASuitedBonusEVClass
		
		pIndex = BJIndex
		
		If pIndex > 0 And BJBonuses.Suited = True Then
			'Have first card counted toward being suited hand.
			NSuitedBonusHands = NSuitedBonusHands + 1
			SuitedBonusHands(NSuitedBonusHands) = pIndex
			NSuitedHands = NSuitedHands + 1
			SuitedHandsList(NSuitedHands) = pIndex
			
			PlayerHands(pIndex).SuitedBonusEVs = New BJCASuitedBonusEVClass
			
			Dim uc As Integer
			For uc = 1 To 10
				If UCAllowed(uc) = True Then
					bjprob = PlayerHands(pIndex).HandEVs.BJProb(uc)
					suitBonusEV = ApplyBJSuitedBonusesPayoffHand(PlayerHands(pIndex), uc, bjprob)
					
                    Dim p As Integer
					For p = 0 To 3
						PlayerHands(pIndex).SuitedBonusEVs.SuitedStandEV(uc, p) = suitBonusEV.SuitedStandEV(uc, p)
						PlayerHands(pIndex).SuitedBonusEVs.SuitedStandBJEV(uc, p) = suitBonusEV.SuitedStandBJEV(uc, p)
					Next p
					For p = 0 To 3
						' The stand values were copied out in the loop above, so emptying this
						' object before reuse loses nothing.
						suitBonusEV.Empty()
						suitBonusEV = ComputeSuitedStratHand(Opt, pIndex, uc, p, True)
						PlayerHands(pIndex).SuitedBonusEVs.SuitedStratEV(uc, p) = suitBonusEV.SuitedStratEV(uc, p)
						PlayerHands(pIndex).SuitedBonusEVs.SuitedStratBJEV(uc, p) = suitBonusEV.SuitedStratBJEV(uc, p)
						PlayerHands(pIndex).SuitedBonusEVs.SuitedStrat(uc, p) = suitBonusEV.SuitedStrat(uc, p)
					Next p
				End If
			Next uc
		End If
	End Sub
	
	''' <summary>
	''' Gives DStratEV and DStratPushEV for the hand reached after a double, following that hand's
	''' stored DStrat: 5 surrender, 2 redouble (recursing over each card at depth + 1), anything
	''' else stand. DEV serves as a marker here: it is set to 1 in the surrender and 21 cases below,
	''' and ComputeDoubleHand tests for that value.
	''' </summary>
	Private Function ComputeDoubleCardEV(ByVal index As Integer, ByVal upcard As Integer, ByVal depth As Integer) As BJCAHandEVsClass
		
        Dim newCardProb As Double
        Dim newCard As Integer
        Dim hitIndex As Integer
		
		
        Dim newHandEV As New BJCAHandEVsClass
        Dim totalEV As New BJCAHandEVsClass
		
        Dim dstrat As Integer
        Dim dstratEV As Double
        Dim dstratPushEV As Double
		
		dstrat = PlayerHands(index).HandEVs.DStrat(upcard)
		' Past RDDepth, a stored redouble is treated as standing, which also ends the recursion;
		' with RDDepth 1, the call at depth 1 may redouble and the one at depth 2 stands.
		If dstrat = 2 And depth > RDDepth Then dstrat = 1
		Select Case dstrat
			Case 5
				If DDRType = 2 Then
					totalEV.DStratEV(upcard) = SurrPays
				Else
					totalEV.DStratEV(upcard) = PlayerHands(index).HandEVs.SurrEV(upcard)
				End If
				totalEV.DStratPushEV(upcard) = 0
				
				' The surrender is marked with DEV 1 only under the flat DDRType 2 payoff.
				If (BBO Or OBBO Or AOBBO) And DDRType = 2 Then
					totalEV.DEV(upcard) = 1
				End If
				
			Case 2
				dstratEV = 0
				dstratPushEV = 0
				' Each card's result is doubled because the stake doubles on the redouble; a card
				' with no hit hand busts at -1, so it adds -2 times its probability.
				For newCard = 1 To 10
					newCardProb = CardProb(newCard, upcard)
					If newCardProb > 0 Then
						hitIndex = PlayerHands(index).HitHand(newCard)
						If hitIndex > 0 Then
							DealPCard(newCard)
							newHandEV = ComputeDoubleCardEV(hitIndex, upcard, depth + 1)
							dstratEV = newHandEV.DStratEV(upcard)
							dstratPushEV = newHandEV.DStratPushEV(upcard)
							totalEV.DEV(upcard) = totalEV.DEV(upcard) + 2 * newHandEV.DEV(upcard) * newCardProb
							UndealPCard(newCard)
						Else
							dstratEV = -1
							dstratPushEV = 0
						End If
					End If
					totalEV.DStratEV(upcard) = totalEV.DStratEV(upcard) + 2 * dstratEV * newCardProb
					totalEV.DStratPushEV(upcard) = totalEV.DStratPushEV(upcard) + 2 * dstratPushEV * newCardProb
                Next newCard
			Case Else
				totalEV.DStratEV(upcard) = PlayerHands(index).HandEVs.StandEV(upcard)
				totalEV.DStratPushEV(upcard) = PlayerHands(index).HandEVs.StandPushEV(upcard)
				
				' A 21 under P21AutoWin with one of the three flags set is marked with DEV 1.
				If (BBO Or OBBO Or AOBBO) And PlayerHands(index).Hand.Total = 21 And P21AutoWin = True Then
                    totalEV.DEV(upcard) = 1
                End If
                
        End Select
        Return totalEV
	End Function
	
	''' <summary>
	''' Returns DEV and DPushEV for doubling this hand at this upcard, in units of the original bet,
	''' plus the DStrat this hand takes when it is reached by a double. The shoe must already hold
	''' the hand and the upcard, as ComputeDoubleTotal arranges.
	''' </summary>
	Private Function ComputeDoubleHand(ByVal index As Integer, ByVal upcard As Integer) As BJCAHandEVsClass
        Dim newCardEV As New BJCAHandEVsClass
		
        Dim newCardProb As Double
        Dim newCard As Integer
        Dim handProb As Double
		
		ComputeDoubleHand = New BJCAHandEVsClass
		
		
		Dim bjProbBase As Double
		
		' bjProbBase sums, over drawn cards whose result is marked (a 21 auto-win, a bust or a
		' DEV-1 result), the chance of that card once the dealer's blackjack hole card is dealt.
		' It grows only when the dealer does not check.
		bjProbBase = 0
		ComputeDoubleHand.DPushEV(upcard) = 0
		
		For newCard = 1 To 10
			newCardProb = CardProb(newCard, upcard)
			If newCardProb > 0 Then
				' A soft hand with one ace doubling under DSoftAllHard, or under DSoft19Hard at
				' soft 19, is valued at Total - 10 + newCard, counting the ace as 1; e.g. soft 18
				' drawing a 3 scores 11, not 21.
				If (PlayerHands(index).HitHand(newCard) And PlayerHands(index).Hand.Soft And PlayerHands(PlayerHands(index).HitHand(newCard)).Hand.Cards(1) = 1 And (DSoftAllHard Or (DSoft19Hard And PlayerHands(index).Hand.Total = 19))) Then
					newCardEV.Empty()
					newCardEV = GetHandEV(PlayerHands(index).Hand.Total - 10 + newCard, PlayerHands(PlayerHands(index).HitHand(newCard)).HandEVs, upcard, 0)
					ComputeDoubleHand.DEV(upcard) = ComputeDoubleHand.DEV(upcard) + 2 * newCardProb * newCardEV.StandEV(upcard)
					ComputeDoubleHand.DPushEV(upcard) = ComputeDoubleHand.DPushEV(upcard) + 2 * newCardProb * newCardEV.StandPushEV(upcard)
					If (BBO Or OBBO Or AOBBO) And (PlayerHands(PlayerHands(index).HitHand(newCard)).Hand.Total - 10 + newCard) = 21 And P21AutoWin = True Then
						' The hole card that completes the dealer's blackjack is dealt only for
						' this lookup, so CardProb(newCard, 0) is this card's chance given that
						' hole card.
						If upcard = 1 And CheckAce = False And CardProb(10, 0) > 0 Then
							CurrentShoe.Deal(10, 1)
							bjProbBase = bjProbBase + CardProb(newCard, 0)
							CurrentShoe.Undeal(10, 1)
						ElseIf upcard = 10 And CheckTen = False And CardProb(1, 0) > 0 Then
							CurrentShoe.Deal(1, 1)
							bjProbBase = bjProbBase + CardProb(newCard, 0)
							CurrentShoe.Undeal(1, 1)

                        End If
                    End If

                ElseIf PlayerHands(index).HitHand(newCard) <> 0 Then
                    ' Plain double: the drawn hand stands, so its stored StandEV and StandPushEV
                    ' are doubled and weighted by the card's probability.
                    If (DDR = False) And (RDA = False) Then
                        ComputeDoubleHand.DEV(upcard) = ComputeDoubleHand.DEV(upcard) + 2 * newCardProb * PlayerHands(PlayerHands(index).HitHand(newCard)).HandEVs.StandEV(upcard)
                        ComputeDoubleHand.DPushEV(upcard) = ComputeDoubleHand.DPushEV(upcard) + 2 * newCardProb * PlayerHands(PlayerHands(index).HitHand(newCard)).HandEVs.StandPushEV(upcard)
                        If (BBO Or OBBO Or AOBBO) And PlayerHands(PlayerHands(index).HitHand(newCard)).Hand.Total = 21 And P21AutoWin = True Then
                            If upcard = 1 And CheckAce = False And CardProb(10, 0) > 0 Then
                                CurrentShoe.Deal(10, 1)
                                bjProbBase = bjProbBase + CardProb(newCard, 0)
                                CurrentShoe.Undeal(10, 1)
                            ElseIf upcard = 10 And CheckTen = False And CardProb(1, 0) > 0 Then
                                CurrentShoe.Deal(1, 1)
                                bjProbBase = bjProbBase + CardProb(newCard, 0)
                                CurrentShoe.Undeal(1, 1)
                            End If
                        End If
                    Else
                        ' With redoubling or DDR, the drawn hand follows its own stored DStrat,
                        ' which is why ComputeDouble handles the hands that can be drawn into
                        ' first.
                        DealPCard(newCard)
                        newCardEV.Empty()
                        newCardEV = ComputeDoubleCardEV(PlayerHands(index).HitHand(newCard), upcard, 1)
                        ComputeDoubleHand.DEV(upcard) = ComputeDoubleHand.DEV(upcard) + 2 * newCardProb * newCardEV.DStratEV(upcard)
                        ComputeDoubleHand.DPushEV(upcard) = ComputeDoubleHand.DPushEV(upcard) + 2 * newCardProb * newCardEV.DStratPushEV(upcard)
                        UndealPCard(newCard)
                        If (BBO Or OBBO Or AOBBO) And newCardEV.DEV(upcard) = 1 Then
                            If upcard = 1 And CheckAce = False And CardProb(10, 0) > 0 Then
                                CurrentShoe.Deal(10, 1)
                                bjProbBase = bjProbBase + CardProb(newCard, 0)
                                CurrentShoe.Undeal(10, 1)
                            ElseIf upcard = 10 And CheckTen = False And CardProb(1, 0) > 0 Then
                                CurrentShoe.Deal(1, 1)
                                bjProbBase = bjProbBase + CardProb(newCard, 0)
                                CurrentShoe.Undeal(1, 1)
                            End If
                        End If
                    End If
                Else
                    ' A drawn card with no hit hand is a bust and loses the doubled bet, 2 units
                    ' times its probability.
                    ComputeDoubleHand.DEV(upcard) = ComputeDoubleHand.DEV(upcard) - 2 * newCardProb
                    If BBO Or OBBO Or AOBBO Then
                        If upcard = 1 And CheckAce = False And CardProb(10, 0) > 0 Then
                            CurrentShoe.Deal(10, 1)
                            bjProbBase = bjProbBase + CardProb(newCard, 0)
                            CurrentShoe.Undeal(10, 1)
                        ElseIf upcard = 10 And CheckTen = False And CardProb(1, 0) > 0 Then
                            CurrentShoe.Deal(1, 1)
                            bjProbBase = bjProbBase + CardProb(newCard, 0)
                            CurrentShoe.Undeal(1, 1)
                        End If
                    End If
                End If
			End If
		Next newCard
		
		' Adds handProb * (1 - bjProbBase), where handProb is the chance the unchecked hole card
		' makes blackjack; e.g. handProb 0.3 and bjProbBase 0.1 add 0.27 to DEV.
		If BBO Or OBBO Or AOBBO Then
			If upcard = 1 And CheckAce = False Then
				handProb = CardProb(10, 0)
			ElseIf upcard = 10 And CheckTen = False Then
				handProb = CardProb(1, 0)
			Else
				handProb = 0
			End If
			ComputeDoubleHand.DEV(upcard) = ComputeDoubleHand.DEV(upcard) + handProb * (1 - bjProbBase)
		End If
		newCardEV.Empty()
		' The stored DStrat chooses between standing on this hand, redoubling at the DEV just
		' found (RDA) and surrendering (DDR).
		newCardEV = ComputeDoubleStratHand(ComputeDoubleHand, index, upcard)
		ComputeDoubleHand.DStrat(upcard) = newCardEV.DStrat(upcard)
		ComputeDoubleHand.DStratEV(upcard) = newCardEV.DStratEV(upcard)
		ComputeDoubleHand.DStratPushEV(upcard) = newCardEV.DStratPushEV(upcard)
	End Function
	
	''' <summary>
	''' Works through every hand in one total's list. The hand's cards stay in CurrentShoe for all
	''' its upcards, each needed upcard is dealt and undealt around ComputeDoubleHand, and the five
	''' results are copied into the hand's own HandEVs.
	''' </summary>
	Private Sub ComputeDoubleTotal(ByVal total As Integer, ByVal soft As Boolean)
        Dim index As Integer

        Dim newDoubleEVs As New BJCAHandEVsClass
		
		index = PlayerHandTotal(total, soft + 1)
		Do While index <> 0
			CurrentShoe.Deal(PlayerHands(index).Hand)
			
			Dim newUpCard As Integer
			For newUpCard = 1 To 10
				If DoubleNeeded(index, newUpCard) = True Then
					CurrentShoe.Deal(newUpCard, 1)
					newDoubleEVs = ComputeDoubleHand(index, newUpCard)
					PlayerHands(index).HandEVs.DEV(newUpCard) = newDoubleEVs.DEV(newUpCard)
					PlayerHands(index).HandEVs.DPushEV(newUpCard) = newDoubleEVs.DPushEV(newUpCard)
					PlayerHands(index).HandEVs.DStratEV(newUpCard) = newDoubleEVs.DStratEV(newUpCard)
					PlayerHands(index).HandEVs.DStratPushEV(newUpCard) = newDoubleEVs.DStratPushEV(newUpCard)
					PlayerHands(index).HandEVs.DStrat(newUpCard) = newDoubleEVs.DStrat(newUpCard)
					CurrentShoe.Undeal(newUpCard, 1)
				End If
			Next newUpCard
			CurrentShoe.Undeal(PlayerHands(index).Hand)
			index = PlayerHands(index).NextHand
		Loop 
	End Sub
	
	''' <summary>
	''' Order matters under RDA or DDR, since a hand's double value reads the DStrat of the hands it
	''' can draw into. Hard 21 down to 11 come first. Soft 21 down to 12 follow, since a soft hand
	''' can draw into hard 12 or more (soft 17 plus 9 is hard 16). Hard 10 down to 4 come last,
	''' since they can draw into soft hands (hard 6 plus an ace is soft 17).
	''' </summary>
	Private Sub ComputeDouble()
		Dim total As Integer
		
		For total = 21 To 11 Step -1
			ComputeDoubleTotal(total, False)
		Next total
		For total = 21 To 12 Step -1
			ComputeDoubleTotal(total, True)
		Next total
		For total = 10 To 4 Step -1
			ComputeDoubleTotal(total, False)
		Next total
		
	End Sub
	
	''' <summary>
	''' Starts from standing (DStrat 1 at StandEV). It switches to redoubling (2) when RDA is on and
	''' currEVs.DEV is higher, then to surrendering (5) when DDR is on and the surrender payoff
	''' beats the best so far; ties keep the earlier choice. E.g. with both on, StandEV -0.6, DEV
	''' -0.7 and SurrPays -0.5 under DDRType 2 give 5.
	''' </summary>
	Private Function ComputeDoubleStratHand(ByVal currEVs As BJCAHandEVsClass, ByVal index As Integer, ByVal upcard As Integer) As BJCAHandEVsClass
		
        Dim surrPayoff As Double


        Dim newDoubleEVs As New BJCAHandEVsClass
		
		newDoubleEVs.DStratEV(upcard) = PlayerHands(index).HandEVs.StandEV(upcard)
		newDoubleEVs.DStratPushEV(upcard) = PlayerHands(index).HandEVs.StandPushEV(upcard)
		newDoubleEVs.DStrat(upcard) = 1
		If RDA AndAlso (currEVs.DEV(upcard) > newDoubleEVs.DStratEV(upcard)) Then
			newDoubleEVs.DStratEV(upcard) = currEVs.DEV(upcard)
			newDoubleEVs.DStratPushEV(upcard) = currEVs.DPushEV(upcard)
			newDoubleEVs.DStrat(upcard) = 2
		End If
		If DDR Then
			If DDRType = 2 Then surrPayoff = SurrPays Else surrPayoff = PlayerHands(index).HandEVs.SurrEV(upcard)
			If surrPayoff > newDoubleEVs.DStratEV(upcard) Then
				newDoubleEVs.DStratEV(upcard) = surrPayoff
				newDoubleEVs.DStratPushEV(upcard) = 0
				newDoubleEVs.DStrat(upcard) = 5
			End If
		End If
		Return newDoubleEVs
	End Function
	
	
	''' <summary>
	''' Surrender EV for a hand at one upcard; surrAllowed 0, or an upcard not in UCAllowed, leaves
	''' SurrEV as the new object holds it. bjprob is the dealer's blackjack chance, BJHandNumerator
	''' over BJHandDivisor, given the tens or aces already in the hand.
	''' </summary>
	Private Function ComputeSurrenderHand(ByVal hand As BJCAHandClass, ByVal surrAllowed As Integer, ByVal upcard As Integer) As BJCAHandEVsClass
        Dim bjprob As Double
		
		ComputeSurrenderHand = New BJCAHandEVsClass
		If UCAllowed(upcard) = True And Not surrAllowed = 0 Then
			Select Case surrAllowed
				
				Case 1
                    ' Mode 1: under an unchecked ace or ten, a dealer blackjack still takes the
                    ' whole bet; e.g. SurrPays -0.5 and bjprob 0.3 give -0.5 * 0.7 - 0.3 = -0.65.
                    If upcard = 1 And CheckAce = False Then
                        bjprob = BJHandNumerator(10, hand.Cards(10), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                    ElseIf upcard = 10 And CheckTen = False Then
                        bjprob = BJHandNumerator(1, hand.Cards(1), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                    Else
                        bjprob = 0
                    End If
                    ComputeSurrenderHand.SurrEV(upcard) = SurrPays * (1 - bjprob) - bjprob
				Case 2
                    ' Mode 2 pays SurrDBJPays against a dealer blackjack; bjprob is needed only
                    ' when the dealer checks or the two payoffs differ.
                    If upcard = 1 And (CheckAce Or SurrDBJPays <> SurrPays) Then
                        bjprob = BJHandNumerator(10, hand.Cards(10), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                    ElseIf upcard = 10 And (CheckTen Or SurrDBJPays <> SurrPays) Then
                        bjprob = BJHandNumerator(1, hand.Cards(1), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                    Else
                        bjprob = 0
                    End If
                    ' Unchecked: a plain mix by bjprob. Checked: the sum plus bjprob is divided by
                    ' 1 - bjprob; e.g. SurrPays -0.5, SurrDBJPays -0.5 and bjprob 0.3 give (-0.35
                    ' - 0.15 + 0.3) / 0.7, about -0.286.
                    If (upcard = 1 And CheckAce = False) Or (upcard = 10 And CheckTen = False) Then
                        ComputeSurrenderHand.SurrEV(upcard) = SurrPays * (1 - bjprob) + SurrDBJPays * bjprob
                    Else
                        ComputeSurrenderHand.SurrEV(upcard) = (SurrPays * (1 - bjprob) + SurrDBJPays * bjprob + bjprob) / (1 - bjprob)
                    End If
            End Select
        End If
	End Function
	
	''' <summary>
	''' Every hand of two or more cards gets SurrEV for each upcard flagged in SurrenderNeeded. Its
	''' RPreallowed value picks the surrender mode, and mode 1 is used when that value is 0 or less.
	''' </summary>
	Private Sub ComputeSurrender()
		Dim index As Integer
        Dim newSurrEVs As New BJCAHandEVsClass

		Dim upcard As Integer
		For index = 1 To NumPHands
			If PlayerHands(index).Hand.NumCards > 1 Then
				For upcard = 1 To 10
					If SurrenderNeeded(index, upcard) = True Then
						If PlayerHands(index).RPreallowed(upcard) > 0 Then
							newSurrEVs = ComputeSurrenderHand(PlayerHands(index).Hand, PlayerHands(index).RPreallowed(upcard), upcard)
						Else
							newSurrEVs = ComputeSurrenderHand(PlayerHands(index).Hand, 1, upcard)
						End If
						PlayerHands(index).HandEVs.SurrEV(upcard) = newSurrEVs.SurrEV(upcard)
					End If
				Next upcard
			End If
        Next index
	End Sub
End Class
