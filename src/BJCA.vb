Option Strict On

Partial Public Class BJCA
#Region "Public Class Members"

    Public CardProb As CardProbDelegate

    ''' <summary>
    ''' Indexed by card rank, the count of that rank in the hand, and a third index that is always 1
    ''' here. It is divided by BJHandDivisor(card count, 1) to give a draw probability.
    ''' </summary>
    Public BJHandNumerator(,,) As Double                    'Blackjack sandwich numerators
    Public BJHandDivisor(,) As Double                       'Blackjack sandwich divisors

    Public NumPHands As Integer                             'Number of elements in PlayerHands
    Public PlayerHands() As BJCAPlayerHandClass             'PlayerHands stores player's info
    Public CurrentPHand As BJCAHandClass                    'CurrentPHand stores place working 
    'hand when checking for splits
    Public DealerHandTotal() As Integer                     'Points to first dealer hand for each
    Public DealerHands() As BJCADealerHandClass             'DealerHands stores dealer's info
    Public CurrentShoe As BJCAShoeClass                     'Current number of each card in shoe
    Public OriginalShoe As BJCAShoeClass                    'Original number of each card in shoe
    Public InfiniteDeck As Boolean                          'True = Always deal some card that may be dealt
    Public BJPays As Double                                 'Blackjack payoff

    Public StandOnSoft As Integer                           'TTR = S17, STH = H17
    Public CheckAce As Boolean                              'True = Check dealer hole card for blackjack 
    'when upcard is an ace
    Public CheckTen As Boolean                              'True = Check dealer hole card for blackjack 
    'when upcard is a ten
    Public PDTies As Double()                               'Payoff for ties at different totals of 21
    Public UCAllowed() As Boolean                           'Shows possible dealer upcards

    Public SplitIndex(,) As Integer                         'Which player hand splits each card and upcard

    Public BJBonuses As BJCABonusRulesClass

    ''' <summary>
    ''' UseDPDictionary allows reading cached dealer probabilities. SaveDPDictionary allows adding
    ''' new ones. The two are independent.
    ''' </summary>
    Public UseDPDictionary As Boolean
    Public SaveDPDictionary As Boolean
    Public DealerProbs As BJCADealerProbsDictionary

#End Region

    ''' <summary>
    ''' Applies any forced strategy for one hand and upcard to the allowed-option flags, first
    ''' before the split and then after it. A hand left with no option gets its originals back.
    ''' </summary>
    Private Sub ApplyForcedRuleHandUpcard(ByRef cStrat As BJCAStrategyClass, ByVal index As Integer, ByVal upcard As Integer)

        Dim handValue As Integer

        'begin to apply forcing
        If cStrat.HandEVs(index).PreForced(upcard) Then

            Select Case cStrat.HandEVs(index).EVs.Strat(upcard)

                ' A code that forces nothing. All options are re-enabled and JUnforced is kept
                ' only as the strategy label. Double and surrender flags come back from
                ' PlayerHands rather than True, so rule limits still hold.
                Case JBJCAStratEVs.JUnforced             'If nothing is forced, restore the original allowed options
                    cStrat.HandEVs(index).SPreallowed(upcard) = True
                    cStrat.HandEVs(index).HPreallowed(upcard) = True
                    cStrat.HandEVs(index).PAllowed(upcard) = True
                    cStrat.HandEVs(index).DPreallowed(upcard) = PlayerHands(index).DPreallowed(upcard)
                    cStrat.HandEVs(index).RPreallowed(upcard) = PlayerHands(index).RPreallowed(upcard)
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JUnforced
                ' JHit and JRSur pass through unchanged and stay forced.
                Case JBJCAStratEVs.JHit 'If hit is forced, do nothing
                Case JBJCAStratEVs.JRSur
                ' Forced composite actions fall back to their plain form when the needed option
                ' was not allowed. JRD and JRStand become JStand, and JDbl and JRHit become JHit.
                Case JBJCAStratEVs.JRD                       'If RD forced, allow only if original allowed

                    If cStrat.HandEVs(index).DPreallowed(upcard) = False Then
                        cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JStand
                    End If

                Case JBJCAStratEVs.JDbl                      'If double forced, allow only if original allowed
                    If cStrat.HandEVs(index).DPreallowed(upcard) = False Then
                        cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JHit
                    End If

                Case JBJCAStratEVs.JRStand                      'If RStand forced, allow only if original allowed
                    If cStrat.HandEVs(index).RPreallowed(upcard) = 0 Then
                        cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JStand
                    End If
                Case JBJCAStratEVs.JRHit                       'If RHit forced, allow only if original allowed
                    If cStrat.HandEVs(index).RPreallowed(upcard) = 0 Then
                        cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JHit
                    End If
                Case JBJCAStratEVs.JSplit, JBJCAStratEVs.JSplitHit, JBJCAStratEVs.JSplitDbl, _
                JBJCAStratEVs.JSplitStand, JBJCAStratEVs.JSplitSurr
                    'Find value of pair card
                    handValue = 1
                    ' Precondition: the hand holds exactly two cards of one rank. Otherwise
                    ' handValue runs past 10 and the array index goes out of range. The first rank
                    ' found with a count of two is taken as the pair card.
                    Do While PlayerHands(index).Hand.Cards(handValue) <> 2
                        handValue = handValue + 1
                    Loop

                    ' Post-split forcing is set only when SplitIndex shows this pair can be split
                    ' against this upcard.
                    If SplitIndex(handValue, upcard) > 0 Then

                        Select Case cStrat.HandEVs(index).EVs.Strat(upcard)

                            Case JBJCAStratEVs.JSplit

                                ' JSplit to JSplitSurr choose what the hands do after the split. JSplit and a
                                ' JSplitDbl or JSplitSurr whose option is not allowed fall back to an
                                ' unforced play.
                                cStrat.HandEVs(index).PostForced(upcard) = False
                                cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced

                            Case JBJCAStratEVs.JSplitHit
                                cStrat.HandEVs(index).PostForced(upcard) = True
                                cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JHit

                            Case JBJCAStratEVs.JSplitStand

                                cStrat.HandEVs(index).PostForced(upcard) = True
                                cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JRSur

                            Case JBJCAStratEVs.JSplitDbl

                                If cStrat.HandEVs(index).DPostallowed(upcard) Then
                                    cStrat.HandEVs(index).PostForced(upcard) = True
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JDbl
                                Else
                                    cStrat.HandEVs(index).PostForced(upcard) = False
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced
                                End If

                            Case JBJCAStratEVs.JSplitSurr

                                ' RPostallowed is a count, not a flag, so zero means surrender is
                                ' not allowed.
                                If cStrat.HandEVs(index).RPostallowed(upcard) > 0 Then
                                    cStrat.HandEVs(index).PostForced(upcard) = True
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JRSur
                                Else
                                    cStrat.HandEVs(index).PostForced(upcard) = False
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced
                                End If
                        End Select
                    End If

                ' Codes ending in f remove a single option and clear the forcing, leaving the
                ' strategy free to be chosen from what remains.
                Case JBJCAStratEVs.JHSf
                    cStrat.HandEVs(index).SPreallowed(upcard) = False
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JHHf
                    cStrat.HandEVs(index).HPreallowed(upcard) = False
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JDbf
                    cStrat.HandEVs(index).DPreallowed(upcard) = False
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JRHf
                    ' RPreallowed is a count, so zero removes surrender.
                    cStrat.HandEVs(index).RPreallowed(upcard) = 0
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JPf
                    cStrat.HandEVs(index).PAllowed(upcard) = False
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

            End Select

        End If

        'If it can be, force so that never split unless originally allowed
        If cStrat.HandEVs(index).PostForced(upcard) Then
            Select Case cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard)

                Case JBJCAStratEVs.JUnforced
                    'If nothing is forced post split, restore the original allowed options
                    cStrat.HandEVs(index).SPostallowed(upcard) = True
                    cStrat.HandEVs(index).HPostallowed(upcard) = True
                    cStrat.HandEVs(index).DPostallowed(upcard) = PlayerHands(index).DPostallowed(upcard)
                    cStrat.HandEVs(index).RPostallowed(upcard) = PlayerHands(index).RPostallowed(upcard)
                    cStrat.HandEVs(index).PostForced(upcard) = False
                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced
                Case JBJCAStratEVs.JHit 'If hit is forced, do nothing
                Case JBJCAStratEVs.JRSur
                Case JBJCAStratEVs.JRD   'If RD forced, allow only if original allowed
                    If cStrat.HandEVs(index).DPostallowed(upcard) = False Then
                        cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JStand
                    End If

                Case JBJCAStratEVs.JDbl   'If double forced, allow only if original allowed
                    If cStrat.HandEVs(index).DPostallowed(upcard) = False Then
                        cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JHit
                    End If

                Case JBJCAStratEVs.JRStand   'If RStand forced, allow only if original allowed
                    If cStrat.HandEVs(index).RPostallowed(upcard) = 0 Then
                        cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JStand
                    End If

                Case JBJCAStratEVs.JRHit  'If RHit forced, allow only if original allowed
                    If cStrat.HandEVs(index).RPostallowed(upcard) = 0 Then
                        cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JHit
                    End If
                Case JBJCAStratEVs.JSplit, JBJCAStratEVs.JSplitHit, JBJCAStratEVs.JSplitDbl, _
                    JBJCAStratEVs.JSplitStand, JBJCAStratEVs.JSplitSurr
                    'Find value of pair card
                    handValue = 1
                    Do While PlayerHands(index).Hand.Cards(handValue) <> 2
                        handValue = handValue + 1
                    Loop

                    If SplitIndex(handValue, upcard) > 0 Then

                        Select Case cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard)
                            Case JBJCAStratEVs.JSplit
                                cStrat.HandEVs(index).PostForced(upcard) = False
                                cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced

                            Case JBJCAStratEVs.JSplitHit
                                cStrat.HandEVs(index).PostForced(upcard) = True
                                cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JHit

                            Case JBJCAStratEVs.JSplitStand
                                cStrat.HandEVs(index).PostForced(upcard) = True
                                cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JRSur

                            Case JBJCAStratEVs.JSplitDbl
                                If cStrat.HandEVs(index).DPostallowed(upcard) Then
                                    cStrat.HandEVs(index).PostForced(upcard) = True
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JDbl
                                Else
                                    cStrat.HandEVs(index).PostForced(upcard) = False
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced
                                End If

                            Case JBJCAStratEVs.JSplitSurr
                                If cStrat.HandEVs(index).RPostallowed(upcard) > 0 Then
                                    cStrat.HandEVs(index).PostForced(upcard) = True
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JRSur
                                Else
                                    cStrat.HandEVs(index).PostForced(upcard) = False
                                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JUnforced
                                End If

                        End Select
                    End If
                Case JBJCAStratEVs.JHSf
                    cStrat.HandEVs(index).SPostallowed(upcard) = False
                    cStrat.HandEVs(index).PostForced(upcard) = False
                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JHHf
                    cStrat.HandEVs(index).HPostallowed(upcard) = False
                    cStrat.HandEVs(index).PostForced(upcard) = False
                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JDbf
                    cStrat.HandEVs(index).DPostallowed(upcard) = False
                    cStrat.HandEVs(index).PostForced(upcard) = False
                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JRHf
                    cStrat.HandEVs(index).RPostallowed(upcard) = 0
                    cStrat.HandEVs(index).PostForced(upcard) = False
                    cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JNone

                Case JBJCAStratEVs.JPf
                    cStrat.HandEVs(index).PAllowed(upcard) = False
                    cStrat.HandEVs(index).PreForced(upcard) = False
                    cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

            End Select

        End If

        'if there are now no strategies available for a pre-split hand set allow originals
        If (cStrat.HandEVs(index).SPreallowed(upcard) = False And _
            cStrat.HandEVs(index).HPreallowed(upcard) = False And _
            cStrat.HandEVs(index).PAllowed(upcard) = False And _
            cStrat.HandEVs(index).DPreallowed(upcard) = False And _
            cStrat.HandEVs(index).RPreallowed(upcard) = 0) _
            And cStrat.HandEVs(index).PreForced(upcard) Then

            ' A pre-split hand left with no legal option while still forced gets its original
            ' options back, and its forced strategy is cleared to JNone. This stops the hand from
            ' having no playable choice.
            cStrat.HandEVs(index).SPreallowed(upcard) = True
            cStrat.HandEVs(index).HPreallowed(upcard) = True
            cStrat.HandEVs(index).PAllowed(upcard) = True
            cStrat.HandEVs(index).DPreallowed(upcard) = PlayerHands(index).DPreallowed(upcard)
            cStrat.HandEVs(index).RPreallowed(upcard) = PlayerHands(index).RPreallowed(upcard)
            cStrat.HandEVs(index).PreForced(upcard) = False
            cStrat.HandEVs(index).EVs.Strat(upcard) = JBJCAStratEVs.JNone

        End If

        'if there are now no strategies available for a post-split hand, set allow originals
        If (cStrat.HandEVs(index).SPostallowed(upcard) = False And _
            cStrat.HandEVs(index).HPostallowed(upcard) = False And _
            cStrat.HandEVs(index).DPostallowed(upcard) = False And _
            cStrat.HandEVs(index).RPostallowed(upcard) = 0) _
            And cStrat.HandEVs(index).PostForced(upcard) Then

            ' The same fallback as above, applied to the post-split options.
            cStrat.HandEVs(index).SPostallowed(upcard) = True
            cStrat.HandEVs(index).HPostallowed(upcard) = True
            cStrat.HandEVs(index).DPostallowed(upcard) = PlayerHands(index).DPostallowed(upcard)
            cStrat.HandEVs(index).RPostallowed(upcard) = PlayerHands(index).RPostallowed(upcard)
            cStrat.HandEVs(index).PostForced(upcard) = False
            cStrat.HandEVs(index).EVs.ForcedPostStrat(upcard) = JBJCAStratEVs.JNone

        End If

    End Sub


    ''' <summary>
    ''' For each hand of two or more cards and each allowed upcard, stores the hand probability, the
    ''' dealer-blackjack probability for ace and ten upcards, and the probability of the hand being
    ''' suited in each of the four suit indexes.
    ''' </summary>
    Private Sub ComputeHandProbsPreSplit()

        'Calculate probabilities for cards 2-ace (Probs) - done at the start
        'based on value of UCAllowed
        'Counter for cards in shoe
        Dim HandCardCount As Integer
        Dim ProbAce As Double        'Probability of hitting an ace
        Dim CurrentHand As New BJCAHandClass
        Dim CardCount As Integer
        Dim CardProb As Double                                      'Probability of getting a particular card

        ProbAce = 0.0       'Probability of getting an ace
        For SplitPHand = 1 To NumPHands                             'for each components of playerhands
            If PlayerHands(SplitPHand).Hand.NumCards > 1 Then       'If the hand can be split
                'with this upcard
                For PUpcard = 1 To 10
                    If UCAllowed(PUpcard) Then                      'If pupcard is allowed
                        CurrentShoe.Deal(PUpcard, 1)
                        ' The upcard is dealt first so that the hand probability excludes it. It
                        ' is then returned at once.
                        PlayerHands(SplitPHand).HandEVs.Prob(PUpcard) = GetHandProb(CurrentShoe.Hand, PlayerHands(SplitPHand).Hand, 0, 1.0)
                        CurrentShoe.Undeal(PUpcard, 1)
                        If PUpcard = 1 Then
                            ' Chance that the hole card completes a dealer blackjack, given the
                            ' player's cards. NumCards + 1 also counts the upcard as removed from
                            ' the shoe. An ace upcard needs a ten, and a ten upcard needs an ace.
                            PlayerHands(SplitPHand).HandEVs.BJProb(PUpcard) = BJHandNumerator(10, PlayerHands(SplitPHand).Hand.Cards(10), 1) / _
                            BJHandDivisor(PlayerHands(SplitPHand).Hand.NumCards + 1, 1)
                        ElseIf PUpcard = 10 Then
                            PlayerHands(SplitPHand).HandEVs.BJProb(PUpcard) = BJHandNumerator(1, PlayerHands(SplitPHand).Hand.Cards(1), 1) / _
                            BJHandDivisor(PlayerHands(SplitPHand).Hand.NumCards + 1, 1)
                        End If
                        ' This local CardProb shadows the CardProb delegate field, so the delegate
                        ' is called through Me. everywhere in this method.
                        CardProb = Me.CardProb(PUpcard, 0)
                        'Test each suit to see if possible

                        For ColorCount = 0 To 3                                                                           'for each suit
                            ' ProbSuited starts at 1 because it is built up as a product of
                            ' per-card draw probabilities.
                            PlayerHands(SplitPHand).HandEVs.SuitedPossible(PUpcard, ColorCount) = False                     'Means this combination 
                            'of suit and color not yet dealt
                            PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) = 1.0                           'Initially = 1, not 0 like the VBA
                            'algorithm

                            For CardCount = 1 To 10       'Check each card to see if we can deal this suited hand
                                ' The Exit For below leaves only the HandCardCount loop. This zero
                                ' test is what skips the remaining ranks once the suited hand is
                                ' impossible.
                                If PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) > 0.0 Then              'If still possible to
                                    ' deal the hand
                                    For HandCardCount = 1 To PlayerHands(SplitPHand).Hand.Cards(CardCount)                  'Add probability for each
                                        'card that is in the hand, - for a 3 adds prob for being a trey a deuce or an ace
                                        If CurrentShoe.Suits(CardCount, ColorCount) > 0 Then
                                            'If there are still cards of the suit and color in
                                            ' the shoe, multiply the probability of getting the hand by the probability of getting the suit and color 
                                            PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) = PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) _
                                            * (CurrentShoe.Suits(CardCount, ColorCount) / CurrentShoe.CardsLeft)
                                            'want to deal the card that enables us to get the suit and color for the hand we want
                                            If InfiniteDeck = False Then                            'update the shoe
                                                ' With an infinite deck no card is removed, so each
                                                ' draw keeps the same suit probability.
                                                CurrentShoe.DealSuited(CardCount, ColorCount, 1)
                                            End If                  'update shoe if finite deck
                                        Else
                                            'if there are no cards of the suit and color we want to deal then cannot deal the hand
                                            PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) = 0.0
                                            Exit For                                        'Don't need to continue, the prob = 0
                                        End If

                                    Next HandCardCount
                                End If

                            Next CardCount                      'End checking all card-color-suit combinations


                            If PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) > 0.0 Then                       'If it's zero probability,
                                'won't need to worry about probability of getting the suit and color
                                'Multiply probability of getting hand with that suit/color by the prob of 
                                'hand with that suit and color generally
                                PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) = PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) _
                                * Me.CardProb(PUpcard, 0)

                                If PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) > 0.0 Then
                                    'divide by total to get total probability of getting a suited hand
                                    PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) = PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount) / CardProb
                                    PlayerHands(SplitPHand).HandEVs.SuitedPossible(PUpcard, ColorCount) = True  'Can be dealt
                                End If

                            End If

                            ' SumSuited is only ever added to here, so it must be zero before this
                            ' method runs.
                            PlayerHands(SplitPHand).HandEVs.SumSuited(PUpcard) = PlayerHands(SplitPHand).HandEVs.SumSuited(PUpcard) + PlayerHands(SplitPHand).HandEVs.ProbSuited(PUpcard, ColorCount)

                            ' The shoe is restored after every suit because DealSuited removed the
                            ' suited cards just drawn. This assumes CurrentShoe matched
                            ' OriginalShoe on entry.
                            CurrentShoe.Reset(OriginalShoe)                                                     'Reset shoe
                        Next ColorCount        'to original value
                    End If              'If pupcard is allowed

                Next PUpcard

            End If              ' If can split

        Next SplitPHand


    End Sub

    ''' <summary>
    ''' Returns, for upcards minUC to maxUC, the dealer's final-total probabilities (slots 0-4 for
    ''' totals 17-21) and the stand EVs for the given hand. The cache key covers the soft-17 rule,
    ''' the original shoe and the hand.
    ''' </summary>
    Public Function ComputeStandHand(ByVal hand As BJCAHandClass, _
    ByVal minUC As Integer, _
    ByVal maxUC As Integer, _
    ByVal computeAll As Boolean) As BJCAHandEVsClass

        Dim ProbBJ As Double    'Probability of dealer blackjack

        Dim DHCount As Integer
        ' This local shadows the DealerHandTotal field, so the field is reached through
        ' Me.DealerHandTotal. DealerProbs is shadowed the same way, and Me.DealerProbs is the
        ' dictionary.
        Dim DealerHandTotal As Integer
        Dim CurrentProb As Double     'Probability of dealer stands as a multiple of the divisor

        Dim DealerProbs As New BJCADealerProbsClass
        'create dealer probabilites object
        Dim key As String
        Dim TempHandEV As New BJCAHandEVsClass

        Dim DealerProb As Double
        Dim HandTotal As Integer
        Dim result As New BJCAHandEVsClass
        'temp structure used to store as dealer probabilities


        'Ensure the dealer probabilites don't change on call
        'get a key for the dealer probabilities dictionary of solutions
        key = Me.DealerProbs.GetHashKey(Me.StandOnSoft, Me.OriginalShoe, hand, If(InfiniteDeck, "Infinite", "None"))

        'Before computing the dealer probabilities to the dictionary
        'Check to see if the dictionary has the solution
        'Use the solution if so
        If (Me.DealerProbs.Contains(key) And UseDPDictionary) Then

            ' Cache hit: only the allowed upcards in range are copied. The peek adjustment below
            ' still runs on the copy.
            For HandTotal = 17 To 21                    'for each possible dealer hand total

                For usupcard = minUC To maxUC

                    If UCAllowed(usupcard) Then
                        result.DealerProbs(usupcard, HandTotal - 17) = Me.DealerProbs(key).p(usupcard, HandTotal - 17)

                    End If      'If upcard is possible

                Next usupcard

            Next HandTotal



        ElseIf hand.Total > 16 And computeAll = False And Me.SaveDPDictionary = False Then

            'Can use some of the methods in the stand EV but not all
            'Need to go through all the hands the dealer can end with

            For DealerHandTotal = hand.Total To 21      'for minimum possible total to 21
                ' On this path only dealer totals from the player's own total up to 21 are summed.
                ' The slots for lower totals stay zero, so these DealerProbs are not complete
                ' 17-21 figures. That is why this path is skipped when computeAll is set or
                ' results are being saved.
                DHCount = Me.DealerHandTotal(DealerHandTotal)         'get first hand count (total)
                Do While DHCount <> 0                           'If hand count does not point to the end of the
                    'dealer's hands
                    CurrentProb = GetHandProb(hand, DealerHands(DHCount).Hand, 0, BJHandDivisor(hand.NumCards, 1))  'get current hand's probability
                    If CurrentProb <> 0 Then

                        For usupcard = minUC To maxUC
                            ' Dividing by the upcard's numerator turns the dealer-hand probability
                            ' into one that assumes this upcard. The nonzero test keeps that
                            ' divisor away from zero.
                            If UCAllowed(usupcard) And DealerHands(DHCount).Multiplier(usupcard) <> 0 And _
                            BJHandNumerator(usupcard, hand.Cards(usupcard), 1) <> 0.0 Then            'If upcard is possible
                                '     the current dealer hand multiplier  is not zero
                                '     the result of validate hand is not zero
                                result.DealerProbs(usupcard, DealerHands(DHCount).Hand.Total - 17) = result.DealerProbs(usupcard, DealerHands(DHCount).Hand.Total - 17) _
                                + CurrentProb * DealerHands(DHCount).Multiplier(usupcard) / BJHandNumerator(usupcard, hand.Cards(usupcard), 1)


                            End If      'If upcard is possible and there are cards 

                        Next usupcard

                    End If
                    ' DealerHandTotal(total) gives the first dealer hand with that total.
                    ' NextHandTotal links the rest, and 0 ends the list.
                    DHCount = DealerHands(DHCount).NextHandTotal        'Get next hand count from next hand total
                Loop
            Next DealerHandTotal
        ElseIf Me.SaveDPDictionary Then

            'need to save the dealer probabilites
            'Compued for all usupcards and totals seperately
            For DealerHandTotal = 17 To 21 'for all possible dealer totals

                DHCount = Me.DealerHandTotal(DealerHandTotal) 'Point to hand with those cards
                Do While DHCount <> 0       'While not the end of dealer hands
                    CurrentProb = GetHandProb(hand, DealerHands(DHCount).Hand, 0, BJHandDivisor(hand.NumCards, 1))    'Get probability of 
                    'dealer hand with those numbers of cards
                    If CurrentProb <> 0 Then                'If this dealer hand is possible
                        ' Every upcard from 1 to 10 is computed here, whatever UCAllowed, minUC
                        ' and maxUC say. The saved entry is later read back by calls with other
                        ' upcard ranges.
                        For usupcard = 1 To 10        'compute for each dealer upcard

                            If Not DealerHands(DHCount).Multiplier(usupcard) = 0 And _
                            Not BJHandNumerator(usupcard, hand.Cards(usupcard), 1) = 0.0 Then                           'If upcard is possible
                                '     the current dealer hand multiplier  is not zero
                                '     the result of validate hand is not zero
                                result.DealerProbs(usupcard, DealerHands(DHCount).Hand.Total - 17) = result.DealerProbs(usupcard, DealerHands(DHCount).Hand.Total - 17) _
                                + CurrentProb * DealerHands(DHCount).Multiplier(usupcard) / BJHandNumerator(usupcard, hand.Cards(usupcard), 1)
                                'Increments probability by probability of dealing that hand
                                'multiplied by the dealer multiplier
                                'Divided by the numerator for the player values

                            End If      'If this upcard is possible
                        Next usupcard
                    End If              'If dealer hand is possible
                    DHCount = DealerHands(DHCount).NextHandTotal    'Point to next hand (with the same total)
                Loop                    'Continue until end of linked list
            Next DealerHandTotal        'Next dealer total

        Else
            'Compete all dealer probs 17 - 21.  Is the inital depreciated method
            'compute for all upcards and totals seperately

            For DealerHandTotal = 17 To 21 'for all possible dealer totals

                DHCount = Me.DealerHandTotal(DealerHandTotal) 'Point to hand with those cards
                Do While DHCount <> 0       'While not the end of dealer hands

                    CurrentProb = GetHandProb(hand, DealerHands(DHCount).Hand, 0, BJHandDivisor(hand.NumCards, 1))    'Get probability of 
                    'dealer hand with those numbers of cards
                    If CurrentProb <> 0 Then                'If this dealer hand is possible
                        For usupcard = minUC To maxUC

                            If UCAllowed(usupcard) And Not DealerHands(DHCount).Multiplier(usupcard) = 0 And _
                            Not BJHandNumerator(usupcard, hand.Cards(usupcard), 1) = 0.0 Then                           'If upcard is possible
                                '     the current dealer hand multiplier  is not zero
                                '     the result of validate hand is not zero

                                result.DealerProbs(usupcard, DealerHands(DHCount).Hand.Total - 17) = result.DealerProbs(usupcard, DealerHands(DHCount).Hand.Total - 17) _
                                + CurrentProb * DealerHands(DHCount).Multiplier(usupcard) / BJHandNumerator(usupcard, hand.Cards(usupcard), 1)
                                'Increments probability by probability of dealing that hand
                                'multiplied by the dealer multiplier
                                'and dividing by the numerator for the player values

                            End If      'If this upcard is possible
                        Next usupcard
                    End If              'If dealer hand is possible
                    DHCount = DealerHands(DHCount).NextHandTotal    'Point to next hand (with the same total)
                Loop                    'Continue until end of linked list
            Next DealerHandTotal        'Next dealer total
        End If

        'Add the dealer probabilities after adjusting for the total probability the dealer
        'has a blackjack


        If Not Me.DealerProbs.Contains(key) And Me.SaveDPDictionary = True Then


            'This will be the case where the hand for the current player is not in the dealer probabilites dictionary
            'Add the dealer probabilites to the dictionary
            'Save them for future use

            'The values need to be temporarily in a storage location
            'Because once the dealer probabilities object has been applied to the 
            'dictionary, any changes in it are reflected in the dictionary

            'Save this dealer probabilities to the storage dictionary
            For usupcard = 1 To 10
                ' The cached entry is filled from result before the peek adjustment below
                ' changes result. The dictionary therefore holds unadjusted probabilities,
                ' and the cache-hit path re-applies the adjustment on every use. Moving this save
                ' below the adjustment would apply it twice to cached hands.
                For HandTotal = 17 To 21
                    DealerProbs.p(usupcard, HandTotal - 17) = result.DealerProbs(usupcard, HandTotal - 17)
                Next
            Next

            'the dealer probabilities dictionary to store individual dealer probabilities
            Me.DealerProbs.Add(key, DealerProbs)

        End If

        For usupcard = minUC To maxUC           'Adjusts the probabilities for each upcard
            DealerProb = result.DealerProbs(usupcard, 0) _
            + result.DealerProbs(usupcard, 1) _
            + result.DealerProbs(usupcard, 2) _
            + result.DealerProbs(usupcard, 3) _
            + result.DealerProbs(usupcard, 4)
            'create the temp variable dealerprob
            'store in temp dealer probs. do not change value stored in dictionary dealer probabilities


            'if a 21 player hand, must adjust the probability for ace and 10 
            'upcards when the dealer is not able to check
            If UCAllowed(usupcard) And (DealerProb > 0.0 Or _
            (computeAll = False And Not hand.Total = 21)) Then 'Only consider if nonzero prob
                'of dealer making a standing hand

                If usupcard = 1 Then
                    ProbBJ = BJHandNumerator(10, hand.Cards(10), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                    If CheckAce = True Then
                        result.DealerProbs(usupcard, 0) = result.DealerProbs(usupcard, 0) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 1) = result.DealerProbs(usupcard, 1) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 2) = result.DealerProbs(usupcard, 2) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 3) = result.DealerProbs(usupcard, 3) _
                        / (1 - ProbBJ)
                        ' Conditions on the dealer not having blackjack. Dealer blackjacks sit in
                        ' the total-21 slot, so ProbBJ is taken out of slot 4 only, and then every
                        ' slot is divided by 1 - ProbBJ. Example: ProbBJ = 0.3, P(21) = 0.4 and
                        ' P(17) = 0.14 give (0.4 - 0.3) / 0.7 ≈ 0.143 and 0.14 / 0.7 = 0.2.
                        result.DealerProbs(usupcard, 4) = (result.DealerProbs(usupcard, 4) - ProbBJ) _
                        / (1 - ProbBJ)
                    End If          'If check ace only
                    'For upcard ace, recalculate probabilites if dealer checks for blackjack 

                ElseIf usupcard = 10 Then
                    ProbBJ = BJHandNumerator(1, hand.Cards(1), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                    If CheckTen = True Then
                        result.DealerProbs(usupcard, 0) = result.DealerProbs(usupcard, 0) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 1) = result.DealerProbs(usupcard, 1) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 2) = result.DealerProbs(usupcard, 2) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 3) = result.DealerProbs(usupcard, 3) _
                        / (1 - ProbBJ)
                        result.DealerProbs(usupcard, 4) = (result.DealerProbs(usupcard, 4) - ProbBJ) _
                        / (1 - ProbBJ)
                    End If          'If check ten only
                    'For upcard ten, recalculate probabilities if dealer checks for blackjack 
                    '     Calculations are similar to for upcard ace
                Else
                    ProbBJ = 0
                End If              'Only make recalculations for upcard ace or ten
                ' ProbBJ is passed on only when the player has 21 and the dealer does not peek on
                ' this upcard. In every other case the dealer blackjack has already been removed
                ' above, or the player's total cannot tie it.
                If Not (hand.Total = 21 And (((usupcard = 1 And CheckAce = False) Or _
                (usupcard = 10 And CheckTen = False)))) Then ProbBJ = 0.0

                TempHandEV.Empty()              'Clear the hand object
                TempHandEV = GetHandEV(hand.Total, result, usupcard, ProbBJ)
                result.StandEV(usupcard) = TempHandEV.StandEV(usupcard)
                result.StandPushEV(usupcard) = TempHandEV.StandPushEV(usupcard)
                result.BJStandEV(usupcard) = TempHandEV.BJStandEV(usupcard)

            End If  'If upcard is allowed and there is nonzero prob of getting the dealer hand

        Next usupcard

        Return result

    End Function

    Private Sub ComputeStand()

        'Computes the stand EV of each player hand

        Dim PHand As Integer              'Which PlayerHand are we working on
        Dim tempStandEV As New BJCAHandEVsClass
        For PHand = 1 To NumPHands

            ' Hands of one card are skipped because a stand EV needs at least two cards.
            If PlayerHands(PHand).Hand.NumCards > 1 Then
                ' computeAll is True, so every hand gets complete 17-21 dealer probabilities.
                ' These are stored with the stand EVs for later use.
                tempStandEV = ComputeStandHand(PlayerHands(PHand).Hand, _
                                        1, 10, True)
                'Add values to playerhands object
                For usupcard = 1 To 10
                    If UCAllowed(usupcard) Then
                        PlayerHands(PHand).HandEVs.StandEV(usupcard) = tempStandEV.StandEV(usupcard)
                        PlayerHands(PHand).HandEVs.StandPushEV(usupcard) = tempStandEV.StandPushEV(usupcard)
                        PlayerHands(PHand).HandEVs.BJStandEV(usupcard) = tempStandEV.BJStandEV(usupcard)
                        ' save off standev dealerprobs
                        PlayerHands(PHand).HandEVs.DealerProbs(usupcard, 0) = tempStandEV.DealerProbs(usupcard, 0)
                        PlayerHands(PHand).HandEVs.DealerProbs(usupcard, 1) = tempStandEV.DealerProbs(usupcard, 1)
                        PlayerHands(PHand).HandEVs.DealerProbs(usupcard, 2) = tempStandEV.DealerProbs(usupcard, 2)
                        PlayerHands(PHand).HandEVs.DealerProbs(usupcard, 3) = tempStandEV.DealerProbs(usupcard, 3)
                        PlayerHands(PHand).HandEVs.DealerProbs(usupcard, 4) = tempStandEV.DealerProbs(usupcard, 4)
                    End If
                Next usupcard
            End If

        Next PHand
    End Sub

    ''' <summary>
    ''' Builds the EV of a two-card blackjack against one upcard. postSplit only matters when the
    ''' dealer peeks on that upcard.
    ''' </summary>
    Private Function ComputeBlackjackHand(ByVal hand As BJCAHandClass, ByVal upcard As Integer, _
      ByVal postSplit As Boolean) As BJCAHandEVsClass
        Dim BJProb As Double
        Dim FracBJ As Double
        ComputeBlackjackHand = New BJCAHandEVsClass

        If UCAllowed(upcard) Then
            'If this is a blackjack,
            'compute expected value and pass back as if stand

            If BJBonuses.SpecificTen And BJBonuses.PayoffGeneralBJ <> 0 Then
                ' FracBJ is the share of blackjacks that earn PayoffGeneralBJ instead of BJPays.
                ' It is zero when the bonus rule is off or its payoff is 0.
                FracBJ = BJBonuses.SpecificTenFraction : Else : FracBJ = 0
            End If

            'If Upcard=Ace or 10 and BJPays=PayoffGeneralBJ then still need to push to check for the
            'potential loss when dealer checks

            If upcard = 1 And CheckAce = False Then                 'If upcard is ace and dealer 
                'doesn't look for blackjacks on this upcard
                BJProb = BJHandNumerator(10, hand.Cards(10), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                ' Without a peek, a player blackjack wins BJPays unless the dealer also has
                ' blackjack, which pays the tie payoff PDTies(22). Example: BJPays = 1.5, BJProb =
                ' 0.3 and PDTies(22) = 0 give 1.5 * 0.7 = 1.05.
                ComputeBlackjackHand.StandEV(upcard) = BJPays * (1 - BJProb) + PDTies(22) * BJProb
                If BJBonuses.HandContinues Then
                    ComputeBlackjackHand.StandEV(upcard) = ComputeBlackjackHand.StandEV(upcard) * (1 - FracBJ) + _
                     (BJBonuses.PayoffGeneralBJ * (1 - BJProb) + PDTies(22) * BJProb) * FracBJ
                    If PDTies(22) = 0 Then : ComputeBlackjackHand.StandPushEV(upcard) = BJProb
                    Else : ComputeBlackjackHand.StandPushEV(upcard) = 0
                    End If
                Else
                    ComputeBlackjackHand.StandEV(upcard) = ComputeBlackjackHand.StandEV(upcard) * (1 - FracBJ) + BJBonuses.PayoffGeneralBJ * FracBJ
                    ' The bonus share (FracBJ) is paid outright, so only the rest of the bet can
                    ' push against a dealer blackjack.
                    If PDTies(22) = 0 Then : ComputeBlackjackHand.StandPushEV(upcard) = BJProb * (1 - FracBJ)
                    Else : ComputeBlackjackHand.StandPushEV(upcard) = 0
                    End If
                End If
            ElseIf upcard = 10 And CheckTen = False Then            'If upcard is ten and dealer 
                'doesn't look for blackjacks on this upcard
                BJProb = BJHandNumerator(1, hand.Cards(1), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                ComputeBlackjackHand.StandEV(upcard) = BJPays * (1 - BJProb) + PDTies(22) * BJProb
                If BJBonuses.HandContinues Then
                    ComputeBlackjackHand.StandEV(upcard) = ComputeBlackjackHand.StandEV(upcard) * (1 - FracBJ) + _
                     (BJBonuses.PayoffGeneralBJ * (1 - BJProb) + PDTies(22) * BJProb) * FracBJ
                    If PDTies(22) = 0 Then : ComputeBlackjackHand.StandPushEV(upcard) = BJProb
                    Else : ComputeBlackjackHand.StandPushEV(upcard) = 0
                    End If
                Else
                    ComputeBlackjackHand.StandEV(upcard) = ComputeBlackjackHand.StandEV(upcard) * (1 - FracBJ) + BJBonuses.PayoffGeneralBJ * FracBJ
                    If PDTies(22) = 0 Then : ComputeBlackjackHand.StandPushEV(upcard) = BJProb * (1 - FracBJ)
                    Else : ComputeBlackjackHand.StandPushEV(upcard) = 0
                    End If
                End If
            ElseIf ((Not upcard = 1) And Not upcard = 10) Or postSplit = True Then
                'Upcard is neither ace nor ten
                'Also for postsplitplayerhand
                ComputeBlackjackHand.StandEV(upcard) = BJPays * (1 - FracBJ) + BJBonuses.PayoffGeneralBJ * FracBJ
                ' Either the upcard cannot make a dealer blackjack or the dealer has peeked
                ' (post-split), so a blackjack here never pushes.
                ComputeBlackjackHand.StandPushEV(upcard) = 0
            Else
                'if the check is done, set stand ev for upcard to pays
                'compute bjEV as a push
                If upcard = 1 Then
                    BJProb = BJHandNumerator(10, hand.Cards(10), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                Else
                    BJProb = BJHandNumerator(1, hand.Cards(1), 1) / BJHandDivisor(hand.NumCards + 1, 1)
                End If

                ' The dealer has peeked and has no blackjack, so the player's blackjack is paid in
                ' full. BJStandEV holds the result for the case where the dealer does have
                ' blackjack.
                ComputeBlackjackHand.StandEV(upcard) = BJPays * (1 - FracBJ) + BJBonuses.PayoffGeneralBJ * FracBJ
                If BJBonuses.HandContinues Then
                    ' When the hand continues, the bonus share also meets the dealer's blackjack,
                    ' so the tie payoff applies to the whole bet.
                    ComputeBlackjackHand.BJStandEV(upcard) = PDTies(22)
                    If PDTies(22) = 0 Then : ComputeBlackjackHand.StandPushEV(upcard) = BJProb
                    Else : ComputeBlackjackHand.StandPushEV(upcard) = 0
                    End If
                Else
                    ComputeBlackjackHand.BJStandEV(upcard) = PDTies(22) * (1 - FracBJ) + BJBonuses.PayoffGeneralBJ * FracBJ
                    ComputeBlackjackHand.StandPushEV(upcard) = 0
                End If

            End If

        End If

    End Function

    Private Sub ComputeBlackjack()
        'Deals an ace and a ten, computes the expected value of the blackjack
        'and replaces the stand EVs of the matching player hand

        Dim PUpcard As Integer
        Dim UseHand As Integer

        Dim tempHandEV As New BJCAHandEVsClass
        ' Each card is dealt only if the shoe can still supply it, so the hand is never built from
        ' an exhausted rank.
        If CardProb(1, 0) > 0 Then
            DealPCard(1)
            If CardProb(10, 0) > 0 Then
                ' The ace is dealt first and the ten second, and they are undealt in reverse
                ' order. CurrentPHand is then the two-card blackjack that FindPlayerHand looks up.
                DealPCard(10)
                UseHand = FindPlayerHand(CurrentPHand)

                If UseHand > 0 Then
                    For PUpcard = 1 To 10
                        If UCAllowed(PUpcard) = True And CardProb(PUpcard, 0) > 0 Then
                            tempHandEV = ComputeBlackjackHand(CurrentPHand, PUpcard, False)
                            PlayerHands(UseHand).HandEVs.StandEV(PUpcard) = tempHandEV.StandEV(PUpcard)
                            PlayerHands(UseHand).HandEVs.StandPushEV(PUpcard) = tempHandEV.StandPushEV(PUpcard)
                            ' These writes overwrite the stand EVs that ComputeStand stores for
                            ' the same hand. This method must therefore run after ComputeStand.
                            PlayerHands(UseHand).HandEVs.BJStandEV(PUpcard) = tempHandEV.BJStandEV(PUpcard)

                        End If
                    Next PUpcard

                End If

                UndealPCard(10)
            End If
            UndealPCard(1)
        End If

    End Sub

End Class
