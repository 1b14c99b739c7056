' Writes computed blackjack strategy tables into the "Strategy Table" sheet of a given workbook,
' giving each cell a text label and a fill color. PrintStrategiesExcel first clears and whitens
' every fixed output block, paints a color legend, and resets the shoe and player hand. It then
' fills the blocks for TD, TC, Opt and Forced in turn. TD, TC and Forced are written only when
' their ComputeStrat flag is set, while Opt is always written. Two-card hands are located by
' dealing cards into CurrentPHand, calling FindPlayerHand and undealing, so every probe must undo
' its deals before the next one starts. Cell text comes from C.StratLongText and color from
' ColorTable.C, both indexed by the same strategy code.
Partial Public Class BJCA

  ''' <summary>
  ''' Palette indexed by strategy code, where each entry supplies R, G and B. Every painted cell
  ''' uses C(code), so it needs an entry for each code a Strat array can hold, at least 0 through 11
  ''' for the legend.
  ''' </summary>
  Public ColorTable As BJCAColorTableClass

#Region "Print Functions"

  ''' <summary>
  ''' Each block is addressed by an anchor cell plus Offset(row, column), with columns C..K for
  ''' upcards 2..10 and L for the ace. The variable iRow actually holds that column offset.
  ''' </summary>
  Private Sub PrintStrategiesExcel(ByVal workBook As Excel.Workbook)

    Dim WS As Excel.Worksheet
    WS = workBook.Worksheets("Strategy Table")
    WS.Select()

    ' These ranges are exactly the blocks written below. Clearing them first removes the previous
    ' run's output even where a block or cell is skipped, either because its ComputeStrat is false
    ' or because a card is unavailable.
    WS.Range("C4:L21").ClearContents()
    WS.Range("C4:L21").Interior.Color = RGB(255, 255, 255)
    WS.Range("C25:L34").ClearContents()
    WS.Range("C25:L34").Interior.Color = RGB(255, 255, 255)
    WS.Range("C38:L47").ClearContents()
    WS.Range("C38:L47").Interior.Color = RGB(255, 255, 255)
    WS.Range("C51:L86").ClearContents()
    WS.Range("C51:L86").Interior.Color = RGB(255, 255, 255)
    WS.Range("C90:L98").ClearContents()
    WS.Range("C90:L98").Interior.Color = RGB(255, 255, 255)
    WS.Range("C102:L111").ClearContents()
    WS.Range("C102:L111").Interior.Color = RGB(255, 255, 255)
    WS.Range("C115:L132").ClearContents()
    WS.Range("C115:L132").Interior.Color = RGB(255, 255, 255)
    WS.Range("C136:L145").ClearContents()
    WS.Range("C136:L145").Interior.Color = RGB(255, 255, 255)
    WS.Range("C149:L184").ClearContents()
    WS.Range("C149:L184").Interior.Color = RGB(255, 255, 255)
    WS.Range("C188:L196").ClearContents()
    WS.Range("C188:L196").Interior.Color = RGB(255, 255, 255)
    WS.Range("C200:L209").ClearContents()
    WS.Range("C200:L209").Interior.Color = RGB(255, 255, 255)
    WS.Range("C213:L248").ClearContents()
    WS.Range("C213:L248").Interior.Color = RGB(255, 255, 255)
    WS.Range("C252:L260").ClearContents()
    WS.Range("C252:L260").Interior.Color = RGB(255, 255, 255)
    WS.Range("C264:L273").ClearContents()
    WS.Range("C264:L273").Interior.Color = RGB(255, 255, 255)
    WS.Range("C277:L294").ClearContents()
    WS.Range("C277:L294").Interior.Color = RGB(255, 255, 255)
    WS.Range("C298:L307").ClearContents()
    WS.Range("C298:L307").Interior.Color = RGB(255, 255, 255)

    WS.Range("A1").Select()

    ' Legend cells O4..O15 take palette colors in a non-numeric order: O6 uses code 4, O7 code 2,
    ' O13 code 10 and O14 code 9. A label change in column O must be matched by the index here.
    WS.Range("O4").Interior.Color = RGB(ColorTable.C(0).R, ColorTable.C(0).G, ColorTable.C(0).B)
    WS.Range("O5").Interior.Color = RGB(ColorTable.C(1).R, ColorTable.C(1).G, ColorTable.C(1).B)
    WS.Range("O6").Interior.Color = RGB(ColorTable.C(4).R, ColorTable.C(4).G, ColorTable.C(4).B)
    WS.Range("O7").Interior.Color = RGB(ColorTable.C(2).R, ColorTable.C(2).G, ColorTable.C(2).B)
    WS.Range("O8").Interior.Color = RGB(ColorTable.C(3).R, ColorTable.C(3).G, ColorTable.C(3).B)
    WS.Range("O9").Interior.Color = RGB(ColorTable.C(5).R, ColorTable.C(5).G, ColorTable.C(5).B)
    WS.Range("O10").Interior.Color = RGB(ColorTable.C(6).R, ColorTable.C(6).G, ColorTable.C(6).B)
    WS.Range("O11").Interior.Color = RGB(ColorTable.C(7).R, ColorTable.C(7).G, ColorTable.C(7).B)
    WS.Range("O12").Interior.Color = RGB(ColorTable.C(8).R, ColorTable.C(8).G, ColorTable.C(8).B)
    WS.Range("O13").Interior.Color = RGB(ColorTable.C(10).R, ColorTable.C(10).G, ColorTable.C(10).B)
    WS.Range("O14").Interior.Color = RGB(ColorTable.C(9).R, ColorTable.C(9).G, ColorTable.C(9).B)
    WS.Range("O15").Interior.Color = RGB(ColorTable.C(11).R, ColorTable.C(11).G, ColorTable.C(11).B)

    Dim x As Integer, y As Integer, i As Integer, j As Integer, k As Integer, iRow As Integer
    ' Starts from the original shoe and an empty hand, because the probes below build hands in
    ' CurrentPHand and FindPlayerHand must see only the cards dealt for that probe.
    CurrentShoe.Reset(OriginalShoe)
    CurrentPHand.Empty()
    If TD.ComputeStrat Then
      ' Totals y = 4..21 land on sheet rows 4..21 through Offset(y - 4), read from StratTD(y, 1).
      ' The next loop reads StratTD(y, 0) for totals 12..21 into rows 25..34.
      For y = 4 To 21
        For x = 1 To 10
          If UCAllowed(x) Then
            ' Column mapping: upcard 1 goes to offset 9 (column L), and upcards 2..10 go to
            ' offsets 0..8. For example, x = 7 gives offset 5, which is column H. Upcards with
            ' UCAllowed false leave their column blank.
            If x = 1 Then iRow = 9 Else iRow = x - 2
            WS.Range("C4").Offset(y - 4, iRow).Formula = C.StratLongText(TD.StratTD(y, 1).Strat(x))
            WS.Range("C4").Offset(y - 4, iRow).Interior.Color = RGB(ColorTable.C(TD.StratTD(y, 1).Strat(x)).R, ColorTable.C(TD.StratTD(y, 1).Strat(x)).G, ColorTable.C(TD.StratTD(y, 1).Strat(x)).B)
          End If
        Next x
      Next y
      For y = 12 To 21
        For x = 1 To 10
          If UCAllowed(x) Then
            If x = 1 Then iRow = 9 Else iRow = x - 2
            WS.Range("C25").Offset(y - 12, iRow).Formula = C.StratLongText(TD.StratTD(y, 0).Strat(x))
            WS.Range("C25").Offset(y - 12, iRow).Interior.Color = RGB(ColorTable.C(TD.StratTD(y, 0).Strat(x)).R, ColorTable.C(TD.StratTD(y, 0).Strat(x)).G, ColorTable.C(TD.StratTD(y, 0).Strat(x)).B)
          End If
        Next x
      Next y

      ' Pair block, written only when SPL > 0. Two copies of rank i are dealt just to obtain hand
      ' index k and are then undealt at once, since only k is used afterwards. A rank with fewer
      ' than two cards in CurrentShoe leaves its row blank. Offset i - 1 puts the ace pair on the
      ' first row.
      If SPL > 0 Then
        For i = 1 To 10
          For j = 1 To 10
            If CurrentShoe.Cards(i) >= 2 And UCAllowed(j) Then
              DealPCard(i)
              DealPCard(i)
              k = FindPlayerHand(CurrentPHand)
              UndealPCard(i)
              UndealPCard(i)
              If j = 1 Then iRow = 9 Else iRow = j - 2
              ' Only codes 7 to 11 are shown for pairs. Any other code is printed with
              ' StratLongText(0) and colored with palette entry 0.
              If TD.HandEVs(k).EVs.Strat(j) = 7 Or _
                 TD.HandEVs(k).EVs.Strat(j) = 8 Or _
                 TD.HandEVs(k).EVs.Strat(j) = 10 Or _
                 TD.HandEVs(k).EVs.Strat(j) = 9 Or _
                 TD.HandEVs(k).EVs.Strat(j) = 11 Then
                WS.Range("C38").Offset(i - 1, iRow).Formula = C.StratLongText(TD.HandEVs(k).EVs.Strat(j))
                WS.Range("C38").Offset(i - 1, iRow).Interior.Color = RGB(ColorTable.C(TD.HandEVs(k).EVs.Strat(j)).R, ColorTable.C(TD.HandEVs(k).EVs.Strat(j)).G, ColorTable.C(TD.HandEVs(k).EVs.Strat(j)).B)
              Else
                WS.Range("C38").Offset(i - 1, iRow).Formula = C.StratLongText(0)
                WS.Range("C38").Offset(i - 1, iRow).Interior.Color = RGB(ColorTable.C(0).R, ColorTable.C(0).G, ColorTable.C(0).B)
              End If
            End If
          Next j
        Next i
      End If
    End If
    If TC.ComputeStrat Then
      Dim row As Integer = 0
      ' Enumerates two-card hands of distinct ranks by total y. i starts at 2, or at y - 10 once y
      ' >= 13 so that j never exceeds 10, and j = y - i. The loop stops when i >= j, so each
      ' unordered pair appears once and equal ranks are excluded. For example, y = 13 yields
      ' (3,10), (4,9), (5,8), (6,7). Totals 5..19 give 36 rows, matching C51:L86.
      For y = 5 To 19
        If y < 13 Then i = 2 Else i = y - 10
        j = y - i
        Do Until i >= j
          ' When either card has zero probability, nothing is written for that hand, but the row
          ' counter still advances below. This keeps every hand on a fixed sheet row.
          If CardProb(i, 0) > 0 Then
            DealPCard(i)
            If CardProb(j, 0) > 0 Then
              DealPCard(j)
              k = FindPlayerHand(CurrentPHand)
              For x = 1 To 10
                If UCAllowed(x) Then
                  If x = 1 Then iRow = 9 Else iRow = x - 2
                  WS.Range("C51").Offset(row, iRow).Formula = C.StratLongText(TC.HandEVs(k).EVs.Strat(x))
                  WS.Range("C51").Offset(row, iRow).Interior.Color = RGB(ColorTable.C(TC.HandEVs(k).EVs.Strat(x)).R, ColorTable.C(TC.HandEVs(k).EVs.Strat(x)).G, ColorTable.C(TC.HandEVs(k).EVs.Strat(x)).B)
                End If
              Next x
              ' Undeals in reverse order of dealing, j before i. Card i is undealt even when j
              ' could not be dealt, so the hand is empty again before the next pair.
              UndealPCard(j)
            End If
            UndealPCard(i)
          End If
          row += 1
          i += 1
          j -= 1
        Loop
      Next y
      ' Ace-plus-card hands: the ace is dealt once and k is the hand holding it alone. Each second
      ' card's hand is reached through PlayerHands(k).HitHand(i). Offset i - 2 puts ace+2 on the
      ' first row of C90:L98 and ace+10 on the ninth.
      If CardProb(1, 0) > 0 Then
        DealPCard(1)
        k = FindPlayerHand(CurrentPHand)
        For i = 2 To 10
          If CardProb(i, 0) > 0 Then
            DealPCard(i)
            For x = 1 To 10
              If UCAllowed(x) Then
                If x = 1 Then iRow = 9 Else iRow = x - 2
                WS.Range("C90").Offset(i - 2, iRow).Formula = C.StratLongText(TC.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x))
                WS.Range("C90").Offset(i - 2, iRow).Interior.Color = RGB(ColorTable.C(TC.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).R, ColorTable.C(TC.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).G, ColorTable.C(TC.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).B)
              End If
            Next x
            UndealPCard(i)
          End If
        Next i
        UndealPCard(1)
      End If
      ' Same pair probe as the TD block, but with no SPL gate and no 7–11 filter, so TC's code is
      ' printed as it stands.
      For i = 1 To 10
        For j = 1 To 10
          If CurrentShoe.Cards(i) >= 2 And UCAllowed(j) Then
            DealPCard(i)
            DealPCard(i)
            k = FindPlayerHand(CurrentPHand)
            UndealPCard(i)
            UndealPCard(i)
            If j = 1 Then iRow = 9 Else iRow = j - 2
            WS.Range("C102").Offset(i - 1, iRow).Formula = C.StratLongText(TC.HandEVs(k).EVs.Strat(j))
            WS.Range("C102").Offset(i - 1, iRow).Interior.Color = RGB(ColorTable.C(TC.HandEVs(k).EVs.Strat(j)).R, ColorTable.C(TC.HandEVs(k).EVs.Strat(j)).G, ColorTable.C(TC.HandEVs(k).EVs.Strat(j)).B)
          End If
        Next j
      Next i
      ' TC's StratTD tables use the same layout as TD's: index 1 for totals 4..21 at C115, then
      ' index 0 for totals 12..21 at C136.
      For y = 4 To 21
        For x = 1 To 10
          If UCAllowed(x) Then
            If x = 1 Then iRow = 9 Else iRow = x - 2
            WS.Range("C115").Offset(y - 4, iRow).Formula = C.StratLongText(TC.StratTD(y, 1).Strat(x))
            WS.Range("C115").Offset(y - 4, iRow).Interior.Color = RGB(ColorTable.C(TC.StratTD(y, 1).Strat(x)).R, ColorTable.C(TC.StratTD(y, 1).Strat(x)).G, ColorTable.C(TC.StratTD(y, 1).Strat(x)).B)
          End If
        Next x
      Next y
      For y = 12 To 21
        For x = 1 To 10
          If UCAllowed(x) Then
            If x = 1 Then iRow = 9 Else iRow = x - 2
            WS.Range("C136").Offset(y - 12, iRow).Formula = C.StratLongText(TC.StratTD(y, 0).Strat(x))
            WS.Range("C136").Offset(y - 12, iRow).Interior.Color = RGB(ColorTable.C(TC.StratTD(y, 0).Strat(x)).R, ColorTable.C(TC.StratTD(y, 0).Strat(x)).G, ColorTable.C(TC.StratTD(y, 0).Strat(x)).B)
          End If
        Next x
      Next y
    End If
    ' Opt's blocks are written unconditionally and use the same layouts as TC's hand blocks at
    ' C149, C188 and C200. Opt has no StratTD tables here. row2 is a separate counter starting at
    ' 0 for the 36 two-card rows.
    Dim row2 As Integer = 0
    For y = 5 To 19
      If y < 13 Then i = 2 Else i = y - 10
      j = y - i
      Do Until i >= j
        If CardProb(i, 0) > 0 Then
          DealPCard(i)
          If CardProb(j, 0) > 0 Then
            DealPCard(j)
            k = FindPlayerHand(CurrentPHand)
            For x = 1 To 10
              If UCAllowed(x) Then
                If x = 1 Then iRow = 9 Else iRow = x - 2
                WS.Range("C149").Offset(row2, iRow).Formula = C.StratLongText(Opt.HandEVs(k).EVs.Strat(x))
                WS.Range("C149").Offset(row2, iRow).Interior.Color = RGB(ColorTable.C(Opt.HandEVs(k).EVs.Strat(x)).R, ColorTable.C(Opt.HandEVs(k).EVs.Strat(x)).G, ColorTable.C(Opt.HandEVs(k).EVs.Strat(x)).B)
              End If
            Next x
            UndealPCard(j)
          End If
          UndealPCard(i)
        End If
        row2 += 1
        i += 1
        j -= 1
      Loop
    Next y
    ' Ace-plus-card block for Opt, written only when an ace has nonzero probability. Otherwise
    ' C188:L196 stays as cleared above.
    If CardProb(1, 0) > 0 Then
      DealPCard(1)
      k = FindPlayerHand(CurrentPHand)
      For i = 2 To 10
        If CardProb(i, 0) > 0 Then
          DealPCard(i)
          For x = 1 To 10
            If UCAllowed(x) Then
              If x = 1 Then iRow = 9 Else iRow = x - 2
              WS.Range("C188").Offset(i - 2, iRow).Formula = C.StratLongText(Opt.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x))
              WS.Range("C188").Offset(i - 2, iRow).Interior.Color = RGB(ColorTable.C(Opt.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).R, ColorTable.C(Opt.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).G, ColorTable.C(Opt.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).B)
            End If
          Next x
          UndealPCard(i)
        End If
      Next i
      UndealPCard(1)
    End If
    ' Opt pair block; like TC's, it has no SPL gate and no code filter.
    For i = 1 To 10
      For j = 1 To 10
        If CurrentShoe.Cards(i) >= 2 And UCAllowed(j) Then
          DealPCard(i)
          DealPCard(i)
          k = FindPlayerHand(CurrentPHand)
          UndealPCard(i)
          UndealPCard(i)
          If j = 1 Then iRow = 9 Else iRow = j - 2
          WS.Range("C200").Offset(i - 1, iRow).Formula = C.StratLongText(Opt.HandEVs(k).EVs.Strat(j))
          WS.Range("C200").Offset(i - 1, iRow).Interior.Color = RGB(ColorTable.C(Opt.HandEVs(k).EVs.Strat(j)).R, ColorTable.C(Opt.HandEVs(k).EVs.Strat(j)).G, ColorTable.C(Opt.HandEVs(k).EVs.Strat(j)).B)
        End If
      Next j
    Next i
    ' Forced mirrors TC's five blocks at C213, C252, C264, C277 and C298, with row3 as its own
    ' two-card row counter.
    If Forced.ComputeStrat Then
      Dim row3 As Integer = 0
      For y = 5 To 19
        If y < 13 Then i = 2 Else i = y - 10
        j = y - i
        Do Until i >= j
          If CardProb(i, 0) > 0 Then
            DealPCard(i)
            If CardProb(j, 0) > 0 Then
              DealPCard(j)
              k = FindPlayerHand(CurrentPHand)
              For x = 1 To 10
                If UCAllowed(x) Then
                  If x = 1 Then iRow = 9 Else iRow = x - 2
                  WS.Range("C213").Offset(row3, iRow).Formula = C.StratLongText(Forced.HandEVs(k).EVs.Strat(x))
                  WS.Range("C213").Offset(row3, iRow).Interior.Color = RGB(ColorTable.C(Forced.HandEVs(k).EVs.Strat(x)).R, ColorTable.C(Forced.HandEVs(k).EVs.Strat(x)).G, ColorTable.C(Forced.HandEVs(k).EVs.Strat(x)).B)
                End If
              Next x
              UndealPCard(j)
            End If
            UndealPCard(i)
          End If
          row3 += 1
          i += 1
          j -= 1
        Loop
      Next y
      ' The lone-ace hand index k is found once and reused for every second card through HitHand.
      If CardProb(1, 0) > 0 Then
        DealPCard(1)
        k = FindPlayerHand(CurrentPHand)
        For i = 2 To 10
          If CardProb(i, 0) > 0 Then
            DealPCard(i)
            For x = 1 To 10
              If UCAllowed(x) Then
                If x = 1 Then iRow = 9 Else iRow = x - 2
                WS.Range("C252").Offset(i - 2, iRow).Formula = C.StratLongText(Forced.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x))
                WS.Range("C252").Offset(i - 2, iRow).Interior.Color = RGB(ColorTable.C(Forced.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).R, ColorTable.C(Forced.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).G, ColorTable.C(Forced.HandEVs(PlayerHands(k).HitHand(i)).EVs.Strat(x)).B)
              End If
            Next x
            UndealPCard(i)
          End If
        Next i
        UndealPCard(1)
      End If
      For i = 1 To 10
        For j = 1 To 10
          If CurrentShoe.Cards(i) >= 2 And UCAllowed(j) Then
            DealPCard(i)
            DealPCard(i)
            k = FindPlayerHand(CurrentPHand)
            UndealPCard(i)
            UndealPCard(i)
            If j = 1 Then iRow = 9 Else iRow = j - 2
            WS.Range("C264").Offset(i - 1, iRow).Formula = C.StratLongText(Forced.HandEVs(k).EVs.Strat(j))
            WS.Range("C264").Offset(i - 1, iRow).Interior.Color = RGB(ColorTable.C(Forced.HandEVs(k).EVs.Strat(j)).R, ColorTable.C(Forced.HandEVs(k).EVs.Strat(j)).G, ColorTable.C(Forced.HandEVs(k).EVs.Strat(j)).B)
          End If
        Next j
      Next i
      ' Forced strategy tables: index 1 for totals 4..21, then index 0 for totals 12..21.
      For y = 4 To 21
        For x = 1 To 10
          If UCAllowed(x) Then
            If x = 1 Then iRow = 9 Else iRow = x - 2
            WS.Range("C277").Offset(y - 4, iRow).Formula = C.StratLongText(Forced.StratTD(y, 1).Strat(x))
            WS.Range("C277").Offset(y - 4, iRow).Interior.Color = RGB(ColorTable.C(Forced.StratTD(y, 1).Strat(x)).R, ColorTable.C(Forced.StratTD(y, 1).Strat(x)).G, ColorTable.C(Forced.StratTD(y, 1).Strat(x)).B)
          End If
        Next x
      Next y
      For y = 12 To 21
        For x = 1 To 10
          If UCAllowed(x) Then
            If x = 1 Then iRow = 9 Else iRow = x - 2
            WS.Range("C298").Offset(y - 12, iRow).Formula = C.StratLongText(Forced.StratTD(y, 0).Strat(x))
            WS.Range("C298").Offset(y - 12, iRow).Interior.Color = RGB(ColorTable.C(Forced.StratTD(y, 0).Strat(x)).R, ColorTable.C(Forced.StratTD(y, 0).Strat(x)).G, ColorTable.C(Forced.StratTD(y, 0).Strat(x)).B)
          End If
        Next x
      Next y
    End If
    ' Drops this method's reference to the worksheet. The workbook itself remains with the caller.
    WS = Nothing

  End Sub

#End Region

End Class
