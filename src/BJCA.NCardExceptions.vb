' Scans the TD, TC and Forced strategy sets for hands where the strategy for a hand of a given
' number of cards differs from the set's StratTD strategy, records each difference in
' NCardExceptionsList, and writes all results to an Excel workbook. ComputeNCardExceptions runs
' the same nested scan over each set whose ComputeStrat flag is True. For every total, softness,
' upcard and card count it calls ComputeNCardStratEVs and tags each exception with type 11, 12 or
' 13 by set. PrintToExcel attaches to or starts Excel, gets the workbook at ExcelFilePath and
' calls the section printers in a fixed order.
Option Strict Off
Option Explicit On

Partial Public Class BJCA

    ' The BJCA class is the class-container for all of the variables in the program,
    ' and is the means by which data is passed between forms and modules.
    ''' <summary>
    ''' This list receives every exception found by ComputeNCardExceptions, from all three strategy
    ''' sets.
    ''' </summary>
    Public NCardExceptionsList As BJCANCardExceptionListClass
    ''' <summary>
    ''' Path used by PrintToExcel both to look up an already open workbook and to open the file; it
    ''' must be set before printing.
    ''' </summary>
    Public ExcelFilePath As String

    ''' <summary>
    ''' For each set the loops give 18 totals x 2 softness values x 10 upcards x 20 card counts =
    ''' 7200 candidate checks. Cells that are Nothing, have zero NetProb or carry strategy code 0
    ''' are skipped before any EV is computed. The list is not cleared here, so every exception
    ''' found is added to whatever NCardExceptionsList already holds.
    ''' </summary>
    Private Sub ComputeNCardExceptions()

        Dim i As Integer
        Dim TestStrat As New BJCAStrategyClass
        Dim Exc As New BJCANCardExceptionClass
        Dim StratTDi As BJCATDStratClass
        ' Despite its name, this flag is True when the n-card strategy agrees with the base
        ' strategy; an exception is recorded only when it is False.
        Dim NonEqual As Boolean
        Dim Total, Soft, Upcard As Integer

        ' Only sets whose ComputeStrat is True are scanned; the three blocks differ only in the
        ' set they read and the ExceptionType they stamp.
        If TD.ComputeStrat = True Then

            For Total = 4 To 21

                For Soft = 0 To 1

                    For Upcard = 1 To 10

                        ' i is the number of cards in the hand, from 2 to 21; for each count
                        ' ComputeNCardStratEVs returns a strategy object for this one total,
                        ' softness and upcard.
                        For i = 2 To 21

                            If Not TD.StratTD(Total, Soft) Is Nothing Then

                                ' Both sides of And are evaluated, which works here only because
                                ' the cell was already checked for Nothing on the line above.
                                If TD.StratTD(Total, Soft).NetProb(Upcard) > 0 And TD.StratTD(Total, Soft).Strat(Upcard) <> 0 Then
                                    StratTDi = New BJCATDStratClass
                                    StratTDi = ComputeNCardStratEVs(TD, Total, Soft, Upcard, i, False, False, True)

                                    ' Compound base codes are resolved before comparing: the base
                                    ' entry agrees with the n-card result either on its primary
                                    ' action or, when the n-card hand cannot take that action, on
                                    ' its fallback.
                                    Select Case TD.StratTD(Total, Soft).Strat(Upcard)

                                        Case 2 ' D/H
                                            ' A NetDProb of zero means this n-card hand cannot
                                            ' double, so agreement means the n-card code is 4, the
                                            ' hit fallback; otherwise it must be 2. Example: base
                                            ' code 2, and a 3-card hand with NetDProb 0 and n-card
                                            ' code 4, gives NonEqual True and no exception.
                                            If StratTDi.NetDProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 4)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 2)
                                            End If

                                        Case 3 ' D/S
                                            ' Same rule for D/S, where the fallback when doubling
                                            ' is impossible is stand, code 1.
                                            If StratTDi.NetDProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 1)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 2)
                                            End If

                                        Case 5 ' Rh/H
                                            ' A NetSurrProb of zero means surrender is
                                            ' unavailable, so the Rh/H entry agrees only with code
                                            ' 4; otherwise the n-card code must be 5.
                                            If StratTDi.NetSurrProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 4)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 5)
                                            End If

                                        Case 6 ' Rs/S
                                            ' Rs/S falls back to stand, code 1, when surrender is
                                            ' unavailable; otherwise it must be 5.
                                            If StratTDi.NetSurrProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 1)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 5)
                                            End If

                                        Case Else ' Straight comparison.
                                            ' Codes other than 2, 3, 5 and 6 must match the n-card
                                            ' code exactly.
                                            NonEqual = (StratTDi.Strat(Upcard) = TD.StratTD(Total, Soft).Strat(Upcard))

                                    End Select

                                    ' An exception needs the n-card hand to be reachable (nonzero
                                    ' NetProb) and to disagree. All EVs come from the n-card
                                    ' result. Soft index 0 gives Exc.Soft True and the letter S,
                                    ' and index 1 gives False and H. Example: i = 3, Soft = 0,
                                    ' Total = 18 and Upcard = 10 give the name "3-Card S18 v 10 "
                                    ' followed by the short strategy text.
                                    If StratTDi.NetProb(Upcard) <> 0 And NonEqual = False Then
                                        Exc.Total = Total : Exc.Soft = (Soft = 0)
                                        Exc.Upcard = Upcard : Exc.NCards = i
                                        Exc.Strat = StratTDi.Strat(Upcard)
                                        Exc.SEV = StratTDi.StratStandEV(Upcard) : Exc.HEV = StratTDi.StratHitEV(Upcard) : Exc.DEV = StratTDi.StratDEV(Upcard)
                                        Exc.SurrEV = StratTDi.StratSurrEV(Upcard)
                                        Exc.ExceptionType = 11
                                        Exc.ExceptionName = CStr(i) & "-Card "
                                        If Soft = 0 Then Exc.ExceptionName &= "S" Else Exc.ExceptionName &= "H"
                                        Exc.ExceptionName &= Total & " v " & Upcard & " " & C.StratShortText(StratTDi.Strat(Upcard))
                                        NCardExceptionsList.AddException(Exc)
                                    End If

                                    StratTDi = Nothing

                                End If

                            End If
                        Next i

                    Next Upcard

                Next Soft

            Next Total

        End If

        ' Same scan as above for the TC set, stamping ExceptionType 12.
        If TC.ComputeStrat = True Then

            For Total = 4 To 21

                For Soft = 0 To 1

                    For Upcard = 1 To 10

                        For i = 2 To 21

                            If Not TC.StratTD(Total, Soft) Is Nothing Then

                                If TC.StratTD(Total, Soft).NetProb(Upcard) > 0 And TC.StratTD(Total, Soft).Strat(Upcard) <> 0 Then
                                    StratTDi = New BJCATDStratClass
                                    StratTDi = ComputeNCardStratEVs(TC, Total, Soft, Upcard, i, False, False, True)

                                    Select Case TC.StratTD(Total, Soft).Strat(Upcard)

                                        Case 2 ' D/H
                                            If StratTDi.NetDProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 4)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 2)
                                            End If

                                        Case 3 ' D/S
                                            If StratTDi.NetDProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 1)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 2)
                                            End If

                                        Case 5 ' Rh/H
                                            If StratTDi.NetSurrProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 4)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 5)
                                            End If

                                        Case 6 ' Rs/S
                                            If StratTDi.NetSurrProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 1)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 5)
                                            End If

                                        Case Else ' Straight comparison.
                                            NonEqual = (StratTDi.Strat(Upcard) = TC.StratTD(Total, Soft).Strat(Upcard))

                                    End Select

                                    If StratTDi.NetProb(Upcard) <> 0 And NonEqual = False Then
                                        Exc.Total = Total : Exc.Soft = (Soft = 0)
                                        Exc.Upcard = Upcard : Exc.NCards = i
                                        Exc.Strat = StratTDi.Strat(Upcard)
                                        Exc.SEV = StratTDi.StratStandEV(Upcard) : Exc.HEV = StratTDi.StratHitEV(Upcard) : Exc.DEV = StratTDi.StratDEV(Upcard)
                                        Exc.SurrEV = StratTDi.StratSurrEV(Upcard)
                                        Exc.ExceptionType = 12
                                        Exc.ExceptionName = CStr(i) & "-Card "
                                        If Soft = 0 Then Exc.ExceptionName &= "S" Else Exc.ExceptionName &= "H"
                                        Exc.ExceptionName &= Total & " v " & Upcard & " " & C.StratShortText(StratTDi.Strat(Upcard))
                                        NCardExceptionsList.AddException(Exc)
                                    End If

                                    StratTDi = Nothing

                                End If

                            End If
                        Next i

                    Next Upcard

                Next Soft

            Next Total

        End If

        ' Same scan again for the Forced set, stamping ExceptionType 13.
        If Forced.ComputeStrat = True Then

            For Total = 4 To 21

                For Soft = 0 To 1

                    For Upcard = 1 To 10

                        For i = 2 To 21

                            If Not Forced.StratTD(Total, Soft) Is Nothing Then

                                If Forced.StratTD(Total, Soft).NetProb(Upcard) > 0 And Forced.StratTD(Total, Soft).Strat(Upcard) <> 0 Then
                                    StratTDi = New BJCATDStratClass
                                    StratTDi = ComputeNCardStratEVs(Forced, Total, Soft, Upcard, i, False, False, True)

                                    Select Case Forced.StratTD(Total, Soft).Strat(Upcard)

                                        Case 2 ' D/H
                                            If StratTDi.NetDProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 4)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 2)
                                            End If

                                        Case 3 ' D/S
                                            If StratTDi.NetDProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 1)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 2)
                                            End If

                                        Case 5 ' Rh/H
                                            If StratTDi.NetSurrProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 4)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 5)
                                            End If

                                        Case 6 ' Rs/S
                                            If StratTDi.NetSurrProb(Upcard) = 0 Then
                                                NonEqual = (StratTDi.Strat(Upcard) = 1)
                                            Else
                                                NonEqual = (StratTDi.Strat(Upcard) = 5)
                                            End If

                                        Case Else ' Straight comparison.
                                            NonEqual = (StratTDi.Strat(Upcard) = Forced.StratTD(Total, Soft).Strat(Upcard))

                                    End Select

                                    If StratTDi.NetProb(Upcard) <> 0 And NonEqual = False Then
                                        Exc.Total = Total : Exc.Soft = (Soft = 0)
                                        Exc.Upcard = Upcard : Exc.NCards = i
                                        Exc.Strat = StratTDi.Strat(Upcard)
                                        Exc.SEV = StratTDi.StratStandEV(Upcard) : Exc.HEV = StratTDi.StratHitEV(Upcard) : Exc.DEV = StratTDi.StratDEV(Upcard)
                                        Exc.SurrEV = StratTDi.StratSurrEV(Upcard)
                                        Exc.ExceptionType = 13
                                        Exc.ExceptionName = CStr(i) & "-Card "
                                        If Soft = 0 Then Exc.ExceptionName &= "S" Else Exc.ExceptionName &= "H"
                                        Exc.ExceptionName &= Total & " v " & Upcard & " " & C.StratShortText(StratTDi.Strat(Upcard))
                                        NCardExceptionsList.AddException(Exc)
                                    End If

                                    StratTDi = Nothing

                                End If

                            End If
                        Next i

                    Next Upcard

                Next Soft

            Next Total

        End If

    End Sub

    ''' <summary>
    ''' ExcelFilePath must name a workbook that can be opened; the Open in the outer Catch is not
    ''' itself guarded, so a failure there propagates to the caller.
    ''' </summary>
    Public Sub PrintToExcel()
        ' This sub prints everything to Excel.
        Dim objExcel As Excel.Application = New Excel.Application
        Dim objWB As Excel.Workbook

        ' GetObject with no path attaches to a running Excel and throws when none is running. In
        ' that case the outer Catch opens the file in the instance created on the declaration
        ' line.
        Try
            ' On success objExcel points to the running instance instead of the one created on the
            ' declaration line.
            objExcel = GetObject(, "Excel.Application")
            Try
                ' First look for the workbook among those already open in the attached instance;
                ' if that lookup throws, the file is opened there instead.
                objWB = objExcel.Workbooks(ExcelFilePath)
            Catch
                objWB = objExcel.Workbooks.Open(ExcelFilePath)
            End Try
        Catch
            objWB = objExcel.Workbooks.Open(ExcelFilePath)
        End Try

        ' Every section is written into the same workbook in this fixed order.
        PrintStrategiesExcel(objWB)
        PrintSplitEVsExcel(objWB)
        PrintGameEVsExcel(objWB)
        PrintStrategyEVsExcel(objWB)
        PrintExceptionsExcel(objWB)
        PrintRulesExcel(objWB)

        ' Brings the Strategy Table sheet forward before Excel is shown; Select throws if the
        ' workbook has no sheet of that name.
        objWB.Worksheets("Strategy Table").Select()
        objExcel.Visible = True

        ' Releasing the references leaves Excel and the workbook open and visible; nothing is
        ' saved or closed here.
        objWB = Nothing
        objExcel = Nothing

    End Sub

End Class
