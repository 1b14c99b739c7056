' Fills SplitProbs(i1, i2) with next-card chances for every allowed split card and up card, found
' by dealing cards out of CurrentShoe, reading CardProb, then undealing them. Each Deal is matched
' by an Undeal in reverse order, so the shoe ends as it began. For each calc card i3, the hands in
' SplitCalcHands are priced directly with their NP extra split cards removed. Hands with NN > 0
' are then built from their UCH and CH entries through ConditionalValue. Blackjack tables are
' filled only when a BBO option is on and an Ace or Ten up card is not yet peeked.
Option Strict Off
Option Explicit On


Partial Public Class BJCA

    Private Sub ComputeSplitHandProbs()

        Dim i1, i2, i3 As Integer

        For i1 = 1 To 10 ' Split Cards
            If SplitAllowed(i1) = True Then
                CurrentShoe.Deal(i1, 1)
                ' The Deal above happens whether or not this test passes, so the Undeal at the end
                ' of the block is always needed; DealPCard is paired with UndealPCard.
                If CardProb(i1, 0) > 0 Then
                    DealPCard(i1)

                    For i2 = 1 To 10 ' UC Cards
                        If UCAllowed(i2) And CardProb(i2, 0) > 0 Then
                            CurrentShoe.Deal(i2, 1)
                            ' A new object is made for each split card and up card pair, so
                            ' nothing carries over from an earlier call.
                            SplitProbs(i1, i2) = New BJCASplitProbsClass

                            For i3 = 1 To 10 ' Calc Cards
                                If CardProb(i3, 0) > 0 Then
                                    For j As Integer = 1 To NSplitCalcs
                                        ' NP is how many extra split cards the hand has removed
                                        ' from the shoe.
                                        Dim m As Integer = NPxHands(SplitCalcHands(j)).NP

                                        ' Caps m at what the shoe still holds, so Deal and Undeal
                                        ' use the same count. For example, NP = 3 with two left
                                        ' gives m = 2.
                                        If m > CurrentShoe.Cards(i1) Then
                                            m = CurrentShoe.Cards(i1)
                                        End If
                                        CurrentShoe.Deal(i1, m)
                                        ' Read while the m extra split cards are out, giving the
                                        ' chance of i3 under up card i2 for this hand.
                                        SplitProbs(i1, i2).PxCards(SplitCalcHands(j), i3) = CardProb(i3, i2)

                                        ' For an Ace or Ten up card not yet covered by the peek,
                                        ' both check flags are set for one call so CardProb(i3,
                                        ' i2) gives the next-card chance under the hole-card
                                        ' check. They must be set back before the tests below,
                                        ' which read the same flags.
                                        If (BBO Or OBBO Or AOBBO) And ((i2 = 1 And Not CheckAce) Or (i2 = 10 And Not CheckTen)) Then
                                            Dim savedCheckAce As Boolean = CheckAce, savedCheckTen As Boolean = CheckTen
                                            CheckAce = True
                                            CheckTen = True
                                            SplitProbs(i1, i2).PCEVxCards(SplitCalcHands(j), i3) = CardProb(i3, i2)
                                            CheckAce = savedCheckAce
                                            CheckTen = savedCheckTen

                                            SplitProbs(i1, i2).PBJ(SplitCalcHands(j), i3) = 0
                                            SplitProbs(i1, i2).PPairBJCards(SplitCalcHands(j), i3) = 0
                                            If (i2 = 1 And Not CheckAce) Then
                                                ' i3 is taken out first, so the next two values
                                                ' assume the calc card has been drawn.
                                                CurrentShoe.Deal(i3, 1)
                                                SplitProbs(i1, i2).PBJ(SplitCalcHands(j), i3) = CardProb(10, 0)
                                                SplitProbs(i1, i2).PPairBJCards(SplitCalcHands(j), i3) = CardProb(i1, 0)
                                                CurrentShoe.Undeal(i3, 1)
                                                ' Deal(10, 1) is only called when a Ten remains;
                                                ' otherwise the chance of i3 after a Ten is set to
                                                ' zero.
                                                If CardProb(10, 0) > 0 Then
                                                    CurrentShoe.Deal(10, 1)
                                                    SplitProbs(i1, i2).PBJxCards(SplitCalcHands(j), i3) = CardProb(i3, 0)
                                                    CurrentShoe.Undeal(10, 1)
                                                Else
                                                    SplitProbs(i1, i2).PBJxCards(SplitCalcHands(j), i3) = 0
                                                End If
                                            ElseIf (i2 = 10 And Not CheckTen) Then
                                                ' Mirror of the Ace case for a Ten up card, with Ace
                                                ' and Ten swapped.
                                                CurrentShoe.Deal(i3, 1)
                                                SplitProbs(i1, i2).PBJ(SplitCalcHands(j), i3) = CardProb(1, 0)
                                                SplitProbs(i1, i2).PPairBJCards(SplitCalcHands(j), i3) = CardProb(i1, 0)
                                                CurrentShoe.Undeal(i3, 1)
                                                If CardProb(1, 0) > 0 Then
                                                    CurrentShoe.Deal(1, 1)
                                                    SplitProbs(i1, i2).PBJxCards(SplitCalcHands(j), i3) = CardProb(i3, 0)
                                                    CurrentShoe.Undeal(1, 1)
                                                Else
                                                    SplitProbs(i1, i2).PBJxCards(SplitCalcHands(j), i3) = 0
                                                End If
                                            End If
                                        End If
                                        ' Returns the m split cards so the next hand j starts from
                                        ' the same shoe.
                                        CurrentShoe.Undeal(i1, m)
                                    Next

                                    ' Index 0 is included here, while the direct loop starts at 1.
                                    ' Each hand with NN > 0 reads the entries at its UCH and CH,
                                    ' so those must already hold values for this i3 when j reaches
                                    ' it. The third argument is the UCH hand's value at column i1.
                                    For j As Integer = 0 To NSplitHands
                                        If NPxHands(j).NN > 0 Then
                                            SplitProbs(i1, i2).PxCards(j, i3) = ConditionalValue(SplitProbs(i1, i2).PxCards(NPxHands(j).UCH, i3), SplitProbs(i1, i2).PxCards(NPxHands(j).CH, i3), SplitProbs(i1, i2).PxCards(NPxHands(j).UCH, i1)) ' Splits off of Pairs only
                                            ' Same condition as the direct loop, so these tables
                                            ' are only derived when their direct entries were
                                            ' filled.
                                            If (BBO Or OBBO Or AOBBO) And ((i2 = 1 And Not CheckAce) Or (i2 = 10 And Not CheckTen)) Then
                                                SplitProbs(i1, i2).PBJ(j, i3) = ConditionalValue(SplitProbs(i1, i2).PBJ(NPxHands(j).UCH, i3), SplitProbs(i1, i2).PBJ(NPxHands(j).CH, i3), SplitProbs(i1, i2).PPairBJCards(NPxHands(j).UCH, i1))
                                                SplitProbs(i1, i2).PCEVxCards(j, i3) = ConditionalValue(SplitProbs(i1, i2).PCEVxCards(NPxHands(j).UCH, i3), SplitProbs(i1, i2).PCEVxCards(NPxHands(j).CH, i3), SplitProbs(i1, i2).PCEVxCards(NPxHands(j).UCH, i1))
                                                SplitProbs(i1, i2).PBJxCards(j, i3) = ConditionalValue(SplitProbs(i1, i2).PBJxCards(NPxHands(j).UCH, i3), SplitProbs(i1, i2).PBJxCards(NPxHands(j).CH, i3), SplitProbs(i1, i2).PBJxCards(NPxHands(j).UCH, i1))
                                            End If
                                        End If
                                    Next
                                End If
                            Next

                            ' Undoes the up card Deal only after all calc cards and hands for this
                            ' i2 are done.
                            CurrentShoe.Undeal(i2, 1)
                        End If

                    Next

                    UndealPCard(i1)
                End If
                ' Matches the first Deal of i1, which ran even when no second i1 could be dealt.
                CurrentShoe.Undeal(i1, 1)
            End If
        Next

    End Sub

End Class
