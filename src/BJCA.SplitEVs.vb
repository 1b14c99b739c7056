' Computes the expected value of splitting a pair against a dealer up card by combining per-hand
' EVs already stored in cStrat.SplitStateEVs with the card-draw probabilities in SplitProbs.
' Results go into the SPL, SPL2 and SPL3 arrays of the SplitStateEVs entry for the pair and up
' card. Index 1 holds a plain split into two hands, and indexes 2 and 3 hold deeper resplit
' levels, filled only when the class member SPL allows them. Each deeper level enumerates mutually
' exclusive draw outcomes and adds each outcome's hand-count-weighted EV times its probability,
' and the weights of each level sum to 1. When the dealer shows an ace or ten without peeking and
' one of BBO, OBBO or AOBBO is set, every hand EV is a blend of the no-blackjack EV and the
' dealer-blackjack EV, weighted by PBJ.
Partial Public Class BJCA
    ''' <summary>
    ''' cStrat is passed ByRef and its SplitStateEVs(paircard, upcard) entry is written in place.
    ''' The SplitStateEVs and SplitProbs entries for this pair and up card must already hold their
    ''' values, because this routine only reads them. Nothing here checks the indexes, so paircard
    ''' and upcard must be valid for both arrays.
    ''' </summary>
    Private Sub ComputeSplitEVs(ByRef cStrat As BJCAStrategyClass, ByVal paircard As Integer, ByVal upcard As Integer)
        ' The three totals are kept apart: EVPlusOne is the main EV, EVPlusOne2 uses PRes values
        ' in place of PResEV ones, and EVPlusOne3 builds on the BBO and OBBO fields. The Else
        ' branches never set EVPlusOne2 or EVPlusOne3, and the AOBBO branches never set
        ' EVPlusOne3. Those values therefore stay at their default 0 or keep whatever an earlier
        ' block set. Each block re-tests the same class flags, so the same branch is taken every
        ' time unless those flags change during the call.
        Dim EVPlusOne, EVPlusOne2, EVPlusOne3, SplitProbSum, CSplitChips, CSplitHiLo As Double
        ' PBJ starts at 0. It stays 0 when none of BBO, OBBO or AOBBO is set, and in that case
        ' every later branch falls through to the Else forms, which never read it.
        Dim PBJ As Double
        ' PBJ is needed only by the BBO, OBBO and AOBBO branches, so it is worked out only when
        ' one of those flags is set.
        If BBO = True Or OBBO = True Or AOBBO = True Then
            'only if up card is an Ace with no peeking
            'or the up card is a ten with no peeking
            If upcard = 1 And CheckAce = False Then
                ' With an ace up (card 1) and no ace peek, a dealer blackjack needs a ten in the
                ' hole, so PBJ is the draw probability of card 10 from CardProb.
                PBJ = CardProb(10, 0)
            ElseIf upcard = 10 And CheckTen = False Then
                ' With a ten up and no ten peek, the hole card must be an ace, card 1, for a
                ' blackjack.
                PBJ = CardProb(1, 0)
            Else
                ' A peeked or other up card leaves no blackjack risk to average over, so PBJ is 0
                ' and the weighted forms below would reduce to their CEV parts.
                PBJ = 0
            End If
        End If
        'beging with 2 or more cards in the split hand
        If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
            ' Each of the two hands is worth CEVx(0) when the dealer has no blackjack and
            ' PResEVx(0) when it does, so one hand is their PBJ-weighted average, doubled for two
            ' hands.
            EVPlusOne = (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(0) * PBJ))
            ' This subtracts PBJ times (1 minus the product of one PResx factor per hand).
            ' Example: CEVx=0.1, PResEVx=-0.5, PResx=0.6, PBJ=0.3 gives 2*(0.07-0.15)=-0.16, then
            ' 1-0.36=0.64, times 0.3 is 0.192, so EVPlusOne=-0.352.
            EVPlusOne = EVPlusOne - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(0)) * PBJ)
            ' This is the same per-hand blend as the EVPlusOne line, except the blackjack outcome
            ' is counted as minus PResx(0) instead of plus PResEVx(0).
            EVPlusOne2 = (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(0) * PBJ))
            ' The same product correction is applied, so EVPlusOne and EVPlusOne2 differ only in
            ' their blackjack-side term.
            EVPlusOne2 = EVPlusOne2 - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(0)) * PBJ)
            ' BBOx(0) is used directly as the per-hand value, doubled for two hands, with no PBJ
            ' blend.
            EVPlusOne3 = 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(0)
            ' The correction term is identical to the two above, so all three totals get the same
            ' blackjack adjustment for two hands.
            EVPlusOne3 = EVPlusOne3 - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(0)) * PBJ)

        ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
            'the original bet push can occur
            EVPlusOne = ((cStrat.SplitStateEVs(paircard, upcard).CEVx(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(0)) * PBJ)))
            ' The unnumbered line above gives the first hand an extra (1-PResx)*-1 term inside its
            ' PBJ part. This line adds the second hand with the plain blend, so under OBBO that
            ' extra term lands on one hand only and there is no product correction.
            EVPlusOne = EVPlusOne + ((cStrat.SplitStateEVs(paircard, upcard).CEVx(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(0) * PBJ))
            ' OBBOx(0) supplies the first hand's value for EVPlusOne2, matching the first hand
            ' that carries the extra term in EVPlusOne.
            EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBOx(0)
            ' The second hand uses the CEV minus PRes blend, as in the BBO branch but for a single
            ' hand.
            EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVx(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(0) * PBJ)
            ' EVPlusOne3 also starts from OBBOx(0) for the first hand.
            EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBOx(0)
            ' The second hand takes BBOx(0), so EVPlusOne3 is one OBBO-valued hand plus one
            ' BBO-valued hand.
            EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBOx(0)

        ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
            'the original bet push can occur
            EVPlusOne = (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(0)) * PBJ)))
            ' Under AOBBO the line above gives both hands the (1-PResx)*-1 term, so EVPlusOne2 is
            ' simply twice OBBOx(0). EVPlusOne3 is not set here and remains 0.
            EVPlusOne2 = 2 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(0)
        Else
            ' With no qualifying flag or up card, the split is just two independent hands of
            ' EVx(0) each.
            EVPlusOne = (2 * cStrat.SplitStateEVs(paircard, upcard).EVx(0))
        End If
        ' Index 1 is written with plain assignment, so a repeated call for the same pair and up
        ' card replaces the value rather than adding to it.
        cStrat.SplitStateEVs(paircard, upcard).SPL(1) = EVPlusOne
        ' In the Else path this stores the default 0.
        cStrat.SplitStateEVs(paircard, upcard).SPL2(1) = EVPlusOne2
        ' In the Else and AOBBO paths this stores 0.
        cStrat.SplitStateEVs(paircard, upcard).SPL3(1) = EVPlusOne3
        If SPL = 1 Then
            CSplitChips = EVPlusOne / 2
            CSplitHiLo = EVPlusOne / 2
        End If
        ' The SPL tested here is the class member, not the SPL array in SplitStateEVs. Index 2 is
        ' built from three exclusive outcomes weighted by PxCards(0,·) and PxCards(3,·), written
        ' P0 and P3: (1-P0)(1-P3), then P0, then (1-P0)P3. These always sum to 1; for example
        ' P0=0.1 and P3=0.08 give 0.828+0.1+0.072.
        If SPL > 1 Then
            ' This is the first outcome, with two hands. Unlike the index-1 case, the hands come
            ' from different N slots, 0 and 3, so they are summed rather than doubled.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The first hand is the PBJ blend of CEVN(0) and PResEVN(0).
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0) * PBJ
                ' The second hand is the same blend taken from slot 3.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(3) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(3) * PBJ)
                ' The product correction uses one PResN factor per hand, here slots 0 and 3,
                ' rather than a square of a single value.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(3)) * PBJ
                ' This is the EVPlusOne2 counterpart for hand slot 0, with minus PResN on the
                ' blackjack side.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * PBJ
                ' This adds the slot-3 hand in the same CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(3) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(3) * PBJ)
                ' It then applies the same two-factor blackjack correction as EVPlusOne.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(3)) * PBJ
                ' EVPlusOne3 sums the BBON values of the two hand slots.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(0) + cStrat.SplitStateEVs(paircard, upcard).BBON(3)
                ' The shared two-factor correction is subtracted from EVPlusOne3 too.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(3)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                'the original bet push can occur
                'the only place the original bet push can occur regardless of success is splitting on the 1 draw
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ))
                ' The line above put the extra (1-PResN)*-1 term on hand slot 0. Hand slot 3 is
                ' added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(3) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(3) * PBJ)
                ' OBBON(0) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Hand slot 3 is added in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(3) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(3) * PBJ)
                ' EVPlusOne3 starts from OBBON(0) for the first hand.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' The second hand takes BBON(3).
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(3)
            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO, hand slot 0 carries the (1-PResN)*-1 term.
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ))
                ' Hand slot 3 also carries the term, so every hand pays it under AOBBO.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(3) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(3)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(3)) * PBJ))
                ' EVPlusOne2 starts from OBBON(0).
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' It then adds OBBON(3), so it is the sum of the two OBBON slots.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(3)
            Else
                ' The plain form uses slot 3 for both hands, doubled, and does not use slot 0 as
                ' the flagged branches do.
                EVPlusOne = 2 * cStrat.SplitStateEVs(paircard, upcard).EVN(3)
            End If

            'the probabilty of no cards, not counting paircard, form 2 through the upcard
            SplitProbSum = (1 - SplitProbs(paircard, upcard).PxCards(0, paircard)) * (1 - SplitProbs(paircard, upcard).PxCards(3, paircard))
            ' This probability is the chance that neither the P0 nor the P3 event happens. Plain
            ' assignment resets index 2 before the two += steps below add the other outcomes.
            cStrat.SplitStateEVs(paircard, upcard).SPL(2) = SplitProbSum * EVPlusOne
            ' Index 2 of SPL2 is reset with this outcome's share.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(2) = SplitProbSum * EVPlusOne2
            ' Index 2 of SPL3 is reset the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(2) = SplitProbSum * EVPlusOne3
            ' For a third level the same no-P0, no-P3 outcome carries over unchanged, so index 3
            ' is seeded with it. The remaining probability, P0 plus (1-P0)P3, is split more finely
            ' in the SPL>2 block below. When SPL is exactly 2, index 3 is not written at all and
            ' keeps its earlier contents.
            If SPL > 2 Then
                ' Plain assignment here is what clears index 3 before the += steps below.
                cStrat.SplitStateEVs(paircard, upcard).SPL(3) = SplitProbSum * EVPlusOne
                ' SPL2 index 3 is seeded with the same first outcome.
                cStrat.SplitStateEVs(paircard, upcard).SPL2(3) = SplitProbSum * EVPlusOne2
                ' SPL3 index 3 is seeded with the same first outcome.
                cStrat.SplitStateEVs(paircard, upcard).SPL3(3) = SplitProbSum * EVPlusOne3
            End If
            If SPL = 2 Or SPL = 3 Then
                CSplitChips = SplitProbSum * EVPlusOne / 2
                CSplitHiLo = SplitProbSum * EVPlusOne / 2
            End If

            ' This is the second outcome, where the P0 event yields a third hand. All three hands
            ' use the x slot 1 value, so the blend is tripled and the correction cubes PResx(1).
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The per-hand blend of CEVx(1) and PResEVx(1) is multiplied by 3 for three
                ' identical hands.
                EVPlusOne = 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(1) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(1) * PBJ)
                ' The correction is 1 minus PResx(1) cubed, one factor per hand, times PBJ.
                EVPlusOne = EVPlusOne - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(1)) * PBJ)
                ' This is the three-hand EVPlusOne2 blend, with minus PResx(1) on the blackjack
                ' side.
                EVPlusOne2 = 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(1) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(1) * PBJ)
                ' The same cubed correction is applied.
                EVPlusOne2 = EVPlusOne2 - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(1)) * PBJ)
                ' EVPlusOne3 is three identical BBOx(1) hands.
                EVPlusOne3 = 3 * cStrat.SplitStateEVs(paircard, upcard).BBOx(1)
                ' The cubed correction is subtracted as for the other two totals.
                EVPlusOne3 = EVPlusOne3 - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(1)) * PBJ)

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the first of the three hands carries the extra (1-PResx)*-1 term.
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).CEVx(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(1)) * PBJ))
                ' The other two hands are added with the plain blend, hence the factor 2.
                EVPlusOne = EVPlusOne + (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(1) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(1) * PBJ))
                ' OBBOx(1) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBOx(1)
                ' Two hands are added in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(1) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(1) * PBJ)
                ' EVPlusOne3 starts from OBBOx(1) for the first hand.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBOx(1)
                ' Two BBOx(1) hands are added for the rest.
                EVPlusOne3 = EVPlusOne3 + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(1)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO all three hands carry the extra term, so the whole blend is tripled.
                EVPlusOne = 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(1)) * PBJ))
                ' EVPlusOne2 is three OBBOx(1) hands; EVPlusOne3 is left as it stood.
                EVPlusOne2 = 3 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(1)
            Else
                ' The plain form is three equal hands of EVx(1).
                EVPlusOne = (3 * cStrat.SplitStateEVs(paircard, upcard).EVx(1))
            End If

            'probability of the first card going to the split hand
            SplitProbSum = SplitProbs(paircard, upcard).PxCards(0, paircard)
            'probability of 2 or more 2 cards forms 2 through the up card
            With cStrat
                ' Index 2 uses += because it already holds the first outcome written above.
                ' Replacing this with = would drop that share.
                .SplitStateEVs(paircard, upcard).SPL(2) += SplitProbSum * EVPlusOne
                ' SPL2 index 2 gets this outcome added the same way.
                .SplitStateEVs(paircard, upcard).SPL2(2) += SplitProbSum * EVPlusOne2
                ' SPL3 index 2 gets this outcome added the same way.
                .SplitStateEVs(paircard, upcard).SPL3(2) += SplitProbSum * EVPlusOne3
            End With
            If SPL = 2 Then
                CSplitChips += SplitProbSum * EVPlusOne * 2 / 3
                CSplitHiLo += SplitProbSum * EVPlusOne * 1 / 3
            End If

            ' This is the third outcome, (1-P0)P3, with three hands: one from N slot 0 and two
            ' identical hands from x slot 4. The correction multiplies PResN(0) by PResx(4)
            ' squared.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The first hand is the blend from N slot 0.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0) * PBJ
                ' The two x-slot-4 hands are added as one doubled blend.
                EVPlusOne = EVPlusOne + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(4) * PBJ)
                ' The correction uses three factors, one per hand: PResN(0)*PResx(4)*PResx(4).
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(4)) * PBJ
                ' This is the EVPlusOne2 form for the N-slot-0 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * PBJ
                ' This adds the two x-slot-4 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(4) * PBJ)
                ' The same three-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(4)) * PBJ
                ' EVPlusOne3 is BBON(0) plus two BBOx(4) hands.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(0) + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(4)
                ' The three-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(4)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the extra term goes on the N-slot-0 hand.
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ))
                ' The two x-slot-4 hands are added without it.
                EVPlusOne = EVPlusOne + 2 * ((cStrat.SplitStateEVs(paircard, upcard).CEVx(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(4) * PBJ))
                ' OBBON(0) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Two x-slot-4 hands are added in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(4) * PBJ)
                ' EVPlusOne3 starts from OBBON(0).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Two BBOx(4) hands are added.
                EVPlusOne3 = EVPlusOne3 + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(4)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO the N-slot-0 hand carries the extra term.
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ))
                ' Both x-slot-4 hands carry the term as well.
                EVPlusOne = EVPlusOne + 2 * ((cStrat.SplitStateEVs(paircard, upcard).CEVx(4) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(4)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(4)) * PBJ)))
                ' EVPlusOne2 starts from OBBON(0).
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Two OBBOx(4) hands are added.
                EVPlusOne2 = EVPlusOne2 + 2 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(4)
            Else
                ' The plain form takes the first hand from EVN slot 1, while the flagged branches
                ' use slot 0; the other two hands come from EVx(4).
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).EVN(1) + 2 * cStrat.SplitStateEVs(paircard, upcard).EVx(4))
            End If

            ' This outcome's probability is (1-P0)*P3. With the two weights above, index 2's total
            ' weight is 1, for example 0.828+0.1+0.072.
            SplitProbSum = (1 - SplitProbs(paircard, upcard).PxCards(0, paircard)) * SplitProbs(paircard, upcard).PxCards(3, paircard)
            ' This is written as an explicit add, which is equivalent to += and keeps the earlier
            ' two outcomes.
            cStrat.SplitStateEVs(paircard, upcard).SPL(2) = cStrat.SplitStateEVs(paircard, upcard).SPL(2) + SplitProbSum * EVPlusOne
            ' SPL2 index 2 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(2) = cStrat.SplitStateEVs(paircard, upcard).SPL2(2) + SplitProbSum * EVPlusOne2
            ' SPL3 index 2 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(2) = cStrat.SplitStateEVs(paircard, upcard).SPL3(2) + SplitProbSum * EVPlusOne3
            If SPL = 2 Then

                CSplitChips += SplitProbSum * cStrat.SplitStateEVs(paircard, upcard).EVN(1)
                CSplitHiLo += SplitProbSum * 2 * cStrat.SplitStateEVs(paircard, upcard).EVx(4)
            End If
        End If

        ' Index 3, seeded above with the (1-P0)(1-P3) outcome, gets seven more outcomes. Four of
        ' them split P0 by the P1, P4 and P9 events, and three split (1-P0)P3 by P4 and P9. Each
        ' group sums back to its parent. For example, with P0=P1=P4=P9=0.1 and P3=0.08, the P0
        ' group is 0.0729+0.01+0.009+0.0081=0.1 and the other group is
        ' 0.05832+0.0072+0.00648=0.072.
        If SPL > 2 Then
            ' This is the first outcome under P0 with none of P1, P4 or P9: three hands from N
            ' slots 1, 4 and 9.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The N-slot-1 hand blend.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1) * PBJ
                ' The N-slot-4 hand blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' The N-slot-9 hand blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(9) * PBJ)
                ' The correction is the product of the three hands' PResN values.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * PBJ
                ' EVPlusOne2 for the N-slot-1 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * PBJ
                ' EVPlusOne2 for the N-slot-4 hand.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' EVPlusOne2 for the N-slot-9 hand.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(9) * PBJ)
                ' The same three-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * PBJ
                ' EVPlusOne3 collects BBON for the three hand slots, starting with slot 1.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(1)
                ' Slot 4 is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' Slot 9 is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(9)
                ' The three-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the extra term goes on the N-slot-1 hand.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1)) * PBJ)
                ' Slot 4 is added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' Slot 9 is added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(9) * PBJ)
                ' OBBON(1) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' Slot 4 in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' Slot 9 in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(9) * PBJ)
                ' EVPlusOne3 starts from OBBON(1).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' BBON(9) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(9)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO each of the three N slots carries the extra term, starting with slot
                ' 1.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1)) * PBJ)
                ' Slot 4 carries the term.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(4)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4)) * PBJ))
                ' Slot 9 carries the term.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(9)) * PBJ))
                ' EVPlusOne2 is the sum of the three OBBON slots, starting with slot 1.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' OBBON(4) is added.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(4)
                ' OBBON(9) is added.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(9)
            Else
                ' The plain form is three equal EVN(9) hands.
                EVPlusOne = 3 * cStrat.SplitStateEVs(paircard, upcard).EVN(9)
            End If

            'a 1 was drawn, 4 could be drawn and 9 could be drawn
            SplitProbSum = SplitProbs(paircard, upcard).PxCards(0, paircard) * (1 - SplitProbs(paircard, upcard).PxCards(1, paircard)) * (1 - SplitProbs(paircard, upcard).PxCards(4, paircard)) * (1 - SplitProbs(paircard, upcard).PxCards(9, paircard))
            ' += keeps the seeded first outcome in index 3.
            cStrat.SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
            ' SPL2 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
            ' SPL3 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            If SPL = 3 Then

                CSplitChips += SplitProbSum * EVPlusOne * 2 / 3
                CSplitHiLo += SplitProbSum * EVPlusOne * 1 / 3
            End If

            ' This is the matching outcome under (1-P0)P3, with neither P4 nor P9. It differs from
            ' the P0 case only in taking the first hand from N slot 0 instead of slot 1.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The N-slot-0 hand blend.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0) * PBJ
                ' The N-slot-4 hand blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' The N-slot-9 hand blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(9) * PBJ)
                ' The three-factor correction uses PResN slots 0, 4 and 9.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * PBJ
                ' EVPlusOne2 for the N-slot-0 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * PBJ
                ' EVPlusOne2 for the N-slot-4 hand.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' EVPlusOne2 for the N-slot-9 hand.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(9) * PBJ)
                ' The same three-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * PBJ
                ' EVPlusOne3 starts from BBON(0).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(0)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' BBON(9) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(9)
                ' The three-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the extra term goes on the N-slot-0 hand.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ)
                ' Slot 4 is added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' Slot 9 is added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(9) * PBJ)
                ' OBBON(0) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Slot 4 in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' Slot 9 in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(9) * PBJ)
                ' EVPlusOne3 starts from OBBON(0).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' BBON(9) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(9)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO all three slots, 0, 4 and 9, carry the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ)
                ' Slot 4 carries the term.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(4)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4)) * PBJ))
                ' Slot 9 carries the term.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(9) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(9)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(9)) * PBJ))
                ' EVPlusOne2 sums OBBON slots 0, 4 and 9.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' OBBON(4) is added.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(4)
                ' OBBON(9) is added.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(9)
            Else
                ' The plain EV is the same three EVN(9) hands as in the P0 case, so the two
                ' outcomes differ only in the flagged branches.
                EVPlusOne = (3 * cStrat.SplitStateEVs(paircard, upcard).EVN(9))
            End If

            'a 1 was not drawn, a 4 was drawn and a 9 was not drawn
            SplitProbSum = (1 - SplitProbs(paircard, upcard).PxCards(0, paircard)) * SplitProbs(paircard, upcard).PxCards(3, paircard) _
                * (1 - SplitProbs(paircard, upcard).PxCards(4, paircard)) * (1 - SplitProbs(paircard, upcard).PxCards(9, paircard))
            ' This outcome is added on top of what index 3 already holds.
            cStrat.SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
            ' SPL2 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
            ' SPL3 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            If SPL = 3 Then

                CSplitChips += SplitProbSum * EVPlusOne * 1 / 3
                CSplitHiLo += SplitProbSum * EVPlusOne * 2 / 3
            End If

            ' This outcome, P0 and P1, produces four identical hands from x slot 2. The blend is
            ' multiplied by 4 and the correction raises PResx(2) to the fourth power.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The per-hand blend is multiplied by 4.
                EVPlusOne = 4 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(2) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(2) * PBJ)
                ' The correction is 1 minus PResx(2) to the fourth, times PBJ.
                EVPlusOne = EVPlusOne - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(2) * cStrat.SplitStateEVs(paircard, upcard).PResx(2) * _
                    cStrat.SplitStateEVs(paircard, upcard).PResx(2) * cStrat.SplitStateEVs(paircard, upcard).PResx(2)) * PBJ)
                ' The four-hand EVPlusOne2 blend, with minus PResx(2) on the blackjack side.
                EVPlusOne2 = 4 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(2) * (1 - PBJ) - (cStrat.SplitStateEVs(paircard, upcard).PResx(2) * PBJ))
                ' The same fourth-power correction is applied.
                EVPlusOne2 = EVPlusOne2 - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(2) * cStrat.SplitStateEVs(paircard, upcard).PResx(2) * _
                    cStrat.SplitStateEVs(paircard, upcard).PResx(2) * cStrat.SplitStateEVs(paircard, upcard).PResx(2)) * PBJ)
                ' EVPlusOne3 is four identical BBOx(2) hands.
                EVPlusOne3 = 4 * cStrat.SplitStateEVs(paircard, upcard).BBOx(2)
                ' The fourth-power correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - ((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(2) * cStrat.SplitStateEVs(paircard, upcard).PResx(2) * _
                    cStrat.SplitStateEVs(paircard, upcard).PResx(2) * cStrat.SplitStateEVs(paircard, upcard).PResx(2)) * PBJ)

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO one hand carries the extra term.
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).CEVx(2) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(2)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(2)) * PBJ))
                ' The other three hands use the plain blend.
                EVPlusOne = EVPlusOne + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(2) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(2) * PBJ)
                ' OBBOx(2) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBOx(2)
                ' Three hands are added in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(2) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(2) * PBJ)
                ' EVPlusOne3 starts from OBBOx(2).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBOx(2)
                ' Three BBOx(2) hands are added.
                EVPlusOne3 = EVPlusOne3 + 3 * cStrat.SplitStateEVs(paircard, upcard).BBOx(2)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO all four hands carry the extra term.
                EVPlusOne = 4 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(2) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(2)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(2)) * PBJ))
                ' EVPlusOne2 is four OBBOx(2) hands.
                EVPlusOne2 = 4 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(2)
            Else
                ' The plain form is four equal EVx(2) hands.
                EVPlusOne = (4 * cStrat.SplitStateEVs(paircard, upcard).EVx(2))
            End If

            'a 1 was drawn, and a 2 was drawn
            SplitProbSum = SplitProbs(paircard, upcard).PxCards(0, paircard) * SplitProbs(paircard, upcard).PxCards(1, paircard)
            'five or more cards can be from only 2 originals (1 and 2) and the paircard
            'cards forms 2 through the upcard
            With cStrat
                ' This four-hand outcome is added into index 3.
                .SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
                ' SPL2 index 3 accumulates the same way.
                .SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
                ' SPL3 index 3 accumulates the same way.
                .SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            End With
            If SPL = 3 Then

                CSplitChips += SplitProbSum * EVPlusOne * 3 / 4
                CSplitHiLo += SplitProbSum * EVPlusOne * 1 / 4
            End If

            ' This outcome is P0, not P1, and P4: four hands, one from N slot 1 and three
            ' identical ones from x slot 7. The correction multiplies PResN(1) by PResx(7) cubed.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The N-slot-1 hand blend.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1) * PBJ
                ' The three x-slot-7 hands are added as one tripled blend.
                EVPlusOne = EVPlusOne + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(7) * PBJ)
                ' The four-factor correction is applied.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * PBJ
                ' EVPlusOne2 for the N-slot-1 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * PBJ
                ' Three x-slot-7 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(7) * PBJ)
                ' The same four-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * PBJ
                ' EVPlusOne3 is BBON(1) plus three BBOx(7) hands.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(1) + 3 * cStrat.SplitStateEVs(paircard, upcard).BBOx(7)
                ' The four-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the N-slot-1 hand carries the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1)) * PBJ)
                ' The three x-slot-7 hands use the plain blend.
                EVPlusOne = EVPlusOne + (3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(7) * PBJ))
                ' OBBON(1) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' Three x-slot-7 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(7) * PBJ)
                ' EVPlusOne3 starts from OBBON(1).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' Three BBOx(7) hands are added.
                EVPlusOne3 = EVPlusOne3 + 3 * cStrat.SplitStateEVs(paircard, upcard).BBOx(7)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO the N-slot-1 hand carries the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1)) * PBJ)
                ' The three x-slot-7 hands also carry the term.
                EVPlusOne = EVPlusOne + (3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(7)) * PBJ)))
                ' EVPlusOne2 starts from OBBON(1).
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' Three OBBOx(7) hands are added.
                EVPlusOne2 = EVPlusOne2 + 3 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(7)
            Else
                ' The plain form is EVN slot 2 plus three EVx(7) hands; the flagged branches draw
                ' the first hand from slot 1 instead.
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).EVN(2) + 3 * cStrat.SplitStateEVs(paircard, upcard).EVx(7))
            End If

            'a 1 was drawn and the paircard was drawn
            SplitProbSum = SplitProbs(paircard, upcard).PxCards(0, paircard) * (1 - SplitProbs(paircard, upcard).PxCards(1, paircard)) * SplitProbs(paircard, upcard).PxCards(4, paircard)
            'five or more cards formed from the original 1 and the paircard
            cStrat.SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
            ' The line above adds this outcome to SPL; SPL2 follows.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
            ' SPL3 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            If SPL = 3 Then
                CSplitChips += SplitProbSum * (cStrat.SplitStateEVs(paircard, upcard).EVN(2) + cStrat.SplitStateEVs(paircard, upcard).EVx(7))
                CSplitHiLo += SplitProbSum * 2 * cStrat.SplitStateEVs(paircard, upcard).EVx(7)
            End If

            'a 1 was not drawn, the paircard was drawn and another paircard was drawn
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' This is the (1-P0)P3-and-P4 counterpart of the outcome above. It has the same
                ' four-hand makeup, except the flagged branches take the first hand from N slot 0.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0) * PBJ
                ' Three x-slot-7 hands are added as one tripled blend.
                EVPlusOne = EVPlusOne + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(7) * PBJ)
                ' The correction multiplies PResN(0) by PResx(7) cubed.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * PBJ
                ' EVPlusOne2 for the N-slot-0 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * PBJ
                ' Three x-slot-7 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(7) * PBJ)
                ' The same four-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * PBJ
                ' EVPlusOne3 is BBON(0) plus three BBOx(7) hands.
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(0) + 3 * cStrat.SplitStateEVs(paircard, upcard).BBOx(7)
                ' The four-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7) * cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the N-slot-0 hand carries the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ)
                ' The three x-slot-7 hands use the plain blend.
                EVPlusOne = EVPlusOne + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(7) * PBJ)
                ' OBBON(0) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Three x-slot-7 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(7) * PBJ)
                ' EVPlusOne3 starts from OBBON(0).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Three BBOx(7) hands are added.
                EVPlusOne3 = EVPlusOne3 + 3 * cStrat.SplitStateEVs(paircard, upcard).BBOx(7)
            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO the N-slot-0 hand carries the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ)
                ' All three x-slot-7 hands carry the term too.
                EVPlusOne = EVPlusOne + (3 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(7) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(7)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(7)) * PBJ)))
                ' EVPlusOne2 starts from OBBON(0).
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Three OBBOx(7) hands are added.
                EVPlusOne2 = EVPlusOne2 + 3 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(7)
            Else
                ' The plain EV is the same as in the P0 variant, EVN(2) plus three EVx(7).
                EVPlusOne = (cStrat.SplitStateEVs(paircard, upcard).EVN(2) + 3 * cStrat.SplitStateEVs(paircard, upcard).EVx(7))
            End If

            ' This outcome's probability is (1-P0)*P3*P4, a share of the (1-P0)P3 weight that
            ' index 2 used for its third outcome.
            SplitProbSum = (1 - SplitProbs(paircard, upcard).PxCards(0, paircard)) * SplitProbs(paircard, upcard).PxCards(3, paircard) * SplitProbs(paircard, upcard).PxCards(4, paircard)
            'five or more cards formed from the paircard with the Ace not being drawn
            cStrat.SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
            ' SPL2 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
            ' SPL3 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            If SPL = 3 Then

                CSplitChips += SplitProbSum * cStrat.SplitStateEVs(paircard, upcard).EVN(2)
                CSplitHiLo += SplitProbSum * 3 * cStrat.SplitStateEVs(paircard, upcard).EVx(7)
            End If

            ' This outcome is P0, not P1, not P4, but P9: four hands from N slots 1 and 4 plus two
            ' identical x-slot-10 hands. The correction multiplies PResN(1), PResN(4) and
            ' PResx(10) squared.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The N-slot-1 hand blend.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1) * PBJ
                ' The N-slot-4 hand blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' The two x-slot-10 hands are added as one doubled blend.
                EVPlusOne = EVPlusOne + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(10) * PBJ)
                ' The four-factor correction is applied.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(10) * cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * PBJ
                ' EVPlusOne2 for the N-slot-1 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * PBJ
                ' EVPlusOne2 for the N-slot-4 hand.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' Two x-slot-10 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(10) * PBJ)
                ' The same four-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(10) * cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * PBJ
                ' EVPlusOne3 starts from BBON(1).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(1)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' Two BBOx(10) hands are added.
                EVPlusOne3 = EVPlusOne3 + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(10)
                ' The four-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(10) * cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the N-slot-1 hand carries the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1)) * PBJ)
                ' Slot 4 is added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' The two x-slot-10 hands use the plain blend.
                EVPlusOne = EVPlusOne + (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(10) * PBJ))
                ' OBBON(1) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' Slot 4 in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' Two x-slot-10 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(10) * PBJ)
                ' EVPlusOne3 starts from OBBON(1).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' Two BBOx(10) hands are added.
                EVPlusOne3 = EVPlusOne3 + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(10)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO every hand carries the extra term, starting with N slot 1.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(1) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(1)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(1)) * PBJ)
                ' N slot 4 carries the term.
                EVPlusOne = EVPlusOne + cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(4)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4)) * PBJ)
                ' The two x-slot-10 hands carry the term.
                EVPlusOne = EVPlusOne + (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(10)) * PBJ)))
                ' EVPlusOne2 starts from OBBON(1).
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(1)
                ' OBBON(4) is added.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(4)
                ' Two OBBOx(10) hands are added.
                EVPlusOne2 = EVPlusOne2 + 2 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(10)
            Else
                ' The plain form is 2*(EVN(7)+EVx(10)), the same value the next outcome's Else
                ' computes in expanded form.
                EVPlusOne = (2 * (cStrat.SplitStateEVs(paircard, upcard).EVN(7) + cStrat.SplitStateEVs(paircard, upcard).EVx(10)))
            End If

            ' This is the last share of P0, P0*(1-P1)*(1-P4)*P9, which completes the P0 group so
            ' it sums back to P0.
            SplitProbSum = SplitProbs(paircard, upcard).PxCards(0, paircard) * (1 - SplitProbs(paircard, upcard).PxCards(1, paircard)) _
                * (1 - SplitProbs(paircard, upcard).PxCards(4, paircard)) * SplitProbs(paircard, upcard).PxCards(9, paircard)
            'five or more cards from 1 and the paircard which form 2 and 5 through the upcard
            cStrat.SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
            ' SPL2 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
            ' SPL3 index 3 accumulates the same way.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            If SPL = 3 Then
                CSplitChips += SplitProbSum * (cStrat.SplitStateEVs(paircard, upcard).EVN(7) + 2 * cStrat.SplitStateEVs(paircard, upcard).EVx(10))
                CSplitHiLo += SplitProbSum * cStrat.SplitStateEVs(paircard, upcard).EVN(7)
            End If

            ' This is the (1-P0)P3 counterpart with not P4 but P9: the same four-hand layout, with
            ' N slot 0 in place of slot 1.
            If BBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then 'ten ace simple weighted average
                ' The N-slot-0 hand blend.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0) * PBJ
                ' The N-slot-4 hand blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' The two x-slot-10 hands are added as one doubled blend.
                EVPlusOne = EVPlusOne + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(10) * PBJ)
                ' The correction multiplies PResN(0), PResN(4) and PResx(10) squared.
                EVPlusOne = EVPlusOne - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(10) * cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * PBJ
                ' EVPlusOne2 for the N-slot-0 hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * PBJ
                ' EVPlusOne2 for the N-slot-4 hand.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' Two x-slot-10 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(10) * PBJ)
                ' The same four-factor correction is applied.
                EVPlusOne2 = EVPlusOne2 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(10) * cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * PBJ
                ' EVPlusOne3 starts from BBON(0).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).BBON(0)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' Two BBOx(10) hands are added.
                EVPlusOne3 = EVPlusOne3 + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(10)
                ' The four-factor correction is subtracted.
                EVPlusOne3 = EVPlusOne3 - (1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0) * cStrat.SplitStateEVs(paircard, upcard).PResN(4) * cStrat.SplitStateEVs(paircard, upcard).PResx(10) * cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * PBJ

            ElseIf OBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under OBBO the N-slot-0 hand carries the extra term.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ)
                ' Slot 4 is added with the plain blend.
                EVPlusOne = EVPlusOne + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4) * PBJ)
                ' The two x-slot-10 hands use the plain blend.
                EVPlusOne = EVPlusOne + (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) + cStrat.SplitStateEVs(paircard, upcard).PResEVx(10) * PBJ))
                ' OBBON(0) stands for the first hand.
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' Slot 4 in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + (cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResN(4) * PBJ)
                ' Two x-slot-10 hands in the CEV-minus-PRes form.
                EVPlusOne2 = EVPlusOne2 + 2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) - cStrat.SplitStateEVs(paircard, upcard).PResx(10) * PBJ)
                ' EVPlusOne3 starts from OBBON(0).
                EVPlusOne3 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' BBON(4) is added.
                EVPlusOne3 = EVPlusOne3 + cStrat.SplitStateEVs(paircard, upcard).BBON(4)
                ' Two BBOx(10) hands are added.
                EVPlusOne3 = EVPlusOne3 + 2 * cStrat.SplitStateEVs(paircard, upcard).BBOx(10)

            ElseIf AOBBO = True And (upcard = 1 And CheckAce = False Or upcard = 10 And CheckTen = False) Then
                ' Under AOBBO all four hands carry the extra term, starting with N slot 0.
                EVPlusOne = cStrat.SplitStateEVs(paircard, upcard).CEVN(0) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(0)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(0)) * PBJ)
                ' N slot 4 carries the term.
                EVPlusOne = EVPlusOne + cStrat.SplitStateEVs(paircard, upcard).CEVN(4) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResN(4)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVN(4)) * PBJ)
                ' The two x-slot-10 hands carry the term.
                EVPlusOne = EVPlusOne + (2 * (cStrat.SplitStateEVs(paircard, upcard).CEVx(10) * (1 - PBJ) + (((1 - cStrat.SplitStateEVs(paircard, upcard).PResx(10)) * -1 + cStrat.SplitStateEVs(paircard, upcard).PResEVx(10)) * PBJ)))
                ' EVPlusOne2 starts from OBBON(0).
                EVPlusOne2 = cStrat.SplitStateEVs(paircard, upcard).OBBON(0)
                ' OBBON(4) is added.
                EVPlusOne2 = EVPlusOne2 + cStrat.SplitStateEVs(paircard, upcard).OBBON(4)
                ' Two OBBOx(10) hands are added.
                EVPlusOne2 = EVPlusOne2 + 2 * cStrat.SplitStateEVs(paircard, upcard).OBBOx(10)
            Else
                ' The plain form is 2*EVN(7)+2*EVx(10).
                EVPlusOne = (2 * cStrat.SplitStateEVs(paircard, upcard).EVN(7) + 2 * cStrat.SplitStateEVs(paircard, upcard).EVx(10))
            End If
            'the Ace was not drawn but the 4 and 2 more cards were drawn
            SplitProbSum = (1 - SplitProbs(paircard, upcard).PxCards(0, paircard)) * SplitProbs(paircard, upcard).PxCards(3, paircard) _
                * (1 - SplitProbs(paircard, upcard).PxCards(4, paircard)) * SplitProbs(paircard, upcard).PxCards(9, paircard)
            'five cards, all drawn from initial 4 cards
            cStrat.SplitStateEVs(paircard, upcard).SPL(3) += SplitProbSum * EVPlusOne
            ' This is the last addition to SPL2 index 3; with it, index 3's weights total 1.
            cStrat.SplitStateEVs(paircard, upcard).SPL2(3) += SplitProbSum * EVPlusOne2
            ' SPL3 index 3 gets its final addition, so all three arrays hold complete values at
            ' index 3.
            cStrat.SplitStateEVs(paircard, upcard).SPL3(3) += SplitProbSum * EVPlusOne3
            If SPL = 3 Then
                CSplitChips += SplitProbSum * cStrat.SplitStateEVs(paircard, upcard).EVN(7)
                CSplitHiLo += SplitProbSum * (cStrat.SplitStateEVs(paircard, upcard).EVN(7) + 2 * cStrat.SplitStateEVs(paircard, upcard).EVx(10))
            End If

        End If
    End Sub


End Class
