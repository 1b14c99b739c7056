' Fills the workbook's "Exceptions" sheet with each hand where two strategy tables disagree, one
' row per disagreement starting at row 7. For each allowed dealer card it deals that card, walks
' player totals 4 to 21 (soft before hard) through the linked hand lists, then undeals it. A first
' pass compares Opt's chosen code with TD's table code. When PrintPSExceptions and CDP or CDPN are
' set, two more passes compare Opt's post-split codes with TD's and with Opt's own unsplit code.
' Three row counters stack the passes' rows and are reported in B1:B3.
Partial Public Class BJCA

  ''' <summary>
  ''' When True, and CDP or CDPN is also set, PrintExceptionsExcel adds the two post-split passes
  ''' after the pre-split pass; otherwise only pre-split rows are written.
  ''' </summary>
  Public PrintPSExceptions As Boolean

#Region " Exceptions sheet "
  ''' <summary>
  ''' Needs a sheet named "Exceptions". Old rows are cleared on every call, but new rows are written
  ''' only when TD.ComputeStrat is set. Each pass calls UndealDCard for every card it deals before
  ''' moving to the next dealer card.
  ''' </summary>
  Private Sub PrintExceptionsExcel(ByVal workBook As Excel.Workbook)
    ' TI, SI and UNC count the rows written by the pre-split, TD post-split and Opt-versus-Opt
    ' post-split passes; their running sums give the next free row below A7.
    Dim CardString As String, UNC As Integer, xlsheet As Excel.Worksheet, xlrange As Excel.Range
    Dim i As Integer, TDStrat As Integer, OptStrat As Integer, TI As Integer, SI As Integer
    Dim DC As Integer, PT As Integer, SC As Integer, SP As Integer, N As Integer, JC As Integer, IC As Integer

    xlsheet = workBook.Worksheets.Item("Exceptions")
    xlsheet.Select()

    ' Clears columns A to R from row 7 down to the end of the filled block under A7:R7, so rows
    ' from an earlier run don't mix with new ones; the header rows above row 7 are kept.
    xlrange = xlsheet.Range(xlsheet.Range("A7:R7"), xlsheet.Range("A7:R7").End(Excel.XlDirection.xlDown))
    xlrange.ClearContents()

    If TD.ComputeStrat Then

      ' Counters start at zero on each run; SI and UNC stay zero when the post-split passes are
      ' skipped, so B2 and B3 then show 0.
      TI = 0
      SI = 0
      UNC = 0
      For DC = 1 To 10
        ' Dealer cards with UCAllowed false are skipped entirely, so they yield no rows and need
        ' no UndealDCard.
        If UCAllowed(DC) Then
          ' The card stays dealt while every total for it is scanned, so all per-DC strategy and
          ' EV reads below see this dealer card.
          DealDCard(DC)
          For PT = 4 To 21
            ' Soft (SC = 1) is scanned before hard (SC = 0) for each total, which fixes the row
            ' order within a total.
            For SC = 1 To 0 Step -1
              ' PlayerHandTotal gives the first hand with this total and softness; NextHand links
              ' the rest, and 0 ends the chain, so an empty total runs no iterations.
              i = PlayerHandTotal(PT, SC)
              Do While i <> 0
                ' Only possible hands of two or more cards are compared; the others still advance
                ' through NextHand at the bottom of the loop.
                If HandPossible(PlayerHands(i).Hand) And (PlayerHands(i).Hand.NumCards >= 2) Then
                  ' Have TD and CD hand, look for exceptions.  Check for 2 card standing hands - these are used in splits
                  TDStrat = 0
                  ' For two-card hands whose total-based hand code is 7 to 11, the table strategy
                  ' is lifted into the split codes (1 to 8, 2 or 3 to 9, 4 to 10, 5 or 6 to 11, or
                  ' without SAS 5 to 10 and 6 to 8) so it can be compared with Opt's code on the
                  ' same footing.
                  If PlayerHands(i).Hand.NumCards = 2 And (TD.HandEVs(i).EVs.Strat(DC) = 7 Or TD.HandEVs(i).EVs.Strat(DC) = 8 Or TD.HandEVs(i).EVs.Strat(DC) = 10 Or TD.HandEVs(i).EVs.Strat(DC) = 9 Or TD.HandEVs(i).EVs.Strat(DC) = 11) Then
                    ' Example: with SAS false, a table code of 6 becomes 8 and 5 becomes 10; with
                    ' SAS true both become 11. Codes other than 1 to 6 pass through unchanged.
                    Select Case TD.StratTD(PT, SC).Strat(DC)
                      Case 1
                        TDStrat = 8
                      Case 2, 3
                        TDStrat = 9
                      Case 4
                        TDStrat = 10
                      Case 5
                        If SAS Then TDStrat = 11 Else TDStrat = 10
                      Case 6
                        If SAS Then TDStrat = 11 Else TDStrat = 8
                      Case Else
                        TDStrat = TD.StratTD(PT, SC).Strat(DC)
                    End Select

                  Else
                    TDStrat = TD.StratTD(PT, SC).Strat(DC)  ' If not, extract standing strategy

                    ' Outside the two-card 7-to-11 case, TD's code is adjusted for the pre-split
                    ' state. When DPreallowed is false, 2 becomes 4 and 3 becomes 1. When
                    ' RPreallowed is 0, 5 becomes 4 and 6 becomes 1. No result of the first step
                    ' is matched by the second, so a code changes at most once.
                    If (Not TD.HandEVs(i).DPreallowed(DC)) Then
                      Select Case TDStrat
                        Case 2
                          TDStrat = 4
                        Case 3
                          TDStrat = 1
                      End Select
                    End If

                    If TD.HandEVs(i).RPreallowed(DC) = 0 Then
                      Select Case TDStrat
                        Case 5
                          TDStrat = 4
                        Case 6
                          TDStrat = 1
                      End Select
                    End If
                  End If

                  ' Now compare strategies
                  If Opt.HandEVs(i).EVs.Strat(DC) <> TDStrat And Opt.HandEVs(i).EVs.Strat(DC) <> 0 Then
                    ' Reached only when Opt's code is nonzero and differs from the adjusted
                    ' TDStrat; a zero Opt code is never reported.
                    CardString = ""
                    ' Builds the card composition in rank order, ace first and ten last, one
                    ' character per card: an ace with two fives gives "A55", and 3, 6, 10 gives
                    ' "36T".
                    For JC = 1 To 10
                      For IC = 1 To PlayerHands(i).Hand.Cards(JC)
                        If JC = 1 Then
                          CardString = CardString & "A"
                        ElseIf JC = 10 Then
                          CardString = CardString & "T"
                        Else
                          CardString = CardString & Format(JC)
                        End If
                      Next
                    Next

                    ' Row TI below A7. Columns A to E hold the cards, dealer card, total, soft
                    ' flag and card count.
                    xlrange = xlsheet.Range("A7").Offset(TI, 0)
                    xlrange.Formula = CardString
                    xlrange = xlsheet.Range("A7").Offset(TI, 1)
                    xlrange.Formula = DC
                    xlrange = xlsheet.Range("A7").Offset(TI, 2)
                    xlrange.Formula = PT
                    xlrange = xlsheet.Range("A7").Offset(TI, 3)
                    xlrange.Formula = SC
                    xlrange = xlsheet.Range("A7").Offset(TI, 4)
                    xlrange.Formula = PlayerHands(i).Hand.NumCards
                    xlrange = xlsheet.Range("A7").Offset(TI, 5)
                    ' Column F marks the pass; pre-split rows say "PreSplit" where post-split rows
                    ' hold the pair rank and split-hand name.
                    xlrange.Formula = "PreSplit"
                    xlrange = xlsheet.Range("A7").Offset(TI, 6)
                    xlrange.Formula = "CD"
                    xlrange = xlsheet.Range("A7").Offset(TI, 7)
                    xlrange.Formula = "TD"
                    xlrange = xlsheet.Range("A7").Offset(TI, 8)
                    xlrange.Formula = C.StratShortText(Opt.HandEVs(i).EVs.Strat(DC))
                    xlrange = xlsheet.Range("A7").Offset(TI, 9)
                    ' Column J shows TD's raw table code, not the adjusted TDStrat that was
                    ' compared, so its text can differ from the value that decided the exception.
                    xlrange.Formula = C.StratShortText(TD.StratTD(PT, SC).Strat(DC))
                    xlrange = xlsheet.Range("A7").Offset(TI, 10)
                    ' Columns K to N give StandEV and DEV from the hand's own HandEVs. In this
                    ' pass both columns of each pair hold the same value; the post-split passes
                    ' put split-state values in K and M.
                    xlrange.Formula = PlayerHands(i).HandEVs.StandEV(DC)
                    xlrange = xlsheet.Range("A7").Offset(TI, 11)
                    xlrange.Formula = PlayerHands(i).HandEVs.StandEV(DC)
                    xlrange = xlsheet.Range("A7").Offset(TI, 12)
                    xlrange.Formula = PlayerHands(i).HandEVs.DEV(DC)
                    xlrange = xlsheet.Range("A7").Offset(TI, 13)
                    xlrange.Formula = PlayerHands(i).HandEVs.DEV(DC)
                    xlrange = xlsheet.Range("A7").Offset(TI, 14)
                    ' O and P give Opt's and TD's HitEV; Q and R are True where each side's
                    ' HandUsed is nonzero.
                    xlrange.Formula = Opt.HandEVs(i).EVs.HitEV(DC)
                    xlrange = xlsheet.Range("A7").Offset(TI, 15)
                    xlrange.Formula = TD.HandEVs(i).EVs.HitEV(DC)
                    xlrange = xlsheet.Range("A7").Offset(TI, 16)
                    xlrange.Formula = (Opt.HandEVs(i).HandUsed(DC) <> 0)
                    xlrange = xlsheet.Range("A7").Offset(TI, 17)
                    xlrange.Formula = (TD.HandEVs(i).HandUsed(DC) <> 0)
                    ' TI advances only after a full row, so it ends as the pre-split row count and
                    ' becomes the base offset for the later passes.
                    TI = TI + 1
                  End If
                End If
                ' Every hand in the chain advances here, including skipped ones, so the loop ends
                ' only at the 0 link.
                i = PlayerHands(i).NextHand
              Loop
            Next SC
          Next PT
          ' Undealing here, before the next dealer card is dealt, returns the deal to its state
          ' before this card.
          UndealDCard(DC)
        End If
      Next DC

      ' The post-split passes need PrintPSExceptions plus at least one of CDP or CDPN; their rows
      ' go below the TI pre-split rows.
      If (PrintPSExceptions And (CDP Or CDPN)) Then
        ' Search for strategy exceptions after Pass Split, don't do this if computing Clump data
        ' Go through all the split hands - if a hand was not split, the strategy will not be changed.
        ' Only want to look for changes in EV when a hand is split, and different hands will have
        ' different EV impacts.  In particular, there can be many hands with different card composition
        ' that will have the same total.  It is insufficient to assume that all hands with the same total
        ' have the same EVs if a hand is split.
        For DC = 1 To 10
          If UCAllowed(DC) Then
            DealDCard(DC)
            For PT = 4 To 21
              For SC = 1 To 0 Step -1
                ' Must look at all pairs, including parts of hidden pairs, since
                ' Opt and TD stratgies could differ only by the split decision.
                For SP = 1 To 10
                  ' A pair rank SP is examined against this dealer card only when SplitIndex(SP,
                  ' DC) is positive.
                  If SplitIndex(SP, DC) > 0 Then
                    For N = 1 To NSplitHands
                      ' Split-hand set N is used only if marked Used at SPL. When its NN flag is
                      ' set, it is used only if CDPN is also set, so with CDPN off, NN sets
                      ' produce no rows.
                      If NPxHands(N).Used(SPL) And (NPxHands(N).NN = False Or CDPN) Then
                        ' The hand chain is rescanned from its head for every SP and N, so one
                        ' hand can yield several rows, one per pair and split-hand set that
                        ' disagrees.
                        i = PlayerHandTotal(PT, SC)
                        Do While i <> 0
                          ' Hands with PairIndex(SP) of 0 are skipped; a positive value is the
                          ' first index into SplitData and SplitEVs below.
                          If PlayerHands(i).PairIndex(SP) > 0 Then
                            ' A missing SplitData entry or a zero code both skip the hand; the
                            ' Nothing test also guards the .Strat read on the next line.
                            If (Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N) IsNot Nothing) Then
                              If (Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC) <> 0) Then
                                ' Only examine if hand is split, or not...
                                TDStrat = 0
                                ' TD's split codes 8 to 11 are folded back to 1, 2, 4 and 5 only
                                ' for two-card hands, the reverse of the pre-split lift; a TD code
                                ' of 9 becomes 2.
                                If PlayerHands(i).Hand.NumCards = 2 Then
                                  ' Must translate TD split strategy to standing value to compare.
                                  Select Case TD.StratTD(PT, SC).Strat(DC)
                                    Case 8
                                      TDStrat = 1
                                    Case 9
                                      TDStrat = 2
                                    Case 10
                                      TDStrat = 4
                                    Case 11
                                      TDStrat = 5
                                    Case Else
                                      TDStrat = TD.StratTD(PT, SC).Strat(DC)
                                  End Select
                                Else
                                  ' If not a two card hand, strategy has no opposite.
                                  TDStrat = TD.StratTD(PT, SC).Strat(DC)
                                End If

                                ' Alter TD strategy for legality, first on the Soft side, then on the BJ side.
                                If (Not TD.HandEVs(i).DPostallowed(DC)) Then
                                  ' Only low totals will be affected.  Soft hands will be handled OK by SC = 2
                                  ' Hard hands that cannot double but should hit will be counted correctly.
                                  Select Case TDStrat
                                    Case 2
                                      TDStrat = 4
                                    Case 3
                                      TDStrat = 1
                                  End Select
                                End If

                                ' When RPostallowed is 0, codes 5 and 6 become 4 and 1. As in the
                                ' pre-split pass, a code changed above is not changed again.
                                ' Example: a two-card TD code of 11 folds to 5, then becomes 4
                                ' here.
                                If TD.HandEVs(i).RPostallowed(DC) = 0 Then
                                  Select Case TDStrat
                                    Case 5
                                      TDStrat = 4
                                    Case 6
                                      TDStrat = 1
                                  End Select
                                End If

                                ' Opt's split code gets the same 8-to-11 fold as TD, but for any
                                ' card count and with no legality step. So an Opt code of 11
                                ' compares as 5 even where TDStrat was lowered to 4, which writes
                                ' a row.
                                Select Case Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC)
                                  Case 8
                                    OptStrat = 1
                                  Case 9
                                    OptStrat = 2
                                  Case 10
                                    OptStrat = 4
                                  Case 11
                                    OptStrat = 5
                                  Case Else
                                    OptStrat = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC)
                                End Select


                                If OptStrat <> TDStrat Then
                                  CardString = ""
                                  For JC = 1 To 10
                                    For IC = 1 To PlayerHands(i).Hand.Cards(JC)
                                      If JC = 1 Then
                                        CardString = CardString & "A"
                                      ElseIf JC = 10 Then
                                        CardString = CardString & "T"
                                      Else
                                        CardString = CardString & Format(JC)
                                      End If
                                    Next
                                  Next

                                  ' Rows continue at TI + SI, directly below the pre-split rows.
                                  ' Column F holds the pair rank, two spaces, then the split-hand
                                  ' set's Name.
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 0)
                                  xlrange.Formula = CardString
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 1)
                                  xlrange.Formula = DC
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 2)
                                  xlrange.Formula = PT
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 3)
                                  xlrange.Formula = SC
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 4)
                                  xlrange.Formula = PlayerHands(i).Hand.NumCards
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 5)
                                  xlrange.Formula = Format(SP) & "  " & NPxHands(N).Name
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 6)
                                  xlrange.Formula = "Post CD"
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 7)
                                  xlrange.Formula = "TD"
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 8)
                                  xlrange.Formula = C.StratShortText(Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC))
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 9)
                                  xlrange.Formula = C.StratShortText(TD.StratTD(PT, SC).Strat(DC))
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 10)
                                  ' K and M hold the split-state stand and DEV values for this
                                  ' pair and set, with the unsplit values beside them in L and N.
                                  xlrange.Formula = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(SP), N).StandEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 11)
                                  xlrange.Formula = PlayerHands(i).HandEVs.StandEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 12)
                                  xlrange.Formula = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(SP), N).DEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 13)
                                  xlrange.Formula = PlayerHands(i).HandEVs.DEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 14)
                                  xlrange.Formula = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).HitEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 15)
                                  ' P takes TD's HitEV from its unsplit EVs, while O uses Opt's
                                  ' split-state HitEV.
                                  xlrange.Formula = TD.HandEVs(i).EVs.HitEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 16)
                                  xlrange.Formula = (Opt.HandEVs(i).HandUsed(DC) <> 0)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI, 17)
                                  xlrange.Formula = (TD.HandEVs(i).HandUsed(DC) <> 0)

                                  ' SI counts only this pass, so TI + SI is the first free row for
                                  ' the third pass.
                                  SI = SI + 1
                                End If
                              End If
                            End If
                          End If
                          i = PlayerHands(i).NextHand
                        Loop

                      End If
                    Next N
                  End If
                Next SP
              Next SC
            Next PT
            UndealDCard(DC)
          End If
        Next DC

        ' The third pass repeats the same dealer, total, pair and split-set walk, but compares Opt
        ' with itself. TD supplies only column R.
        For DC = 1 To 10
          ' Look for cases where CD and Opt splitting strategy differ.
          ' Demonstrate that, with PS hand also offering that possibility, the CD provides improvement over
          ' the PS.  Not important for split bet decision, but still something that should be provided
          ' options - otherwise we will look like slackers.
          ' Here we examine cases where the splitting decision differs between the
          ' CD and Post split data.  Consider only the case when
          ' hand is split, otherwise we get lots of pointless exceptions.
          If UCAllowed(DC) Then
            DealDCard(DC)
            For PT = 4 To 21
              For SC = 1 To 0 Step -1
                ' Must look at all pairs, including parts of hidden pairs, since
                ' Opt and TD stratgies could differ only by the split decision.
                For SP = 1 To 10
                  If SplitIndex(SP, DC) > 0 Then
                    For N = 1 To NSplitHands
                      If NPxHands(N).Used(SPL) And (NPxHands(N).NN = False Or CDPN) Then
                        i = PlayerHandTotal(PT, SC)
                        Do While i <> 0
                          If PlayerHands(i).PairIndex(SP) > 0 Then
                            If (Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N) IsNot Nothing) Then
                              If (Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC) <> 0) Then
                                ' Codes are compared raw, with no 8-to-11 fold. An Opt split code
                                ' of 8 against an unsplit code of 1 counts as a difference here,
                                ' though the second pass's fold maps 8 to 1.
                                If Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC) <> Opt.HandEVs(i).EVs.Strat(DC) Then
                                  CardString = ""
                                  For JC = 1 To 10
                                    For IC = 1 To PlayerHands(i).Hand.Cards(JC)
                                      If JC = 1 Then
                                        CardString = CardString & "A"
                                      ElseIf JC = 10 Then
                                        CardString = CardString & "T"
                                      Else
                                        CardString = CardString & Format(JC)
                                      End If
                                    Next
                                  Next

                                  ' Rows continue at TI + SI + UNC. Columns C and D take the
                                  ' hand's own Total and Soft rather than the loop's PT and SC.
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 0)
                                  xlrange.Formula = CardString
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 1)
                                  xlrange.Formula = DC
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 2)
                                  xlrange.Formula = PlayerHands(i).Hand.Total
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 3)
                                  xlrange.Formula = PlayerHands(i).Hand.Soft
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 4)
                                  xlrange.Formula = PlayerHands(i).Hand.NumCards
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 5)
                                  xlrange.Formula = Format(SP) & "  " & NPxHands(N).Name
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 6)
                                  xlrange.Formula = "Post CD"
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 7)
                                  ' Column H says "CD" instead of "TD" because both sides of this
                                  ' comparison come from Opt.
                                  xlrange.Formula = "CD"
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 8)
                                  xlrange.Formula = C.StratShortText(Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).Strat(DC))
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 9)
                                  xlrange.Formula = C.StratShortText(Opt.HandEVs(i).EVs.Strat(DC))
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 10)
                                  xlrange.Formula = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(SP), N).StandEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 11)
                                  xlrange.Formula = PlayerHands(i).HandEVs.StandEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 12)
                                  xlrange.Formula = PlayerHands(i).SplitEVs(PlayerHands(i).PairIndex(SP), N).DEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 13)
                                  xlrange.Formula = PlayerHands(i).HandEVs.DEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 14)
                                  xlrange.Formula = Opt.HandEVs(i).SplitData(PlayerHands(i).PairIndex(SP), N).HitEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 15)
                                  xlrange.Formula = Opt.HandEVs(i).EVs.HitEV(DC)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 16)
                                  xlrange.Formula = (Opt.HandEVs(i).HandUsed(DC) <> 0)
                                  xlrange = xlsheet.Range("A7").Offset(TI + SI + UNC, 17)
                                  xlrange.Formula = (TD.HandEVs(i).HandUsed(DC) <> 0)

                                  ' UNC counts only this pass and is reported in B3 once all
                                  ' passes finish.
                                  UNC = UNC + 1
                                End If
                              End If
                            End If
                          End If
                          i = PlayerHands(i).NextHand
                        Loop
                      End If
                    Next N
                  End If
                Next SP
              Next SC
            Next PT
            ' Undealing before the next dealer card leaves the deal as it was before this pass.
            UndealDCard(DC)
          End If
        Next DC
      End If

      ' B1, B2 and B3 receive the pre-split, TD post-split and Opt post-split counts. All three
      ' are written even when the post-split passes were skipped.
      xlrange = xlsheet.Range("B1")
      xlrange.Formula = TI
      xlrange = xlsheet.Range("B2")
      xlrange.Formula = SI
      xlrange = xlsheet.Range("B3")
      xlrange.Formula = UNC

      ' When no pass wrote a row, A7 gets a message, so an empty result is told apart from a sheet
      ' that was not filled.
      If TI = 0 And SI = 0 And UNC = 0 Then
        xlrange = xlsheet.Range("A7")
        xlrange.Formula = "No Exceptions Found"
      End If

      ' Selecting A1 leaves the selection on the counts at the top of the sheet.
      xlrange = xlsheet.Range("A1")
      xlrange.Select()
    End If
    ' Clearing the local reference drops this method's hold on the worksheet object; it runs
    ' whether or not ComputeStrat was set.
    xlsheet = Nothing
  End Sub


#End Region

End Class
