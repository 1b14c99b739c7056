' Builds ExceptionsList by comparing the strategy codes in Opt with a reference code for the same
' hand, dealer upcard and split situation, and adds one entry for each mismatch. ComputeExceptions
' runs up to five passes in a fixed order: pre-split against TD, pre-split against Forced, and,
' only when CDP or CDPN holds, post-split against TD, post-split against Forced, and post-split
' against Opt's own unsplit code. Each pass deals upcard u with DealDCard before reading any
' per-upcard data and calls UndealDCard afterwards. It walks the hands of each total from
' PlayerHandTotal through their NextHand chain. Entries carry ExceptionType 1, 3, 7, 9 or 10, and
' a single NewException object is cleared with Empty and refilled before every AddException call.
Option Strict Off
Option Explicit On

Partial Public Class BJCA

    Public C As BJCAGlobalsClass
    ''' <summary>
    ''' Receives every entry that ComputeExceptions builds, through AddException; nothing in
    ''' ComputeExceptions clears it first, so earlier contents stay in place.
    ''' </summary>
    Public ExceptionsList As BJCAExceptionListClass

    ''' <summary>
    ''' Reads Opt, TD and Forced (their HandEVs and StratTD) together with PlayerHands, NPxHands and
    ''' the rule flags, so these must be set up before the call. The four reference passes and the
    ''' lookforward pass share the same loop skeleton and differ only in where the reference code
    ''' comes from and which ExceptionType they record.
    ''' </summary>
    Private Sub ComputeExceptions()
        ' pch runs over totals 4 to 21 and pindex over 1 then 0, as the two keys of
        ' PlayerHandTotal. In the pre-split passes pr is a hand index. In the post-split passes pr
        ' becomes the pair card 1 to 10, and ph takes over as the hand index.
        Dim pindex, pch, u, pr, ph As Integer
        Dim NewException As BJCAExceptionClass
        ' TRO is the reference code after translation into the range that Opt's code is compared
        ' in. IOpt is Opt's post-split code after the same folding. k indexes NPxHands from 1 to
        ' NSplitHands and is stored as SplitHand.
        Dim k, IOpt, TRO As Integer

        ' Only one exception object exists for the whole run; each match calls Empty on it and
        ' then sets Index, Upcard, Paircard, ExceptionType, SplitHand, ShoeState and ExceptionName
        ' again before handing it to AddException.
        NewException = New BJCAExceptionClass


        ' Pre-split comparison against TD; the whole block is skipped when TD.ComputeStrat is
        ' false.
        If TD.ComputeStrat Then

            '........Pre-split hands......................
            For u = 1 To 10
                ' GoTo 2000 jumps past both DealDCard and UndealDCard, so a disallowed upcard is
                ' never dealt and the two calls stay paired for every upcard that is processed.
                If Not UCAllowed(u) Then GoTo 2000
                ' Every read of Prob(u), the strategy arrays and split data for this upcard
                ' happens between this call and the matching UndealDCard(u) at the bottom of the
                ' upcard body.
                Call DealDCard(u)
                ' Totals 4 through 21 are scanned, with pindex 1 handled before pindex 0.
                ' PlayerHandTotal(pch, pindex) gives the first hand index of a chain, and 0 means
                ' there is no hand for that key.
                For pch = 4 To 21
                    For pindex = 1 To 0 Step -1
                        pr = PlayerHandTotal(pch, pindex)
                        ' The chain ends when NextHand yields 0; an empty key gives pr = 0 and the
                        ' Do loop body never runs.
                        Do While pr <> 0
                            ' Only hands with a nonzero probability against this upcard and at
                            ' least two cards are compared; all other hands just advance along the
                            ' chain.
                            If PlayerHands(pr).HandEVs.Prob(u) > 0 And PlayerHands(pr).Hand.NumCards >= 2 Then
                                ' TRO starts at 0. If the soft-12 branch below runs with HSA true,
                                ' TRO stays 0, so any nonzero Opt code for that hand is reported.
                                TRO = 0
                                ' For a two-card hand whose own TD code (read from TD.HandEVs) is
                                ' one of 7 to 11, the code from TD.StratTD for the total is lifted
                                ' into the 7-to-11 range instead of being used as is. Every other
                                ' hand takes the Else path.
                                If PlayerHands(pr).Hand.NumCards = 2 And (TD.HandEVs(pr).EVs.Strat(u) = 7 Or TD.HandEVs(pr).EVs.Strat(u) = 8 Or TD.HandEVs(pr).EVs.Strat(u) = 10 Or TD.HandEVs(pr).EVs.Strat(u) = 9 Or TD.HandEVs(pr).EVs.Strat(u) = 11) Then
                                    ' A two-card soft 12 is handled apart from the total-based
                                    ' table: TRO becomes 7 when HSA is false, and StratTD is not
                                    ' consulted at all.
                                    If PlayerHands(pr).Hand.Total = 12 And PlayerHands(pr).Hand.Soft Then
                                        If Not HSA Then
                                            TRO = 7
                                        End If
                                    Else
                                        ' Worked mapping: StratTD code 1 becomes 8, and 2 or 3
                                        ' become 9. Code 4 becomes 10. Code 5 becomes 11 with SAS
                                        ' and 10 without. Code 6 becomes 11 with SAS and 8
                                        ' without. Codes outside 1 to 6 pass through unchanged.
                                        Select Case TD.StratTD(pch, pindex).Strat(u)
                                            Case 1               'refSL -> SL
                                                TRO = 8
                                            Case 2, 3            'RDDS -> RDSS, RDDS2
                                                TRO = 9
                                            Case 4              'RDBS -> RDBS2
                                                TRO = 10
                                            Case 5               'RTSS -> RTSS2 (hit without SAS)
                                                If SAS Then TRO = 11 Else TRO = 10
                                            Case 6               'RTSS3 (stand without SAS)
                                                If SAS Then TRO = 11 Else TRO = 8
                                            Case Else
                                                TRO = TD.StratTD(pch, pindex).Strat(u)
                                        End Select
                                    End If
                                Else
                                    ' Hands with three or more cards, and two-card hands whose TD
                                    ' code lies outside 7 to 11, take the total-based code
                                    ' directly and then drop the options this hand may not use.
                                    TRO = TD.StratTD(pch, pindex).Strat(u)
                                    ' When DPreallowed(u) is false, code 2 falls to 4 and code 3
                                    ' falls to 1; every other code is kept.
                                    If Not TD.HandEVs(pr).DPreallowed(u) Then
                                        Select Case TRO
                                            Case 2          'RDD -> RD
                                                TRO = 4
                                            Case 3          'RDS -> RS
                                                TRO = 1
                                        End Select
                                    End If
                                    ' RPreallowed is tested against 0. When it is 0, code 5 falls
                                    ' to 4 and code 6 falls to 1. The outputs 4 and 1 match
                                    ' neither this step's cases nor the DPreallowed step's cases,
                                    ' so the order of the two steps does not change the result.
                                    If TD.HandEVs(pr).RPreallowed(u) = 0 Then
                                        Select Case TRO
                                            Case 5      ' RTS -> R
                                                TRO = 4
                                            Case 6      'refRS -> refR
                                                TRO = 1
                                        End Select
                                    End If
                                End If

                                ' An entry is made only when Opt's code for this hand and upcard
                                ' is nonzero and differs from TRO. An Opt code of 0 is never
                                ' reported, whatever TRO holds.
                                If Opt.HandEVs(pr).EVs.Strat(u) <> TRO And _
                                   Opt.HandEVs(pr).EVs.Strat(u) <> 0 _
                                Then
                                    ' Type 1 records a pre-split difference from TD. Paircard and
                                    ' SplitHand are 0 because no split is involved, and ShoeState
                                    ' is the fixed text "Pre-Split".
                                    NewException.Empty()
                                    NewException.Index = pr
                                    NewException.Upcard = u
                                    NewException.Paircard = 0
                                    NewException.ExceptionType = 1
                                    NewException.SplitHand = 0
                                    NewException.ShoeState = "Pre-Split"
                                    ' Example: for upcard 6 the name reads as the GetHandString
                                    ' text, then " v 6 ", then C.StratShortText of Opt's raw code,
                                    ' then " Pre-Split". The name always shows Opt's code, never
                                    ' TRO.
                                    NewException.ExceptionName = GetHandString(PlayerHands(pr).Hand) & " v " & _
                                                                 CStr(u) & " " & _
                                                                 C.StratShortText(Opt.HandEVs(pr).EVs.Strat(u)) & _
                                                                 " Pre-Split"
                                    ExceptionsList.AddException(NewException)
                                End If
                            End If
                            ' The hand advances whether or not it was compared; without this line
                            ' the Do loop would revisit the same hand forever.
                            pr = PlayerHands(pr).NextHand
                        Loop
                    Next
                Next
                ' Ends the dealt state for this upcard; the 2000 label lies after this call, so
                ' only upcards that were dealt get undealt.
                Call UndealDCard(u)
2000:
            Next
        End If

        ' Pre-split comparison against Forced. Only hands longer than Forced.NCardsCD go through
        ' the same total-based translation as the TD pass; shorter hands are compared with
        ' Forced's own per-hand code.
        If Forced.ComputeStrat Then

            'Pre-Split
            For u = 1 To 10
                ' Same pairing as in the TD pass: skipping jumps past both DealDCard and
                ' UndealDCard.
                If Not UCAllowed(u) Then GoTo 3000
                Call DealDCard(u)
                For pch = 4 To 21
                    For pindex = 1 To 0 Step -1
                        pr = PlayerHandTotal(pch, pindex)
                        Do While pr <> 0
                            ' The same filter as before: nonzero probability against this upcard
                            ' and at least two cards.
                            If PlayerHands(pr).HandEVs.Prob(u) > 0 And PlayerHands(pr).Hand.NumCards >= 2 Then
                                ' Example: with NCardsCD = 2, a three-card hand takes this branch
                                ' and uses Forced.StratTD, while a two-card hand falls to the
                                ' direct comparison in the Else branch.
                                If PlayerHands(pr).Hand.NumCards > Forced.NCardsCD Then
                                    TRO = 0
                                    ' The two-card test reads Forced.HandEVs here instead of TD's.
                                    ' HSA and SAS steer the result exactly as in the TD pass, so
                                    ' the same soft-12 and 1-to-6 mappings apply.
                                    If PlayerHands(pr).Hand.NumCards = 2 And (Forced.HandEVs(pr).EVs.Strat(u) = 7 Or Forced.HandEVs(pr).EVs.Strat(u) = 8 Or Forced.HandEVs(pr).EVs.Strat(u) = 10 Or Forced.HandEVs(pr).EVs.Strat(u) = 9 Or Forced.HandEVs(pr).EVs.Strat(u) = 11) Then
                                        If PlayerHands(pr).Hand.Total = 12 And PlayerHands(pr).Hand.Soft Then
                                            If Not HSA Then
                                                TRO = 7
                                            End If
                                        Else
                                            Select Case Forced.StratTD(pch, pindex).Strat(u)
                                                Case 1               'refSL -> SL
                                                    TRO = 8
                                                Case 2, 3            'RDDS -> RDSS, RDDS2
                                                    TRO = 9
                                                Case 4              'RDBS -> RDBS2
                                                    TRO = 10
                                                Case 5               'RTSS -> RTSS2 (hit without SAS)
                                                    If SAS Then TRO = 11 Else TRO = 10
                                                Case 6               'RTSS3 (stand without SAS)
                                                    If SAS Then TRO = 11 Else TRO = 8
                                                Case Else
                                                    TRO = Forced.StratTD(pch, pindex).Strat(u)
                                            End Select
                                        End If
                                    Else
                                        ' The code from Forced.StratTD is reduced by Forced's own
                                        ' DPreallowed and RPreallowed flags, using the same 2→4,
                                        ' 3→1, 5→4, 6→1 steps.
                                        TRO = Forced.StratTD(pch, pindex).Strat(u)
                                        If Not Forced.HandEVs(pr).DPreallowed(u) Then
                                            Select Case TRO
                                                Case 2          'RDD -> RD
                                                    TRO = 4
                                                Case 3          'RDS -> RS
                                                    TRO = 1
                                            End Select
                                        End If
                                        If Forced.HandEVs(pr).RPreallowed(u) = 0 Then
                                            Select Case TRO
                                                Case 5      ' RTS -> R
                                                    TRO = 4
                                                Case 6      'refRS -> refR
                                                    TRO = 1
                                            End Select
                                        End If
                                    End If

                                    ' Same test as for type 1: a nonzero Opt code that differs
                                    ' from the translated Forced code.
                                    If Opt.HandEVs(pr).EVs.Strat(u) <> TRO And _
                                       Opt.HandEVs(pr).EVs.Strat(u) <> 0 _
                                    Then
                                        NewException.Empty()
                                        NewException.Index = pr
                                        NewException.Upcard = u
                                        NewException.Paircard = 0
                                        ' Type 3 is recorded by both Forced pre-split branches, so
                                        ' ExceptionType alone does not show whether an entry came
                                        ' from the total-based or the per-hand comparison.
                                        NewException.ExceptionType = 3
                                        NewException.SplitHand = 0
                                        NewException.ShoeState = "Pre-Split"
                                        NewException.ExceptionName = GetHandString(PlayerHands(pr).Hand) & " v " & _
                                                                     CStr(u) & " " & _
                                                                     C.StratShortText(Opt.HandEVs(pr).EVs.Strat(u)) & _
                                                                     " Pre-Split"
                                        ExceptionsList.AddException(NewException)
                                    End If
                                Else
                                    ' At or below NCardsCD cards, Opt's code is compared directly
                                    ' with Forced's own code for the hand, with no translation and
                                    ' no allowance steps. An Opt code of 0 is again never
                                    ' reported.
                                    If (Opt.HandEVs(pr).EVs.Strat(u) <> Forced.HandEVs(pr).EVs.Strat(u) And _
                                       Opt.HandEVs(pr).EVs.Strat(u) <> 0) Then
                                        NewException.Empty()
                                        NewException.Index = pr
                                        NewException.Upcard = u
                                        NewException.Paircard = 0
                                        NewException.ExceptionType = 3
                                        NewException.SplitHand = 0
                                        NewException.ShoeState = "Pre-Split"
                                        NewException.ExceptionName = GetHandString(PlayerHands(pr).Hand) & " v " & _
                                                                      CStr(u) & " " & _
                                                                      C.StratShortText(Opt.HandEVs(pr).EVs.Strat(u)) & _
                                                                      " Pre-Split"
                                        ExceptionsList.AddException(NewException)
                                    End If
                                End If
                            End If
                            ' Advances along the chain on every path, including hands that failed
                            ' the probability or card-count filter.
                            pr = PlayerHands(pr).NextHand
                        Loop
                    Next
                Next
                ' Undeals only upcards that passed UCAllowed; the 3000 label follows this call.
                Call UndealDCard(u)
3000:
            Next
        End If

        '.....Post-split hands

        'Deal on a dealer card
        If CDP Or CDPN Then

            ' Post-split comparison against TD, reached only under CDP or CDPN and skipped when
            ' TD.ComputeStrat is false. Here Opt's split data is compared with TD.StratTD.
            If TD.ComputeStrat Then

                For u = 1 To 10
                    ' Skipping an upcard jumps to 4000, past both DealDCard and UndealDCard.
                    If Not UCAllowed(u) Then GoTo 4000
                    Call DealDCard(u)
                    ' Loop nesting is u, pch, pindex, pr, k, ph. The SplitIndex and NPxHands tests
                    ' do not depend on the total, but they are evaluated again for every pch and
                    ' pindex.
                    For pch = 4 To 21
                        For pindex = 1 To 0 Step -1

                            'Loop over all player hands to figure out if we have some of each case
                            For pr = 1 To 10
                                ' Pair cards with SplitIndex(pr, u) of 0 or less are passed over
                                ' for this upcard.
                                If SplitIndex(pr, u) > 0 Then
                                    For k = 1 To NSplitHands
                                        ' An NPxHands entry takes part only when Used(SPL) is true
                                        ' and either its NN is 0 or CDPN is set. With CDP alone,
                                        ' entries with a nonzero NN are left out.
                                        If NPxHands(k).Used(SPL) And (NPxHands(k).NN = 0 Or CDPN) Then
                                            ph = PlayerHandTotal(pch, pindex)
                                            Do While ph <> 0
                                                ' PairIndex(pr) > 0 selects hands that carry data
                                                ' for this pair card; that index and k together
                                                ' address both SplitData and SplitEVs.
                                                If PlayerHands(ph).HandEVs.Prob(u) > 0 And PlayerHands(ph).PairIndex(pr) > 0 Then
                                                    ' An Opt SplitData slot that is Nothing is passed
                                                    ' over before any of its members is read.
                                                    If Not (Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k) Is Nothing) Then
                                                        ' Slots whose Opt split code is 0, or whose
                                                        ' StandEV(u) in SplitEVs is exactly 0, are not
                                                        ' compared.
                                                        If Not Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u) = 0 And _
                                                           Not PlayerHands(ph).SplitEVs(PlayerHands(ph).PairIndex(pr), k).StandEV(u) = 0 Then
                                                            TRO = 0
                                                            ' Post-split folding runs the other way from
                                                            ' pre-split. On a two-card hand, StratTD codes 8, 9,
                                                            ' 10 and 11 fall to 1, 2, 4 and 5, and IOpt below
                                                            ' folds Opt's code the same way, so both sides meet
                                                            ' in the lower range. Example: code 9 becomes 2,
                                                            ' while code 7 stays 7.
                                                            If PlayerHands(ph).Hand.NumCards = 2 Then
                                                                Select Case TD.StratTD(pch, pindex).Strat(u)
                                                                    Case 8
                                                                        TRO = 1 'refSL -> SL
                                                                    Case 9
                                                                        TRO = 2 'RDDS -> RDSS, RDDS2
                                                                    Case 10
                                                                        TRO = 4 'RDBS -> RDBS2
                                                                    Case 11
                                                                        TRO = 5 'RTSS -> RTSS2, RTSS3
                                                                    Case Else
                                                                        TRO = TD.StratTD(pch, pindex).Strat(u)
                                                                End Select
                                                            Else
                                                                TRO = TD.StratTD(pch, pindex).Strat(u)
                                                            End If
                                                            ' The post-split flags DPostallowed and RPostallowed
                                                            ' replace the pre-split ones. The reductions are the
                                                            ' same: 2→4 and 3→1, then 5→4 and 6→1 when
                                                            ' RPostallowed(u) is 0.
                                                            If Not TD.HandEVs(ph).DPostallowed(u) Then
                                                                Select Case TRO
                                                                    Case 2      'DD -> D
                                                                        TRO = 4
                                                                    Case 3      'DS -> S
                                                                        TRO = 1
                                                                End Select
                                                            End If
                                                            If TD.HandEVs(ph).RPostallowed(u) = 0 Then
                                                                Select Case TRO
                                                                    Case 5  'RTS -> R
                                                                        TRO = 4
                                                                    Case 6  'refRS -> refR
                                                                        TRO = 1
                                                                End Select
                                                            End If
                                                            ' Opt's split code is folded 8→1, 9→2, 10→4, 11→5
                                                            ' whatever the card count, and without allowance
                                                            ' steps. Example: Opt code 10 against StratTD 4 on a
                                                            ' three-card hand gives IOpt 4 and TRO 4, so no
                                                            ' entry is made.
                                                            Select Case Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                Case 8
                                                                    IOpt = 1            'refSL -> SL
                                                                Case 9
                                                                    IOpt = 2            'RDDS -> RDSS, RDDS2
                                                                Case 10
                                                                    IOpt = 4            'RDBS -> RDBS2
                                                                Case 11
                                                                    IOpt = 5            'RTSS -> RTSS2, RTSS3
                                                                Case Else
                                                                    IOpt = Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                            End Select
                                                            ' The name is built from the folded IOpt, so its
                                                            ' short text can differ from the raw code stored in
                                                            ' Opt's SplitData.
                                                            If IOpt <> TRO Then
                                                                NewException.Empty()
                                                                NewException.Index = ph
                                                                NewException.Upcard = u
                                                                NewException.Paircard = pr
                                                                ' Type 7 records a post-split difference from the
                                                                ' total-based reference. ShoeState joins the pair
                                                                ' card and the NPxHands name with two spaces; for
                                                                ' example, pair card 8 gives "8", two spaces, then
                                                                ' the name.
                                                                NewException.ExceptionType = 7
                                                                NewException.SplitHand = k
                                                                NewException.ShoeState = CStr(pr) & "  " & NPxHands(k).Name
                                                                NewException.ExceptionName = GetHandString(PlayerHands(ph).Hand) & " v " & _
                                                                                             CStr(u) & " " & _
                                                                                             C.StratShortText(IOpt) & _
                                                                                             " Post-Split " & CStr(pr) & "  " & _
                                                                                             NPxHands(k).Name
                                                                ExceptionsList.AddException(NewException)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                ' Advances to the next hand of the same total on
                                                ' every path, including slots that were Nothing or
                                                ' had a zero code.
                                                ph = PlayerHands(ph).NextHand
                                            Loop
                                        End If
                                    Next k
                                End If
                            Next pr
                        Next pindex
                    Next pch
                    ' Undoes the upcard dealt for this pass; the 4000 label follows it.
                    Call UndealDCard(u)
4000:
                Next u
            End If

            ' Post-split comparison against Forced, also reached only under CDP or CDPN, and
            ' skipped when Forced.ComputeStrat is false.
            If Forced.ComputeStrat Then

                For u = 1 To 10
                    ' Skipping jumps to 5000, leaving DealDCard and UndealDCard paired.
                    If Not UCAllowed(u) Then GoTo 5000
                    Call DealDCard(u)
                    For pch = 4 To 21
                        For pindex = 1 To 0 Step -1
                            'Loop over all player hands to figure out if we have some of each case
                            For pr = 1 To 10
                                If SplitIndex(pr, u) > 0 Then
                                    For k = 1 To NSplitHands
                                        ' The same NPxHands filter as the TD post-split pass:
                                        ' Used(SPL), and either NN = 0 or CDPN.
                                        If NPxHands(k).Used(SPL) And (NPxHands(k).NN = 0 Or CDPN) Then
                                            ph = PlayerHandTotal(pch, pindex)
                                            Do While ph <> 0
                                                If PlayerHands(ph).HandEVs.Prob(u) > 0 And PlayerHands(ph).PairIndex(pr) > 0 Then
                                                    If Not (Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k) Is Nothing) Then
                                                        If Not Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u) = 0 And _
                                                           Not PlayerHands(ph).SplitEVs(PlayerHands(ph).PairIndex(pr), k).StandEV(u) = 0 Then
                                                            ' Hands longer than Forced.NCardsCD use
                                                            ' Forced.StratTD with the two-card folding and
                                                            ' post-split allowances, and record type 7 just like
                                                            ' the TD pass. Shorter hands go to the Else branch
                                                            ' and are compared with Forced's own split data as
                                                            ' type 9.
                                                            If PlayerHands(ph).Hand.NumCards > Forced.NCardsCD Then
                                                                TRO = 0
                                                                If PlayerHands(ph).Hand.NumCards = 2 Then
                                                                    Select Case Forced.StratTD(pch, pindex).Strat(u)
                                                                        Case 8
                                                                            TRO = 1 ' refSL -> SL
                                                                        Case 9
                                                                            TRO = 2 'RDDS -> RDSS, RDDS2
                                                                        Case 10
                                                                            TRO = 4 'RDBS -> RDBS2
                                                                        Case 11
                                                                            TRO = 5 'RTSS -> RTSS2, RTSS3
                                                                        Case Else
                                                                            TRO = Forced.StratTD(pch, pindex).Strat(u)
                                                                    End Select
                                                                Else
                                                                    TRO = Forced.StratTD(pch, pindex).Strat(u)
                                                                End If
                                                                ' Forced's DPostallowed and RPostallowed reduce the
                                                                ' code in the same order and with the same mappings
                                                                ' as in the TD post-split pass.
                                                                If Not Forced.HandEVs(ph).DPostallowed(u) Then
                                                                    Select Case TRO
                                                                        Case 2      'DD -> D
                                                                            TRO = 4
                                                                        Case 3      'DS -> S
                                                                            TRO = 1
                                                                    End Select
                                                                End If
                                                                If Forced.HandEVs(ph).RPostallowed(u) = 0 Then
                                                                    Select Case TRO
                                                                        Case 5  'RTS -> R
                                                                            TRO = 4
                                                                        Case 6  'refRS -> refR
                                                                            TRO = 1
                                                                    End Select
                                                                End If
                                                                ' Opt's split code is folded exactly as in the TD
                                                                ' pass, so a type 7 entry from either pass compares
                                                                ' values in the same range.
                                                                Select Case Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                    Case 8
                                                                        IOpt = 1            'refSL -> SL
                                                                    Case 9
                                                                        IOpt = 2            'RDDS -> RDSS, RDDS2
                                                                    Case 10
                                                                        IOpt = 4            'RDBS -> RDBS2
                                                                    Case 11
                                                                        IOpt = 5            'RTSS -> RTSS2, RTSS3
                                                                    Case Else
                                                                        IOpt = Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                End Select
                                                                If IOpt <> TRO Then
                                                                    NewException.Empty()
                                                                    NewException.Index = ph
                                                                    NewException.Upcard = u
                                                                    NewException.Paircard = pr
                                                                    NewException.ExceptionType = 7
                                                                    NewException.SplitHand = k
                                                                    NewException.ShoeState = CStr(pr) & "  " & NPxHands(k).Name
                                                                    NewException.ExceptionName = GetHandString(PlayerHands(ph).Hand) & " v " & _
                                                                                                 CStr(u) & " " & _
                                                                                                 C.StratShortText(IOpt) & _
                                                                                                 " Post-Split " & CStr(pr) & "  " & _
                                                                                                 NPxHands(k).Name
                                                                    ExceptionsList.AddException(NewException)
                                                                End If
                                                            Else
                                                                ' Forced's split code for this pair card and k is
                                                                ' folded 8→1, 9→2, 10→4, 11→5 with no card-count
                                                                ' test and no allowance steps, matching how IOpt is
                                                                ' folded next.
                                                                Select Case Forced.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                    Case 8
                                                                        TRO = 1 'refSL -> SL
                                                                    Case 9
                                                                        TRO = 2 'RDDS -> RDSS, RDDS2
                                                                    Case 10
                                                                        TRO = 4 'RDBS -> RDBS2
                                                                    Case 11
                                                                        TRO = 5 'RTSS -> RTSS2, RTSS3
                                                                    Case Else
                                                                        TRO = Forced.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                End Select
                                                                ' Opt's side is folded the same way, so the
                                                                ' comparison sees both codes in the reduced range.
                                                                ' Example: Forced 11 and Opt 5 both become 5, and no
                                                                ' entry is made.
                                                                Select Case Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                    Case 8
                                                                        IOpt = 1 'refSL -> SL
                                                                    Case 9
                                                                        IOpt = 2 'RDDS -> RDSS, RDDS2
                                                                    Case 10
                                                                        IOpt = 4 'RDBS -> RDBS2
                                                                    Case 11
                                                                        IOpt = 5 'RTSS -> RTSS2, RTSS3
                                                                    Case Else
                                                                        IOpt = Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)
                                                                End Select
                                                                '.....Generate the exception if necessary
                                                                If IOpt <> TRO Then
                                                                    NewException.Empty()
                                                                    NewException.Index = ph
                                                                    NewException.Upcard = u
                                                                    NewException.Paircard = pr
                                                                    ' Type 9 marks the per-hand Forced post-split
                                                                    ' comparison for hands at or below NCardsCD cards;
                                                                    ' ShoeState and the name follow the type 7 layout.
                                                                    NewException.ExceptionType = 9
                                                                    NewException.SplitHand = k
                                                                    NewException.ShoeState = CStr(pr) & "  " & NPxHands(k).Name
                                                                    NewException.ExceptionName = GetHandString(PlayerHands(ph).Hand) & " v " & _
                                                                                                 CStr(u) & " " & _
                                                                                                 C.StratShortText(IOpt) & _
                                                                                                 " Post-Split " & CStr(pr) & "  " & _
                                                                                                 NPxHands(k).Name
                                                                    ExceptionsList.AddException(NewException)
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                ' Advances along the chain on every path through the
                                                ' nested tests.
                                                ph = PlayerHands(ph).NextHand
                                            Loop
                                        End If
                                    Next k
                                End If
                            Next pr
                        Next pindex
                    Next pch
                    ' Closes the dealt state for this upcard; the 5000 label follows it.
                    Call UndealDCard(u)
5000:
                Next u
            End If

            ' Post-split lookforward.....another generation loop
            For u = 1 To 10
                ' The lookforward pass runs whenever CDP or CDPN holds, regardless of either
                ' ComputeStrat flag, and compares Opt with itself. A skipped upcard jumps to the
                ' Lookahead label past both deal calls.
                If Not UCAllowed(u) Then GoTo Lookahead
                Call DealDCard(u)
                For pch = 4 To 21
                    For pindex = 1 To 0 Step -1
                        'Loop over all player hands to figure out if we have some of each case
                        For pr = 1 To 10
                            If SplitIndex(pr, u) > 0 Then
                                For k = 1 To NSplitHands
                                    ' The same pair-card and NPxHands filters as the reference
                                    ' passes decide which split slots are examined.
                                    If NPxHands(k).Used(SPL) And (NPxHands(k).NN = 0 Or CDPN) Then
                                        ph = PlayerHandTotal(pch, pindex)
                                        Do While ph <> 0
                                            If PlayerHands(ph).HandEVs.Prob(u) > 0 And PlayerHands(ph).PairIndex(pr) > 0 Then
                                                If Not (Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k) Is Nothing) Then
                                                    ' A slot is skipped when its Opt split code is 0 or
                                                    ' its StandEV(u) is exactly 0, as in the passes
                                                    ' above.
                                                    If Not Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u) = 0 And _
                                                       Not PlayerHands(ph).SplitEVs(PlayerHands(ph).PairIndex(pr), k).StandEV(u) = 0 Then
                                                        ' Reports when Opt's raw split code differs from
                                                        ' Opt's unsplit code for the same hand and upcard.
                                                        ' Neither side is folded here, so an 8 against a 1
                                                        ' counts as a difference.
                                                        If Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u) <> Opt.HandEVs(ph).EVs.Strat(u) Then
                                                            NewException.Empty()
                                                            NewException.Index = ph
                                                            NewException.Upcard = u
                                                            NewException.Paircard = pr
                                                            ' Type 10 marks a split code that departs from the
                                                            ' hand's own unsplit code. The name shows the raw
                                                            ' split code through C.StratShortText.
                                                            NewException.ExceptionType = 10
                                                            NewException.SplitHand = k
                                                            NewException.ShoeState = CStr(pr) & "  " & NPxHands(k).Name
                                                            NewException.ExceptionName = GetHandString(PlayerHands(ph).Hand) & " v " & _
                                                                                         CStr(u) & " " & _
                                                                                         C.StratShortText(Opt.HandEVs(ph).SplitData(PlayerHands(ph).PairIndex(pr), k).Strat(u)) & _
                                                                                         " Post-Split " & CStr(pr) & "  " & _
                                                                                         NPxHands(k).Name
                                                            ExceptionsList.AddException(NewException)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' Moves to the next hand of this total; a NextHand of
                                            ' 0 ends the walk.
                                            ph = PlayerHands(ph).NextHand
                                        Loop
                                    End If
                                Next k
                            End If
                        Next pr
                    Next pindex
                Next pch
                ' Undoes the upcard before the Lookahead label, which is reached directly only by
                ' upcards that were never dealt.
                Call UndealDCard(u)
Lookahead:
            Next u

        End If 'Deal on a dealer paircard not allowed for post-split hands
    End Sub

End Class
