Option Strict On


Partial Public Class BJCA

    ' Player Hand Split Data
    Public NPxHands() As BJCANPxClass

    ' Flags for controling aperatures of calculations
    ''' <summary>
    ''' This flag gates ComputeSplitBlackjack for h = 1, and BJSplitTens gates it for h = 10.
    ''' </summary>
    Public BJSplitAces As Boolean       ' Special BJ case for Split Aces
    Public BJSplitTens As Boolean    ' Special BJ case for Split Tens

    '===================================================================================================================================================================================================================================
    '                                               Compute Split Card Decision EVs
    '===================================================================================================================================================================================================================================
    Private Sub ComputeSplitStand()
        ' This subroutine computes all the initial split stand decisions for all the split cards, for all UC's, and for all players

        ' Declare
        Dim h, n, p, UC As Integer
        Dim PairCardProb(), bjProb As Double
        Dim DHDealStand As New BJCAHandClass

        Dim PostUCStand, EBonusRules As New BJCAHandEVsClass
        Dim PostSplitStand As New BJCAPlayerHandClass

        ' Slots 0 to 11 are indexed by n from 0 to NSplitHands, so NSplitHands must not exceed 11.
        ReDim PairCardProb(11)

        ' Begin the computations for each card of the hand that may be split
        For h = 1 To 10
            If SplitAllowed(h) Then
                ' Begin the computations for each player number
                For p = 1 To NumPHands

                    ' One-card hands and hands without an h are skipped. Aces are also skipped
                    ' once the hand has more than two cards, unless HSA or DSA is set.
                    If PlayerHands(p).Hand.NumCards > 1 And PlayerHands(p).Hand.Cards(h) > 0 And Not (h = 1 And Not HSA And Not DSA And PlayerHands(p).Hand.NumCards > 2) Then
                        ' Start off the computations with the original player hand
                        DHDealStand.Copy(PlayerHands(p).Hand)

                        ' Begin the computations for each possible hand
                        For n = 1 To NSplitCalcs

                            ' Check to see if the hand result EVs have already been computed
                            If PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) Is Nothing And (PlayerHands(p).Hand.Cards(h) + NPxHands(SplitCalcHands(n)).NP + 1 - OriginalShoe.Cards(h)) < 1 Then
                                ' Create new empty player hand result EVs
                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandEVsClass

                                ' Create new empty strategy data
                                If Opt.ComputeStrat Then Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                                If TD.ComputeStrat Then TD.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                                If TC.ComputeStrat Then TC.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                                If Forced.ComputeStrat Then Forced.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass

                                ' Make a copy of the player hand and augment it with the NP given the already split card in question
                                DHDealStand.Cards(h) += NPxHands(SplitCalcHands(n)).NP + 1
                                ' This branch runs only when the entry is still Nothing and
                                ' Cards(h) + NP + 1 does not exceed the original shoe's count of
                                ' h. For example, an original shoe with 4 aces and a hand holding
                                ' 2 aces gives 2 + 1 + 1 - 4 = 0 when NP = 1, so the hand is
                                ' computed. With NP = 2 the result is 1, and the hand falls to the
                                ' ElseIf below. ComputeStandHand and the bonus ratio both see the
                                ' NP + 1 extra h cards added here.
                                DHDealStand.NumCards += NPxHands(SplitCalcHands(n)).NP + 1

                                ' Compute the stand EVs
                                PostUCStand = ComputeStandHand(DHDealStand, 1, 10, False)

                                ' Initialize the initial PostSplitStand
                                PostSplitStand.HandEVs.Empty()
                                ' PostSplitStand is reused for every n and is reset here. Its hand
                                ' is the unaugmented player hand, while the EVs copied in below
                                ' come from the augmented DHDealStand.
                                PostSplitStand.Hand.Copy(PlayerHands(p).Hand)

                                ' Place all the UC results into the PostUCStand object
                                For UC = 1 To 10

                                    'Only evaluate the UCs that are allowed
                                    If UCAllowed(UC) Then

                                        ' Setup the Dealer Probabilties
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).DealerProbs(UC, 0) = PostUCStand.DealerProbs(UC, 0)
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).DealerProbs(UC, 1) = PostUCStand.DealerProbs(UC, 1)
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).DealerProbs(UC, 2) = PostUCStand.DealerProbs(UC, 2)
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).DealerProbs(UC, 3) = PostUCStand.DealerProbs(UC, 3)
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).DealerProbs(UC, 4) = PostUCStand.DealerProbs(UC, 4)

                                        ' Add the UCStand EVs to the current player hand EVs class so that the bonus rules below can be computed
                                        PostSplitStand.HandEVs.StandEV(UC) = PostUCStand.StandEV(UC)
                                        PostSplitStand.HandEVs.StandPushEV(UC) = PostUCStand.StandPushEV(UC)
                                        PostSplitStand.HandEVs.BJStandEV(UC) = PostUCStand.BJStandEV(UC)

                                        ' Apply the Bonus Rules if they are active and if this is the correct situation to apply them
                                        If BonusRuleOn Then
                                            ' A bonus ratio is computed only for an ace up without
                                            ' CheckAce or a ten up without CheckTen. For any other
                                            ' UC, bjProb is 0, but the bonus rules still run.
                                            If (UC = 1 And Not CheckAce) Or (UC = 10 And Not CheckTen) Then
                                                ' Compute the Bonus Rule EV
                                                If UC = 1 And Not CheckAce Then
                                                    ' bjProb reads the other blackjack rank: with an ace up
                                                    ' it uses the number of tens held, and with a ten up
                                                    ' the number of aces held. Both read the augmented
                                                    ' DHDealStand, so the NP + 1 extra h cards count.
                                                    ' The divisor row is one above its card count.
                                                    bjProb = BJHandNumerator(10, DHDealStand.Cards(10), 1) / BJHandDivisor(DHDealStand.NumCards + 1, 1)
                                                ElseIf UC = 10 And Not CheckTen Then
                                                    bjProb = BJHandNumerator(1, DHDealStand.Cards(1), 1) / BJHandDivisor(DHDealStand.NumCards + 1, 1)
                                                Else
                                                    bjProb = 0.0
                                                End If  ' UC = 1 And Not CheckAce

                                            Else
                                                ' Set bonus rule = 0
                                                bjProb = 0.0
                                            End If  ' (UC = 1 And Not CheckAce) Or (UC = 10 And Not CheckTen)

                                            ' Empty EBonus
                                            EBonusRules.Empty()

                                            ' Apply Bonus Rules
                                            EBonusRules = ApplyBonusRulesNonSuitedHand(PostSplitStand, UC, bjProb, True, False)

                                            ' Add the Stand EVs without the bonus rules to the current player split EVs class
                                            PostSplitStand.HandEVs.StandEV(UC) = EBonusRules.StandEV(UC)
                                            PostSplitStand.HandEVs.StandPushEV(UC) = EBonusRules.StandPushEV(UC)
                                            PostSplitStand.HandEVs.BonusEV(UC) = EBonusRules.BonusEV(UC)
                                        End If  ' BonusRuleOn

                                        ' Add the Stand EVs Total to the PlayerHandClass
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandEV(UC) = PostSplitStand.HandEVs.StandEV(UC)
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).BJStandEV(UC) = PostSplitStand.HandEVs.BJStandEV(UC)
                                        ' BonusEV is set above only when BonusRuleOn is true.
                                        ' Otherwise the value stored here comes from
                                        ' PostSplitStand as it was reset at the start of this n.
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandPushEV(UC) = PostSplitStand.HandEVs.StandPushEV(UC)
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).BonusEV(UC) = PostSplitStand.HandEVs.BonusEV(UC)

                                        ' Fill StandDone Flag
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandDone(UC) = True

                                        ' Fill Strat Objects using the first deviation found in the strategy series
                                        Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).Strat(UC) = 1
                                        ' Only Opt receives strategy values in this method, where
                                        ' code 1 is paired with the stand EVs. The TD, TC and
                                        ' Forced objects created above are not filled here.
                                        Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StratEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandEV(UC)
                                        Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StratPushEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandPushEV(UC)

                                    End If  ' UCAllowed(UC)

                                Next    ' UC

                                ' Remove the appropriate NP from the player hand
                                DHDealStand.Cards(h) -= NPxHands(SplitCalcHands(n)).NP + 1
                                ' DHDealStand is reused for every n, so this must undo the
                                ' augmentation exactly. Without it, the extra h cards would carry
                                ' into the next n.
                                DHDealStand.NumCards -= NPxHands(SplitCalcHands(n)).NP + 1


                            ElseIf (PlayerHands(p).Hand.Cards(h) + NPxHands(SplitCalcHands(n)).NP + 1 - OriginalShoe.Cards(h)) >= 1 Then
                                ' Handle the result where the number of cards removed is >= the number of cards in the original shoe

                                ' Create new empty player hand result EVs
                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandEVsClass

                                ' Create new empty strategy data
                                If Opt.ComputeStrat Then Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                                If TD.ComputeStrat Then TD.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                                If TC.ComputeStrat Then TC.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                                If Forced.ComputeStrat Then Forced.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass

                                ' This branch is reached when the hand would need more h cards
                                ' than the original shoe holds, whether or not the entry already
                                ' existed, and any earlier entry is replaced. No EVs are written,
                                ' so the entry keeps the values of a new BJCAHandEVsClass. All ten
                                ' UCs are marked done, including ones not in UCAllowed.
                                For UC = 1 To 10
                                    PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandDone(UC) = True
                                Next

                            Else            ' This else corresponds with (PlayerHands(p).Hand.Cards(h) + NPxHands(SplitCalcHands(n)).NP + 1 - OriginalShoe.Cards(h)) relation to the shoes original cards)
                                ' This branch is reached when the entry already exists and the
                                ' shoe can supply the cards. Nothing is recomputed. The Opt
                                ' strategy is refreshed from the stored EVs for all ten UCs,
                                ' regardless of UCAllowed.
                                For UC = 1 To 10
                                    PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandDone(UC) = True

                                    ' Fill Strat Objects using the first deviation found in the strategy series
                                    Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).Strat(UC) = 1
                                    Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StratEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandEV(UC)
                                    Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StratPushEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandPushEV(UC)
                                Next
                            End If  ' PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) Is Nothing

                        Next    ' n Next NPxHand

                        ' This pass runs over every NPxHands index from 0 to NSplitHands, not only
                        ' over SplitCalcHands. It combines the entries at UCH and CH, so those
                        ' entries must already exist when n is reached. If they do not, reading
                        ' their EVs throws a NullReferenceException.
                        If CDPN Then
                            ' Deal h to CurrentShoe
                            CurrentShoe.Deal(h, 1)

                            ' Begin the computations for all dealer peeks
                            For n = 0 To NSplitHands
                                ' One h is dealt before this loop and one UC inside it, and each
                                ' is undone by a matching Undeal. CurrentShoe counts are therefore
                                ' one lower for each dealt card, and two lower for h when UC = h.
                                ' This is also why the check below has no + 1. For example, a shoe
                                ' with 4 aces, h = 1 and UC = 1 leaves Cards(1) = 2, and a hand
                                ' holding 1 ace with NP = 2 gives 3 > 2. Entries with NN = 0 are
                                ' not touched by this pass.
                                If NPxHands(n).NN > 0 Then
                                    ' Begin the calculations for all UC's
                                    For UC = 1 To 10
                                        ' Check to see if this UC is allowed and if it exists in the shoe 
                                        If UCAllowed(UC) And CurrentShoe.Cards(UC) > 0 Then

                                            ' Deal the UC to CurrentShoe
                                            CurrentShoe.Deal(UC, 1)

                                            ' Check the PlayerHands for the n index class object
                                            If PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n) Is Nothing Then
                                                ' Create new empty player hand result EVs
                                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n) = New BJCAHandEVsClass

                                                ' Create new empty strategy data
                                                If Opt.ComputeStrat Then Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                                If TD.ComputeStrat Then TD.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                                If TC.ComputeStrat Then TC.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                                If Forced.ComputeStrat Then Forced.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                            End If  ' Is Nothing

                                            ' Check for NP = CurrentShoe.Card(h) - PlayerHand.Hand.Card(h)
                                            If NPxHands(n).NP + PlayerHands(p).Hand.Cards(h) > CurrentShoe.Cards(h) Then
                                                ' If NP + PlayerHand.Hand.Card(h) > CurrentShoe.Card(h) then the StratEV(UC) = 0

                                                ' Set the StandEV = 0
                                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandEV(UC) = 0
                                                PairCardProb(n) = 0

                                                ' Fill Strat Objects using the first deviation found in the strategy series
                                                Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).Strat(UC) = 0
                                                Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratEV(UC) = 0
                                                Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratPushEV(UC) = 0

                                                ' Fill StandDone flag
                                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandDone(UC) = True
                                            Else
                                                ' Check for an ace down of the upcard that is not allowed
                                                If NPxHands(n).NN = 1 Then
                                                    ' The denominator subtracts the hand's cards, NN and
                                                    ' NP from CardsLeft. When the checked up card is
                                                    ' paired with the other blackjack rank as h (h = 10
                                                    ' under an ace, h = 1 under a ten), the plain ratio
                                                    ' of remaining h cards is used. Otherwise the
                                                    ' remaining h count X is first reduced by X /
                                                    ' (denominator + 1 - T), where T is the shoe's count
                                                    ' of the other blackjack rank minus those in the
                                                    ' hand. When no check applies, the denominator gains
                                                    ' 1. For example, CardsLeft 49, a 2-card hand
                                                    ' holding one h, 3 h left, NN = 1 and NP = 0 give 2
                                                    ' / 47, about 0.043.
                                                    If UC = 1 And CheckAce Then
                                                        If h = 10 Then
                                                            ' Compute the probability of NP Ace given that a card other than an ace down of UC is NP and n1 = 1
                                                            PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                        Else
                                                            ' Compute the probability of NP Ten given that a card other than a ten down of UC is NP and n1 = 1
                                                            PairCardProb(n) = ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) - ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1 - (CurrentShoe.Cards(10) - PlayerHands(p).Hand.Cards(10))))) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                        End If      ' h = 10
                                                    ElseIf UC = 10 And CheckTen Then
                                                        If h = 1 Then
                                                            ' Compute the probability of NP Ten given that a card other than a ten down of UC is NP and n1 = 1
                                                            PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                        Else
                                                            ' Compute the probability of NP Ace given that a card other than an ace down of UC is NP and n1 = 1
                                                            PairCardProb(n) = ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) - ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1 - (CurrentShoe.Cards(1) - PlayerHands(p).Hand.Cards(1))))) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                        End If      ' h = 1
                                                    Else
                                                        ' Deal with the prob of NP a card given that a card other than the UC was not drawn
                                                        PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1)
                                                    End If  ' UC = 1 And CheckAce
                                                Else
                                                    ' VB's And binds tighter than Or, so this reads (UC
                                                    ' = 1 And CheckAce) Or (UC = 10 And CheckTen).
                                                    ' PairCardProb is not cleared between h, p or UC, so
                                                    ' the UCH and CH slots read here hold whatever was
                                                    ' last stored in them, 0 for an entry the shoe cannot
                                                    ' supply. Slots that were never written are zero from
                                                    ' the ReDim.
                                                    If UC = 1 And CheckAce Or UC = 10 And CheckTen Then
                                                        ' Compute the probability of NP Ace or Ten given that a card other than an ace or ten is down of UC is NP
                                                        PairCardProb(n) = ConditionalValue(PairCardProb(NPxHands(n).UCH), PairCardProb(NPxHands(n).CH), PairCardProb(NPxHands(n).UCH))
                                                    Else
                                                        ' Deal with the prob of NP a card given that a card other than the UC was not drawn
                                                        PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1)
                                                    End If      ' UC = 10 And CheckTen
                                                End If  ' NPxHands(n).NN = 1

                                                ' Fill StandEV total objects with the correct condition resulting from whether there was or was not an nn or nni processed
                                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandEV(UC) = ConditionalValue(PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).UCH).StandEV(UC), PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).CH).StandEV(UC), PairCardProb(n))
                                                ' StandPushEV and BonusEV use the same weight
                                                ' PairCardProb(n) as StandEV, so all three mix the
                                                ' UCH and CH entries in the same proportion.
                                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandPushEV(UC) = ConditionalValue(PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).UCH).StandPushEV(UC), PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).CH).StandPushEV(UC), PairCardProb(n))
                                                PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).BonusEV(UC) = ConditionalValue(PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).UCH).BonusEV(UC), PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).CH).BonusEV(UC), PairCardProb(n))
                                                Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).Strat(UC) = 1

                                            End If  ' NPxHands(n).NP + PlayerHands(p).Hand.Cards(h) > CurrentShoe.Cards(h)

                                            ' Undeal UC from CurrentShoe
                                            CurrentShoe.Undeal(UC, 1)

                                            ' Fill StandDone flag
                                            PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandDone(UC) = True

                                            ' Fill Strat Classes
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandEV(UC)
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratPushEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandPushEV(UC)
                                        End If  ' UCAllowed(UC) 
                                    Next    ' UC
                                End If  ' NPxHands(n).NN > 0
                            Next    ' n

                            ' Undeal h from CurrentShoe
                            CurrentShoe.Undeal(h, 1)
                        End If  ' CDPN
                    End If  ' PlayerHands(p).Hand.NumCards > 1 And PlayerHands(p).Hand.Cards(h) > 0 And Not (h = 1 And Not HSA And Not DSA And PlayerHands(p).Hand.NumCards > 2)
                Next    ' p
            End If  ' SplitAllowed(h)
        Next    ' h
    End Sub     ' ComputeSplitStand


    '===================================================================================================================================================================================================================================
    '                                               Compute Split Card Decision EVs for Blackjack
    '===================================================================================================================================================================================================================================
    Private Sub ComputeSplitBlackjack()
        ' This subroutine computes the card decisions for split cards that have resulted in a blackjack for all up cards and for all players

        ' Declare
        Dim h, n, p, UC As Integer
        Dim PairCardProb() As Double
        Dim DHDealStand As New BJCAHandClass
        Dim PostUCStand As New BJCAHandEVsClass

        ' ReDim Arrays
        ReDim PairCardProb(11)

        ' Check to see if the player could have a pair given that he has just produced a blackjack
        p = BJIndex

        ' BJIndex picks the single player hand that can hold a blackjack. A value of zero or less
        ' makes this method do nothing.
        If p > 0 Then
            ' Start off the computations with the original player hand
            For h = 1 To 10
                ' And binds tighter than Or, so split aces need BJSplitAces and split tens need
                ' BJSplitTens. No other rank is processed.
                If SplitAllowed(h) And (h = 1 And BJSplitAces Or h = 10 And BJSplitTens) Then
                    DHDealStand.Copy(PlayerHands(p).Hand)

                    ' Begin the computations for each possible hand
                    For n = 1 To NSplitCalcs

                        ' Check to see if the hand result EVs have already been computed
                        If PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) Is Nothing Then
                            ' Create new empty player hand result EVs
                            PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandEVsClass

                            ' Create new empty strategy data
                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                            ' Unlike ComputeSplitStand, the Opt entry is created without checking
                            ' Opt.ComputeStrat. Creation also does not depend on whether the shoe
                            ' holds enough h cards.
                            If TD.ComputeStrat Then TD.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                            If TC.ComputeStrat Then TC.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                            If Forced.ComputeStrat Then Forced.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)) = New BJCAHandStrategyEVsClass
                        End If  ' Is Nothing

                        ' Check to see if the number remaining is within the bounds of conditional to the shoe
                        If (PlayerHands(p).Hand.Cards(h) + NPxHands(SplitCalcHands(n)).NP + 1 - OriginalShoe.Cards(h)) < 1 Then

                            ' Make a copy of the player hand and augment it with the NP given the already split card in question
                            DHDealStand.Cards(h) += NPxHands(SplitCalcHands(n)).NP + 1
                            ' An existing entry is recomputed here rather than skipped. When the
                            ' shoe cannot supply Cards(h) + NP + 1 h cards, nothing is computed
                            ' and StandDone stays unset for this entry.
                            DHDealStand.NumCards += NPxHands(SplitCalcHands(n)).NP + 1

                            ' Begin the computations for each UC
                            For UC = 1 To 10
                                ' Check to see if the UC is allowed
                                If UCAllowed(UC) Then
                                    ' Compute the player hand for the given UC
                                    PostUCStand = ComputeBlackjackHand(DHDealStand, UC, True)

                                    ' Enter the EVs into the PlayerHand object
                                    PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandEV(UC) = PostUCStand.StandEV(UC)
                                    ' ComputeBlackjackHand is called once per UC and no bonus
                                    ' rules are applied, so this method never writes BonusEV.
                                    PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandPushEV(UC) = PostUCStand.StandPushEV(UC)
                                    PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandDone(UC) = True

                                    ' Fill Strat Objects using the first deviation found in the strategy series
                                    Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).Strat(UC) = 1
                                    Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StratEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandEV(UC)
                                    Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StratPushEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), SplitCalcHands(n)).StandPushEV(UC)

                                End If  ' UCAllowed(UC)
                            Next    ' UC

                            ' Remove the appropriate NP from the player hand
                            DHDealStand.Cards(h) -= NPxHands(SplitCalcHands(n)).NP + 1
                            ' DHDealStand is only augmented inside this If, so the restore must
                            ' stay inside it too. Otherwise the next n would start from a changed
                            ' hand.
                            DHDealStand.NumCards -= NPxHands(SplitCalcHands(n)).NP + 1
                        End If      ' (PlayerHands(p).Hand.Cards(h) + NPxHands(SplitCalcHands(n)).NP + 1 - OriginalShoe.Cards(h)) < 1
                    Next    ' n new SplitHand

                    ' This is the same second pass as in ComputeSplitStand, with the same need for
                    ' UCH and CH entries to exist first. Only StandEV and StandPushEV are
                    ' combined; BonusEV is left as it was.
                    If CDPN Then
                        ' Deal h to CurrentShoe
                        CurrentShoe.Deal(h, 1)

                        ' Begin the computations for all dealer peeks
                        For n = 0 To NSplitHands
                            If NPxHands(n).NN > 0 Then
                                ' Begin the calculations for all UC's
                                For UC = 1 To 10
                                    ' Check to see if this UC is allowed and if it exists in the shoe 
                                    If UCAllowed(UC) And CurrentShoe.Cards(UC) > 0 Then

                                        ' Deal the UC to CurrentShoe
                                        CurrentShoe.Deal(UC, 1)

                                        ' Check the PlayerHands for the n index class object
                                        If PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n) Is Nothing Then
                                            ' Create new empty player hand result EVs
                                            PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n) = New BJCAHandEVsClass

                                            ' Create new empty strategy data
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                            If TD.ComputeStrat Then TD.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                            If TC.ComputeStrat Then TC.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                            If Forced.ComputeStrat Then Forced.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n) = New BJCAHandStrategyEVsClass
                                        End If  ' Is Nothing

                                        ' Check for NP = CurrentShoe.Card(h) - PlayerHand.Hand.Card(h)
                                        If NPxHands(n).NP + PlayerHands(p).Hand.Cards(h) > CurrentShoe.Cards(h) Then
                                            ' If NP + PlayerHand.Hand.Card(h) > CurrentShoe.Card(h) then the StratEV(UC) = 0

                                            ' Set the StandEV = 0
                                            PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandEV(UC) = 0
                                            PairCardProb(n) = 0

                                            ' Fill Strat Objects using the first deviation found in the strategy series
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).Strat(UC) = 0
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratEV(UC) = 0
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratPushEV(UC) = 0
                                        Else
                                            ' Check for an ace down of the upcard that is not allowed
                                            If NPxHands(n).NN = 1 Then
                                                If UC = 1 And CheckAce Then
                                                    If h = 10 Then
                                                        ' Compute the probability of NP Ace given that a card other than an ace down of UC is NP and n1 = 1
                                                        PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                    Else
                                                        ' Compute the probability of NP Ten given that a card other than a ten down of UC is NP and n1 = 1
                                                        PairCardProb(n) = ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) - ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1 - (CurrentShoe.Cards(10) - PlayerHands(p).Hand.Cards(10))))) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                    End If      ' h = 10
                                                ElseIf UC = 10 And CheckTen Then
                                                    If h = 1 Then
                                                        ' Compute the probability of NP Ten given that a card other than a ten down of UC is NP and n1 = 1
                                                        PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                    Else
                                                        ' Compute the probability of NP Ace given that a card other than an ace down of UC is NP and n1 = 1
                                                        PairCardProb(n) = ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) - ((CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1 - (CurrentShoe.Cards(1) - PlayerHands(p).Hand.Cards(1))))) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP)
                                                    End If      ' h = 1
                                                Else
                                                    ' Deal with the prob of NP a card given that a card other than the UC was not drawn
                                                    PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1)
                                                End If  ' UC = 1 And CheckAce
                                            Else
                                                If UC = 1 And CheckAce Or UC = 10 And CheckTen Then
                                                    ' Compute the probability of NP Ace or Ten given that a card other than an ace or ten is down of UC is NP
                                                    PairCardProb(n) = ConditionalValue(PairCardProb(NPxHands(n).UCH), PairCardProb(NPxHands(n).CH), PairCardProb(NPxHands(n).UCH))
                                                Else
                                                    ' Deal with the prob of NP a card given that a card other than the UC was not drawn
                                                    PairCardProb(n) = (CurrentShoe.Cards(h) - PlayerHands(p).Hand.Cards(h) - NPxHands(n).NP) / (CurrentShoe.CardsLeft - PlayerHands(p).Hand.NumCards - NPxHands(n).NN - NPxHands(n).NP + 1)
                                                End If      ' UC = 10 And CheckTen
                                            End If  ' NPxHands(n).NN = 1

                                            ' Fill StandEV total objects with the correct condition resulting from whether there was or was not an nn or nni processed
                                            PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandEV(UC) = ConditionalValue(PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).UCH).StandEV(UC), PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).CH).StandEV(UC), PairCardProb(n))
                                            PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandPushEV(UC) = ConditionalValue(PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).UCH).StandPushEV(UC), PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), NPxHands(n).CH).StandPushEV(UC), PairCardProb(n))
                                            Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).Strat(UC) = 1
                                        End If  ' NPxHands(n).NP + PlayerHands(p).Hand.Cards(h) > CurrentShoe.Cards(h)

                                        ' Undeal UC from CurrentShoe
                                        CurrentShoe.Undeal(UC, 1)

                                        ' Fill StandDone flag
                                        PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandDone(UC) = True

                                        ' Fill Strat Classes
                                        Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandEV(UC)
                                        Opt.HandEVs(p).SplitData(PlayerHands(p).PairIndex(h), n).StratPushEV(UC) = PlayerHands(p).SplitEVs(PlayerHands(p).PairIndex(h), n).StandPushEV(UC)
                                    End If  ' UCAllowed(UC) 
                                Next    ' UC
                            End If  ' NPxHands(n).NN > 0
                        Next    ' n

                        ' Undeal h from CurrentShoe
                        CurrentShoe.Undeal(h, 1)
                    End If  ' CDPN
                End If  ' SplitAllowed(h) And (h = 1 And BJSplitAces Or h = 10 And BJSplitTens)
            Next    ' h
        End If      ' p > 0
    End Sub     ' ComputeSplitBlackjack

End Class   ' BJCA
