Option Strict Off
Option Explicit On

Partial Public Class BJCA

    ''' <summary>
    ''' Read by ApplyBonusRulesPreSuited; when False that method neither resets the shoe nor changes
    ''' any hand EV.
    ''' </summary>
    Public BonusRuleOn As Boolean
    'this variable indicates whether or not we are using bonus ruls
    'in a given run

	Public BonusRulesList As BJCABonusRulesListClass 'ruleslist has L()



    ''' <summary>
    ''' Builds and returns a new BJCAHandEVsClass for the single upcard index passed and only reads
    ''' pHand; the caller copies StandEV, BJStandEV, StandPushEV and BonusEV for that upcard back
    ''' into the hand. Upcards 1 and 10 are the only ones given dealer-blackjack handling. bjprob is
    ''' read only on branches reached with those two upcards. postSplit decides which rules may
    ''' match and also lets a split two-card 21 be scored like any other hand.
    ''' </summary>
    Private Function ApplyBonusRulesNonSuitedHand(ByVal pHand As BJCAPlayerHandClass, ByVal upcard As Integer, ByVal bjprob As Double, ByVal postSplit As Boolean, ByVal postDouble As Boolean) As BJCAHandEVsClass
        ' This subroutine assumes the hand passed to it to be nonsuited and adjusts 
        ' the stand EVs of the player hand that is passed to account for bonus rules (if any)
        ' hold hand numbers to 1-based upcard position
        ' it is currently possible to have a "no rule" pre-split hand in the list (if no suited bonus applies), so check it first

        Dim bonusHandResults As New BJCAHandEVsClass

        ' Stays True when the hand is an unsplit blackjack, because the whole rule block is then
        ' skipped, or when no enabled rule matches; in both cases the final step returns the
        ' hand's own stand and push EVs.
        Dim noRuleYet As Boolean = True

        ' bonusHandResults contains reset DOUBLE outcome and EV variables

        'if playerhands(i).BJ then the only bonus that can apply is the general BJ bonus.
        'adjust playerhands.standev() if such a bonus applies.
        Dim stayResult As Double
        Dim j As Integer

        ' stayResult below recovers the loss chance. If StandEV holds W - L and StandPushEV holds
        ' P, with W + L + P = 1, then 1 - (W - L) - P = 2L, so halving it gives L. For W 0.40, L
        ' 0.45, P 0.15: StandEV is -0.05 and (1 + 0.05 - 0.15) / 2 = 0.45.
        If (pHand.Hand.IsBJ() = False) Or (postSplit = True) Then
            ' if split and BJ, it should be considered a normal hand.
            stayResult = (1 - pHand.HandEVs.StandEV(upcard) - pHand.HandEVs.StandPushEV(upcard)) / 2
            ' this is the EV the player can expect to gain from this hand
            ' assuming the dealer makes his standard error
            Dim CheckStandEV As Double
            Dim standEV1 As Double 'win-lose-push
            Dim stand1Push As Double

            ' Adding L back to W - L leaves W, which is 0.40 in the example. Every branch below
            ' that needs the plain stand EV rebuilds it as standEV1 - stayResult, while MustWin
            ' rules scale only standEV1.
            standEV1 = pHand.HandEVs.StandEV(upcard) + stayResult
            ' Most branches copy this into StandPushEV unchanged. Flat non-zero payoffs in the
            ' first two upcard branches leave StandPushEV unwritten, and in the checked two-card
            ' branch they set it to 0.
            stand1Push = pHand.HandEVs.StandPushEV(upcard)
            'that's what it'll be if neither bonus or general bj bonus
            'applies
            Dim ruleMatches As Boolean
            ' Enabled rules are tested in list order. Because the result object is emptied at
            ' every match, a later matching rule replaces the values of an earlier one instead of
            ' adding to them.
            For j = 0 To BonusRulesList.NumRules - 1
                If BonusRulesList.L(j).RuleOn Then
                    ' Reset for each rule so that a match found for an earlier rule cannot carry
                    ' into this rule's payout.
                    ruleMatches = False
                    ' An unsplit hand can only match rules flagged PreSplit, and a split hand only
                    ' rules flagged PostSplit. A rule with both flags applies either way; a rule
                    ' with neither never matches.
                    If (BonusRulesList.L(j).PreSplit And (postSplit = False)) Or (BonusRulesList.L(j).PostSplit And postSplit = True) Then
                        'If postSplit=false, bonus can only pay on prespit hands, true, postsplits
                        'the truth table is established to handle this; when a hand is post-split
                        '.PreSplit=False (assuring a match when post split is being evaluated) and
                        'neg.presplt=true (i.e. we are not in a postsplit check, but .prespit=false,
                        'meaning we must be in a postsplit check
                        If BonusRulesList.L(j).UseSpecificHand Then
                            ' ExactMatch chooses between the SameAs and Includes comparisons of
                            ' pHand.Hand against the rule's stored Hand. A UseSpecificHand rule
                            ' never reaches the total, soft and card-count tests.
                            If ((BonusRulesList.L(j).ExactMatch And pHand.Hand.SameAs(BonusRulesList.L(j).Hand)) Or ((BonusRulesList.L(j).ExactMatch = False) And pHand.Hand.Includes(BonusRulesList.L(j).Hand))) Then ruleMatches = True
                        Else  'use all qualifying hands
                            ' Three tests must all pass. Total: it must be equal, or the rule's
                            ' total is 0, which matches any total. Hard/soft: ignored unless
                            ' HardSoftOnly, in which case the rule hand's Soft flag must equal the
                            ' player's. Card count: a rule count of 0 matches any count; otherwise
                            ' the counts must be equal, or the hand may have fewer cards with
                            ' OrLess or more with OrMore. Example: total 21, HardSoftOnly off, 3
                            ' cards, OrMore matches 21s of three or more cards but not a two-card
                            ' 21.
                            If ((pHand.Hand.Total = BonusRulesList.L(j).Hand.Total) Or (BonusRulesList.L(j).Hand.Total = 0)) AndAlso ((BonusRulesList.L(j).HardSoftOnly = False) Or ((BonusRulesList.L(j).HardSoftOnly = True) And (BonusRulesList.L(j).Hand.Soft = False) And (pHand.Hand.Soft = False)) Or ((BonusRulesList.L(j).HardSoftOnly = True) And (BonusRulesList.L(j).Hand.Soft = True) And (pHand.Hand.Soft = True))) AndAlso ((BonusRulesList.L(j).Hand.NumCards = 0) Or (BonusRulesList.L(j).Hand.NumCards = pHand.Hand.NumCards) Or ((BonusRulesList.L(j).OrLess) And (pHand.Hand.NumCards <= BonusRulesList.L(j).Hand.NumCards)) Or ((BonusRulesList.L(j).OrMore) And (pHand.Hand.NumCards >= BonusRulesList.L(j).Hand.NumCards))) Then ruleMatches = True
                        End If
                    End If
                    If ruleMatches = True Then
                        ' Clearing noRuleYet stops the fallback after the loop from overwriting
                        ' this rule's values. Emptying the results gives each matching rule a
                        ' clean start.
                        noRuleYet = False
                        bonusHandResults.Empty()

                        ' CheckStandEV is the player's outcome if the dealer holds blackjack. It
                        ' is the rule's PayoffGeneralBJ when the rule covers this ace or ten
                        ' upcard through BJAUp or BJTUp. Otherwise it is +1 for a 21 under
                        ' P21AutoWin, and -1 in every other case.
                        If ((upcard = 1) And BonusRulesList.L(j).BJAUp) Or ((upcard = 10) And BonusRulesList.L(j).BJTUp) Then
                            CheckStandEV = BonusRulesList.L(j).PayoffGeneralBJ
                        Else
                            ' Only reached when the rule does not cover this upcard for blackjack,
                            ' so a PayoffGeneralBJ always takes precedence over the P21AutoWin
                            ' result.
                            If pHand.Hand.Total = 21 And P21AutoWin Then 'uses p21autowin
                                CheckStandEV = 1
                            Else
                                CheckStandEV = -1
                            End If
                        End If


                        ' Branch 1 covers any upcard other than 1 and 10, plus an ace or ten
                        ' upcard that the dealer checks (CheckAce or CheckTen) when the hand has
                        ' more than two cards or is post-split. bjprob and CheckStandEV are not
                        ' read anywhere in this branch. VB's And binds tighter than Or, so the two
                        ' leading Not terms group together.
                        If (Not (upcard = 1)) And (Not (upcard = 10)) Or ((upcard = 1) And (CheckAce = True) And ((Not (pHand.Hand.NumCards <= 2)) Or (postSplit))) Or ((upcard = 10) And (CheckTen = True) And ((Not (pHand.Hand.NumCards <= 2)) Or (postSplit))) Then
                            'if not bj upcard; or bj upcard and must check; there is no adjustment for bonus payouts for a q. bj

                            If (Not BonusRulesList.L(j).MustWin) And (Not BonusRulesList.L(j).HandContinues) Then
                                'handle gen.payoff =0, ucpayoff=0
                                If BonusRulesList.L(j).PayoffGeneral = 0 And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0))) Then
                                    ' Flat-payoff rule, with neither MustWin nor HandContinues
                                    ' set. When it has no general payoff and no positive upcard
                                    ' payoff for this upcard, the original W - L and push are
                                    ' kept.
                                    bonusHandResults.StandEV(upcard) = standEV1 - stayResult 'winx - l
                                    bonusHandResults.StandPushEV(upcard) = stand1Push
                                Else
                                    ' PayoffUCGeneral is used in place of PayoffGeneral only when
                                    ' the rule's Upcard equals this upcard and the amount is
                                    ' positive. The payout replaces StandEV outright: a payoff of
                                    ' 2 gives StandEV 2 whatever W and L are.
                                    If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                        bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral
                                    Else
                                        bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffGeneral
                                    End If
                                End If
                            Else
                                ' HandContinues rules keep StandEV at W - L and record the payout
                                ' separately in BonusEV, so the bonus is not merged into the
                                ' hand's win/loss result.
                                If BonusRulesList.L(j).HandContinues Then
                                    If BonusRulesList.L(j).PayoffGeneral = 0 And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0))) Then
                                        bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                        bonusHandResults.StandPushEV(upcard) = stand1Push
                                    Else
                                        If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                            bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                            ' BonusEV holds the upcard payout as given; it is not
                                            ' multiplied by any win chance.
                                            bonusHandResults.BonusEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral
                                            bonusHandResults.StandPushEV(upcard) = stand1Push
                                        Else
                                            bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                            bonusHandResults.BonusEV(upcard) = BonusRulesList.L(j).PayoffGeneral
                                            bonusHandResults.StandPushEV(upcard) = stand1Push
                                        End If
                                    End If
                                Else
                                    ' The remaining case is MustWin. The push value is kept, and
                                    ' the payout multiplies only the win chance.
                                    bonusHandResults.StandPushEV(upcard) = stand1Push

                                    If BonusRulesList.L(j).PayoffGeneral = 0 And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0))) Then
                                        bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                    Else
                                        If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                            ' MustWin scaling is payoff × W - L. With
                                            ' PayoffUCGeneral 2, W 0.40 and L 0.45: 2 × 0.40 -
                                            ' 0.45 = 0.35, against an unadjusted -0.05.
                                            bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral * (standEV1) - stayResult
                                        Else
                                            ' Same scaling with PayoffGeneral when no positive
                                            ' upcard-specific amount applies to this upcard.
                                            bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffGeneral * (standEV1) - stayResult
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Branch 2 covers an ace or ten upcard that the dealer does not check.
                            ' Flat and HandContinues values mix in bjprob, the blackjack chance
                            ' supplied by the caller, together with CheckStandEV. Every path in
                            ' this branch stores CheckStandEV in BJStandEV.
                            If (((upcard = 1) And (CheckAce = False)) Or ((upcard = 10) And (CheckTen = False))) Then
                                '(bjprob*bjpayoff) and (1-bjprob)*(payoff) [expected payoff if not bj]
                                If Not BonusRulesList.L(j).MustWin And Not BonusRulesList.L(j).HandContinues Then
                                    If ((BonusRulesList.L(j).PayoffGeneral = 0) And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)))) Then
                                        ' With no payoff, W - L gains bjprob × (1 + CheckStandEV).
                                        ' With CheckStandEV -1 it gains nothing; with +1 it gains
                                        ' 2 × bjprob. Example: W - L -0.05, bjprob 0.3,
                                        ' CheckStandEV 1 gives -0.05 + 0.3 + 0.3 = 0.55.
                                        bonusHandResults.StandEV(upcard) = standEV1 - stayResult + bjprob + (bjprob * CheckStandEV)
                                        bonusHandResults.StandPushEV(upcard) = stand1Push
                                        bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                    Else
                                        If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                            ' The payout is weighted by the (1 - bjprob) share and
                                            ' CheckStandEV by bjprob. For payoff 2, bjprob 0.3 and
                                            ' CheckStandEV -1: 0.7 × 2 - 0.3 = 1.1. StandPushEV is
                                            ' not written here.
                                            bonusHandResults.StandEV(upcard) = (1 - bjprob) * BonusRulesList.L(j).PayoffUCGeneral + bjprob * CheckStandEV
                                            bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                        Else
                                            ' Same weighting with PayoffGeneral when the
                                            ' upcard-specific amount does not apply.
                                            bonusHandResults.StandEV(upcard) = (1 - bjprob) * BonusRulesList.L(j).PayoffGeneral + bjprob * CheckStandEV
                                            bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                        End If
                                    End If
                                Else
                                    If BonusRulesList.L(j).HandContinues Then
                                        If ((BonusRulesList.L(j).PayoffGeneral = 0) And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)))) Then
                                            ' HandContinues uses the same stand formula as the
                                            ' no-payoff flat case above in every sub-case. The
                                            ' payout goes to BonusEV with no bjprob weighting.
                                            bonusHandResults.StandEV(upcard) = standEV1 - stayResult + bjprob + (bjprob * CheckStandEV)
                                            bonusHandResults.StandPushEV(upcard) = stand1Push
                                            bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                        Else
                                            If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                                bonusHandResults.StandEV(upcard) = standEV1 - stayResult + bjprob + (bjprob * CheckStandEV)
                                                bonusHandResults.BonusEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral
                                                bonusHandResults.StandPushEV(upcard) = stand1Push
                                                bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                            Else
                                                bonusHandResults.StandEV(upcard) = standEV1 - stayResult + bjprob + (bjprob * CheckStandEV)
                                                bonusHandResults.BonusEV(upcard) = BonusRulesList.L(j).PayoffGeneral
                                                bonusHandResults.StandPushEV(upcard) = stand1Push
                                                bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                            End If
                                        End If
                                    Else
                                        ' MustWin with an unchecked upcard still records
                                        ' BJStandEV. StandEV uses the branch 1 formula payoff × W
                                        ' - L, with no bjprob term.
                                        bonusHandResults.StandPushEV(upcard) = stand1Push
                                        bonusHandResults.BJStandEV(upcard) = CheckStandEV

                                        If ((BonusRulesList.L(j).PayoffGeneral = 0) And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)))) Then
                                            bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                        Else
                                            If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                                bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral * standEV1 - stayResult
                                            Else
                                                bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffGeneral * standEV1 - stayResult
                                            End If
                                        End If
                                    End If
                                End If
                            Else 'qbj upcard, hand=1.0
                                'upcard is bj, hand checked, bonus must be checked, treat as noBJ payouts

                                If Not BonusRulesList.L(j).MustWin And Not BonusRulesList.L(j).HandContinues Then
                                    ' Branch 3 covers a checked ace or ten upcard with an unsplit
                                    ' hand of at most two cards. A no-payoff flat rule keeps W - L
                                    ' and push, and BJStandEV still receives CheckStandEV.
                                    If ((BonusRulesList.L(j).PayoffGeneral = 0) And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)))) Then
                                        bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                        bonusHandResults.StandPushEV(upcard) = stand1Push
                                        bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                    Else
                                        If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                            ' A flat payout replaces StandEV and sets StandPushEV
                                            ' to 0. In branch 1 the matching case leaves the push
                                            ' unwritten.
                                            bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral
                                            bonusHandResults.StandPushEV(upcard) = 0
                                            bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                        Else
                                            ' PayoffGeneral is used when the rule's Upcard differs
                                            ' from this upcard or its PayoffUCGeneral is not
                                            ' positive.
                                            bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffGeneral
                                            bonusHandResults.StandPushEV(upcard) = 0
                                            bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                        End If
                                    End If
                                Else
                                    ' HandContinues and MustWin below use the branch 1 formulas
                                    ' and also store CheckStandEV in BJStandEV.
                                    If BonusRulesList.L(j).HandContinues Then
                                        If ((BonusRulesList.L(j).PayoffGeneral = 0) And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)))) Then
                                            bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                            bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                            bonusHandResults.StandPushEV(upcard) = stand1Push
                                        Else
                                            If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                                bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                                bonusHandResults.BonusEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral
                                                bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                                bonusHandResults.StandPushEV(upcard) = stand1Push
                                            Else
                                                ' The general payout is kept apart in BonusEV, and
                                                ' StandEV stays at W - L.
                                                bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                                bonusHandResults.BonusEV(upcard) = BonusRulesList.L(j).PayoffGeneral
                                                bonusHandResults.BJStandEV(upcard) = CheckStandEV
                                                bonusHandResults.StandPushEV(upcard) = stand1Push
                                            End If
                                        End If
                                    Else
                                        ' MustWin here keeps the push and records BJStandEV before
                                        ' scaling the win chance.
                                        bonusHandResults.StandPushEV(upcard) = stand1Push
                                        bonusHandResults.BJStandEV(upcard) = CheckStandEV

                                        If ((BonusRulesList.L(j).PayoffGeneral = 0) And (Not ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)))) Then
                                            bonusHandResults.StandEV(upcard) = standEV1 - stayResult
                                        Else
                                            If ((BonusRulesList.L(j).Upcard = upcard) And (BonusRulesList.L(j).PayoffUCGeneral > 0)) Then
                                                bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffUCGeneral * standEV1 - stayResult
                                            Else
                                                ' payoff × W - L, for example 3 × 0.40 - 0.45 =
                                                ' 0.75.
                                                bonusHandResults.StandEV(upcard) = BonusRulesList.L(j).PayoffGeneral * standEV1 - stayResult
                                            End If
                                        End If
                                    End If
                                End If
                            End If 'ordinary upcard with no bj check or upcard with bj check
                        End If 'end check for nobonus on upcard bj condition
                    End If 'end successfulbetcheck
                End If
            Next j
            ' Runs after the scan whether or not a rule matched, but never for an unsplit natural.
            ' A BJStandEV of exactly -1 on a 21 under P21AutoWin becomes 1; any other value, such
            ' as a PayoffGeneralBJ, is left as is.
            If pHand.Hand.Total = 21 And P21AutoWin = True Then
                If bonusHandResults.BJStandEV(upcard) = -1 Then
                    bonusHandResults.BJStandEV(upcard) = 1
                End If
            End If
        End If ' playerhand is bj but not post split
        ' For an unsplit natural or a hand with no matching rule, only StandEV and StandPushEV are
        ' copied from the hand. BJStandEV and BonusEV keep whatever the new result object holds,
        ' and the caller writes those back as well.
        If noRuleYet Then 'if no rule was applicable
            'playerhands().standev() will be changed by calling subs
            'based on bjhandprob etc.
            bonusHandResults.StandEV(upcard) = pHand.HandEVs.StandEV(upcard)
            bonusHandResults.StandPushEV(upcard) = pHand.HandEVs.StandPushEV(upcard)
        End If
        Return bonusHandResults


    End Function

    ''' <summary>
    ''' Rewrites PlayerHands' EVs in place. Each call reads the StandEV and push it later
    ''' overwrites, so running it again on the same EVs would recompute from already adjusted
    ''' values; for example, a MustWin multiplier would be applied a second time.
    ''' </summary>
    Private Sub ApplyBonusRulesPreSuited()
        ' This subroutine adjusts the pre-split stand EVs of the pHand 
        ' to account for bonus rules (if anys)

        Dim handprob As Double
        Dim i As Integer

        ' Each call's returned object replaces this one, and only the upcard j entries are read
        ' back from it.
        Dim res As New BJCAHandEVsClass

        ' CurrentShoe is restored from OriginalShoe before any hand is processed.
        If BonusRuleOn = True Then
            CurrentShoe.Reset(OriginalShoe)
            ' PlayerHands is indexed from 1 to NumPHands.
            For i = 1 To NumPHands
                ' Single-card hands and blackjacks are skipped here, so their EVs keep their
                ' earlier values.
                If (PlayerHands(i).Hand.NumCards > 1) And (PlayerHands(i).Hand.IsBJ = False) Then
                    ' We are not collecting data for 2-card player hands as they would invariably have to
                    ' be marked "nobetlim", thus unaffecting the value of given shoe composition.  Though
                    ' we want data for 3-or-more-card player hands, we will not accumulate data for complete
                    ' blackjacks as we assume, for present accuracy, the action is the same regardless
                    ' of whether the player has a complete blackjack mixed with other suits or
                    ' couldn't get the payoff because it was mixed with other suits

                    'now perform the process of storing and marking probablities
                    Dim j As Integer
                    ' j is the upcard index from 1 to 10. An upcard is processed only when
                    ' UCAllowed(j) is set and CardProb(j, 0) is positive; any other upcard keeps
                    ' the hand's existing EVs.
                    For j = 1 To 10
                        'changes to BJhandprob(j) should zero all associated values:
                        'bjhandnumerator(m,pstuff,j), bjhandnumerator(m,tenstuff,j), and
                        'bjhandnumerator(m,ace stuff,j), bjhandDivisor(m,j)
                        ' Note: PlayerHandProbList contains information about
                        'the probability of getting a given player hand
                        'BJhandprob contain information about the possibility
                        'of getting a bj when a qbj upcard dealt
                        If UCAllowed(j) Then
                            If CardProb(j, 0) > 0 Then

                                'the below code only applies here, but for outcomecardoption = allcards
                                    'and UC of 1 or 10 and those values are allowed in .outcardprob() %, 
                                    'tableprobindicator is set to True and TableProb is substituted for
                                    'BJhandprob() when a table value is available, otherwise BJhandprob()
                                    'set; otherwise BJhandprob is always used
                                If j = 1 Then
                                    ' With an ace up, the value is BJHandNumerator keyed by card
                                    ' 10, the number of tens in the player's hand and last index
                                    ' 1, divided by BJHandDivisor keyed by the player's card count
                                    ' plus one.
                                    handprob = BJHandNumerator(10, PlayerHands(i).Hand.Cards(10), 1) / BJHandDivisor(PlayerHands(i).Hand.NumCards + 1, 1) 'only adj. if uc
                                Else
                                    If j = 10 Then
                                        ' With a ten up the roles are swapped: the numerator is
                                        ' keyed by card 1 and the player's ace count, over the
                                        ' same divisor.
                                        handprob = BJHandNumerator(1, PlayerHands(i).Hand.Cards(1), 1) / BJHandDivisor(PlayerHands(i).Hand.NumCards + 1, 1)
                                    Else
                                        ' ApplyBonusRulesNonSuitedHand reads bjprob only on its
                                        ' ace and ten upcard branches, so this value never reaches
                                        ' a result.
                                        handprob = 1 'not used
                                    End If
                                End If

                                res.Empty()
                                ' postSplit False restricts matching to rules flagged PreSplit.
                                res = ApplyBonusRulesNonSuitedHand(PlayerHands(i), j, handprob, False, False) 'false, no post split, 5/5
                                'that engaged, test if the target hand is eligible for bonus payoff, setting standev by default as is, if
                                '0 or if the bonus doesnt apply
                                PlayerHands(i).HandEVs.StandEV(j) = res.StandEV(j)
                                ' A fresh result that went through no BJStandEV or BonusEV write
                                ' still overwrites these two fields here.
                                PlayerHands(i).HandEVs.BJStandEV(j) = res.BJStandEV(j)
                                PlayerHands(i).HandEVs.StandPushEV(j) = res.StandPushEV(j)
                                PlayerHands(i).HandEVs.BonusEV(j) = res.BonusEV(j)

                            End If
                        End If
                    Next j
                End If  '  If (playerhands(i).numcards > 1) And (Not (playerhands(i).BJ)) Then
            Next i
        End If  '  If BonusRuleOn = True Then
    End Sub

    ''' <summary>
    ''' Evaluates the rule at index rule for suit indices 0 to 3 and returns a new
    ''' BJCASuitedBonusEVClass indexed by upcard and suit; pHand is passed ByRef but only read. If
    ''' the hand is a blackjack, or the rule is off or not Suited, nothing is written to the
    ''' returned object. This evaluator has no PreSplit/PostSplit or hand-shape matching. A checked
    ''' ace or ten upcard reaches the ordinary branch only when the hand has more than two cards.
    ''' </summary>
    Private Function ApplyBonusRuleSuitedHand(ByVal rule As Integer, ByRef pHand As BJCAPlayerHandClass, ByVal upcard As Integer, ByVal bjprob As Double) As BJCASuitedBonusEVClass
        ' This subroutine adjusts the suited stand EVs of the suited pHand
        ' passed to account for the bonus rule passed

        Dim suitChance As Double, nonSuitChance As Double
        ' standBJEV holds the player's outcome against a dealer blackjack for the suit being
        ' processed and is recomputed on every pass of the suit loop.
        Dim adjustedEV As Double, standBJEV As Double
        Dim suit As Integer

        ' The only object this function writes to; it is returned even when every check fails.
        Dim SuitedBonusEV As New BJCASuitedBonusEVClass

        If pHand.Hand.IsBJ() = False Then
            'if suited hand passed is bj, bonus doesn't apply as it's assumed
            'all e.vs. for subsequent splits accounted for in their e.v's immediately after the split
            adjustedEV = (1 - pHand.HandEVs.StandEV(upcard) - pHand.HandEVs.StandPushEV(upcard)) / 2
            Dim standEV1 As Double 'win-l-push
            Dim stand1Push As Double
            ' adjustedEV is the loss chance L and standEV1 the win chance W, derived exactly as
            ' stayResult and standEV1 are in the non-suited evaluator.
            standEV1 = pHand.HandEVs.StandEV(upcard) + adjustedEV
            stand1Push = pHand.HandEVs.StandPushEV(upcard)

            'hand is suited; change standev(upcard) to reflect bonus rule, deal with upcard quiz and bj cases

            If (BonusRulesList.L(rule).RuleOn) And (BonusRulesList.L(rule).Suited) Then
                ' Each suit's entries are filled independently. A suit that SuitedPossible rules
                ' out for this upcard gets the hand's plain StandEV instead.
                For suit = 0 To 3
                    If pHand.HandEVs.SuitedPossible(upcard, suit) Then
                        ' if no cards have been dealt yet then SuitedPossible() as set by LoadOriginalDeck() will contain True data
                        'only check those suit choices that have hadcard adjusted to reflect the universe or
                        'set to True when there are 12 or no cards in the shoe
                        If BonusRulesList.L(rule).SpecificSuit Then
                            ' Exactly one of the two chances is 1 and the other 0. The SuitToWin
                            ' suit of a SpecificSuit rule uses the specific-suit payouts; every
                            ' other suit, and every suit of a rule without SpecificSuit, uses the
                            ' generic suited payouts. Each write below multiplies by its chance
                            ' and so stores the full value.
                            If BonusRulesList.L(rule).SuitToWin = suit Then
                                nonSuitChance = 0
                                suitChance = 1
                            Else
                                nonSuitChance = 1
                                suitChance = 0

                            End If
                        Else
                            nonSuitChance = 1
                            suitChance = 0

                        End If
                        ' For a rule covering this ace or ten upcard, standBJEV is PayoffSuitedBJ
                        ' or PayoffSpecificSuitBJ, and SuitedStandBJEV starts at 0 until a later
                        ' branch replaces it. Otherwise standBJEV is -1. P21AutoWin is not
                        ' consulted in this evaluator.
                        If ((upcard = 1) And (BonusRulesList.L(rule).BJAUp)) Or ((upcard = 10) And (BonusRulesList.L(rule).BJTUp)) Then
                            If nonSuitChance > 0 Then
                                standBJEV = BonusRulesList.L(rule).PayoffSuitedBJ
                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = 0
                            Else
                                If suitChance > 0 Then
                                    standBJEV = BonusRulesList.L(rule).PayoffSpecificSuitBJ
                                    SuitedBonusEV.SuitedStandBJEV(upcard, suit) = 0
                                Else
                                    standBJEV = BonusRulesList.L(rule).PayoffSuitedBJ
                                    SuitedBonusEV.SuitedStandBJEV(upcard, suit) = standBJEV
                                End If
                            End If
                        Else
                            standBJEV = -1
                        End If

                        'modification:if upcard = 1, can't simply modify the nosuited by the suited probability;
                        'must handle separately

                        If (Not (upcard = 1)) And (Not (upcard = 10)) Or ((upcard = 1) And (CheckAce = True) And (pHand.Hand.NumCards > 2)) Or ((upcard = 10) And (CheckTen = True) And (pHand.Hand.NumCards > 2)) Then
                            ' Flat payoff, with neither MustWin nor HandContinues set. The payout
                            ' replaces SuitedStandEV, and a zero payoff keeps W - L. The UC amount
                            ' is used only when the rule's Upcard equals this upcard and it is
                            ' positive.
                            If Not BonusRulesList.L(rule).MustWin And Not BonusRulesList.L(rule).HandContinues Then

                                If nonSuitChance > 0 Then
                                    If BonusRulesList.L(rule).PayoffSuited = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                        SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                    Else
                                        If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0)) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffUCSuited
                                        Else
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffSuited
                                        End If
                                    End If
                                End If

                                ' The same selection for the SuitToWin suit, using
                                ' PayoffSpecificSuit and PayoffUCSpecificSuit.
                                If suitChance > 0 Then
                                    If (BonusRulesList.L(rule).PayoffSpecificSuit = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                        SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                    Else
                                        If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0)) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffUCSpecificSuit
                                        Else
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffSpecificSuit
                                        End If
                                    End If
                                End If
                            Else
                                ' HandContinues keeps W - L in SuitedStandEV and stores the payout
                                ' in SuitedBonusEV.
                                If BonusRulesList.L(rule).HandContinues Then
                                    If nonSuitChance > 0 Then
                                        If BonusRulesList.L(rule).PayoffSuited = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                        Else
                                            If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0)) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                SuitedBonusEV.SuitedBonusEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffUCSuited
                                            Else
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                SuitedBonusEV.SuitedBonusEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffSuited
                                            End If
                                        End If
                                    End If

                                    If suitChance > 0 Then
                                        If BonusRulesList.L(rule).PayoffSpecificSuit = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                        Else
                                            If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                SuitedBonusEV.SuitedBonusEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffUCSpecificSuit
                                            Else
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                SuitedBonusEV.SuitedBonusEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffSpecificSuit
                                            End If
                                        End If
                                    End If
                                Else
                                    ' MustWin: payout × W - L. For example, PayoffSuited 3 with W
                                    ' 0.40 and L 0.45 gives 1.20 - 0.45 = 0.75.
                                    If nonSuitChance > 0 Then
                                        If BonusRulesList.L(rule).PayoffSuited = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then

                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                        Else
                                            If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (BonusRulesList.L(rule).PayoffUCSuited * standEV1 - adjustedEV)
                                            Else
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (BonusRulesList.L(rule).PayoffSuited * standEV1 - adjustedEV)

                                            End If

                                        End If
                                    End If

                                    ' The specific-suit MustWin case scales the same way, with
                                    ' PayoffSpecificSuit or PayoffUCSpecificSuit as the
                                    ' multiplier.
                                    If suitChance > 0 Then
                                        If BonusRulesList.L(rule).PayoffSpecificSuit = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                        Else
                                            If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (BonusRulesList.L(rule).PayoffUCSpecificSuit * standEV1 - adjustedEV)
                                            Else
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (BonusRulesList.L(rule).PayoffSpecificSuit * standEV1 - adjustedEV)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Branch 2 covers an unchecked ace or ten upcard. Flat payouts are
                            ' weighted by 1 - bjprob, standBJEV by bjprob, and standBJEV is
                            ' recorded in SuitedStandBJEV.
                            If ((upcard = 1) And (CheckAce = False)) Or ((upcard = 10) And (CheckTen = False)) Then
                                '(bjprob*bjpayoff) and (1-bjprob)*(payoff) [expected payoff if not bj]
                                If (Not BonusRulesList.L(rule).MustWin) And (Not BonusRulesList.L(rule).HandContinues) Then
                                    If nonSuitChance > 0 Then

                                        If ((BonusRulesList.L(rule).PayoffSuited = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0)))) Then
                                            ' Worked example for the no-payoff case: W - L -0.05,
                                            ' bjprob 0.3, standBJEV -1 gives 0.7 × (-0.05 + 0.3) -
                                            ' 0.3 = 0.175 - 0.3 = -0.125.
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * ((1 - bjprob) * (standEV1 - adjustedEV + bjprob) + bjprob * standBJEV)
                                            SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                        Else
                                            If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0)) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * ((1 - bjprob) * BonusRulesList.L(rule).PayoffUCSuited + bjprob * standBJEV)
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                            Else
                                                ' For example, PayoffSuited 2, bjprob 0.3 and
                                                ' standBJEV -1 give 0.7 × 2 - 0.3 = 1.1.
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * ((1 - bjprob) * BonusRulesList.L(rule).PayoffSuited + bjprob * standBJEV)
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                            End If
                                        End If
                                    End If

                                    If suitChance > 0 Then
                                        If ((BonusRulesList.L(rule).PayoffSpecificSuit = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0)))) Then
                                            ' The specific-suit no-payoff case uses the same blend
                                            ' as the generic suited case above.
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * ((1 - bjprob) * (standEV1 - adjustedEV + bjprob) + bjprob * standBJEV)

                                            SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                        Else
                                            If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0)) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * ((1 - bjprob) * BonusRulesList.L(rule).PayoffUCSpecificSuit + bjprob * standBJEV)
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                            Else
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * ((1 - bjprob) * BonusRulesList.L(rule).PayoffSpecificSuit + bjprob * standBJEV)
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                            End If
                                        End If
                                    End If
                                Else
                                    ' HandContinues and MustWin in this branch use the branch 1
                                    ' formulas with no bjprob term. SuitedStandBJEV is left as set
                                    ' earlier in this suit's pass, if it was set at all.
                                    If BonusRulesList.L(rule).HandContinues Then
                                        If nonSuitChance > 0 Then
                                            If BonusRulesList.L(rule).PayoffSuited = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                            Else
                                                If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffUCSuited
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffSuited
                                                End If
                                            End If
                                        End If

                                        If suitChance > 0 Then
                                            If BonusRulesList.L(rule).PayoffSpecificSuit = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                            Else
                                                If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0)) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffUCSpecificSuit
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffSpecificSuit
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' MustWin: the win chance is scaled by the payout and the
                                        ' loss chance is subtracted, exactly as in branch 1.
                                        If nonSuitChance > 0 Then
                                            If (BonusRulesList.L(rule).PayoffSuited = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                            Else
                                                If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (BonusRulesList.L(rule).PayoffUCSuited * standEV1 - adjustedEV)
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (BonusRulesList.L(rule).PayoffSuited * standEV1 - adjustedEV)
                                                End If
                                            End If
                                        End If

                                        If suitChance > 0 Then
                                            If BonusRulesList.L(rule).PayoffSpecificSuit = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                            Else
                                                If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (BonusRulesList.L(rule).PayoffUCSpecificSuit * standEV1 - adjustedEV)
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (BonusRulesList.L(rule).PayoffSpecificSuit * standEV1 - adjustedEV)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                'BJ hands (true) handconts (false)
                                If (Not BonusRulesList.L(rule).MustWin) And (Not BonusRulesList.L(rule).HandContinues) Then
                                    ' Branch 3 covers a checked ace or ten upcard with a hand of
                                    ' at most two cards. Flat payouts replace SuitedStandEV with
                                    ' no bjprob weighting, and SuitedStandBJEV receives the
                                    ' chance-weighted standBJEV.
                                    If nonSuitChance > 0 Then
                                        If (BonusRulesList.L(rule).PayoffSuited = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                            SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                        Else
                                            If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0)) Then
                                                ' The upcard-specific suited payout applies only
                                                ' when the rule's Upcard matches and PayoffUCSuited
                                                ' is positive.
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffUCSuited
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                            Else
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffSuited
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                            End If
                                        End If
                                    End If

                                    If suitChance > 0 Then
                                        If BonusRulesList.L(rule).PayoffSpecificSuit = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                            SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                            SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                        Else
                                            If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0) Then
                                                ' The same choice for the SuitToWin suit, using
                                                ' PayoffUCSpecificSuit.
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffUCSpecificSuit
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                            Else

                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffSpecificSuit
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                            End If
                                        End If
                                    End If
                                Else
                                    If BonusRulesList.L(rule).HandContinues Then
                                        If nonSuitChance > 0 Then
                                            If BonusRulesList.L(rule).PayoffSuited = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                ' In the no-payoff HandContinues case
                                                ' SuitedStandBJEV is set to -1 directly; the paying
                                                ' cases below store standBJEV instead.
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * -1
                                            Else
                                                If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0) Then
                                                    ' The payout goes to SuitedBonusEV while
                                                    ' SuitedStandEV keeps W - L.
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffUCSuited
                                                    SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = nonSuitChance * BonusRulesList.L(rule).PayoffSuited
                                                    SuitedBonusEV.SuitedStandBJEV(upcard, suit) = nonSuitChance * standBJEV
                                                End If
                                            End If
                                        End If

                                        If suitChance > 0 Then
                                            If BonusRulesList.L(rule).PayoffSpecificSuit = 0 And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                ' The same direct -1 is used for the specific-suit
                                                ' no-payoff case.
                                                SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * -1
                                            Else
                                                If (BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffUCSpecificSuit
                                                    SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                                    SuitedBonusEV.SuitedBonusEV(upcard, suit) = suitChance * BonusRulesList.L(rule).PayoffSpecificSuit
                                                    SuitedBonusEV.SuitedStandBJEV(upcard, suit) = suitChance * standBJEV
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' MustWin in branch 3 writes only SuitedStandEV, using
                                        ' payout × W - L as in the other branches; it writes no
                                        ' blackjack value.
                                        If nonSuitChance > 0 Then
                                            If (BonusRulesList.L(rule).PayoffSuited = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (standEV1 - adjustedEV)
                                            Else
                                                If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSuited > 0)) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (BonusRulesList.L(rule).PayoffUCSuited * standEV1 - adjustedEV)
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = nonSuitChance * (BonusRulesList.L(rule).PayoffSuited * standEV1 - adjustedEV)
                                                End If
                                            End If
                                        End If

                                        If suitChance > 0 Then
                                            If (BonusRulesList.L(rule).PayoffSpecificSuit = 0) And (Not ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0))) Then
                                                SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (standEV1 - adjustedEV)
                                            Else
                                                If ((BonusRulesList.L(rule).Upcard = upcard) And (BonusRulesList.L(rule).PayoffUCSpecificSuit > 0)) Then
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (BonusRulesList.L(rule).PayoffUCSpecificSuit * standEV1 - adjustedEV)
                                                Else
                                                    SuitedBonusEV.SuitedStandEV(upcard, suit) = suitChance * (BonusRulesList.L(rule).PayoffSpecificSuit * standEV1 - adjustedEV)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else '  If SuitedPossible(upcard, suit) = True Then
                        ' Suits ruled out by SuitedPossible get the hand's unadjusted StandEV; no
                        ' bonus or blackjack value is written for them.
                        SuitedBonusEV.SuitedStandEV(upcard, suit) = pHand.HandEVs.StandEV(upcard)
                    End If
                Next suit
            End If ' rule 1
        End If
        ' Entries for other upcards, and every entry when the early checks fail, are left as the
        ' new object holds them.
        Return SuitedBonusEV
    End Function

End Class
