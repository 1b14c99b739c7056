' Tests of the export to Excel: the summary tab's button, through the Excel stand-in's text files.
Imports System.Globalization
Imports System.IO

Public Class ExcelExportTests

    Private Shared ReadOnly SheetNames() As String = {"Strategy Table", "Strategy EVs", "Split EVs", "Summary", "Exceptions", "Rules", "Special Rules"}

    ''' <summary>
    ''' Sets the main window to an infinite deck and clicks Calculate Now. Returns the results
    ''' window it opened, its workbook moved from beside the program to a fresh folder.
    ''' </summary>
    Private Shared Function ComputeFromMainWindow() As BJCAResultsForm
        Dim main As New BJCAMainForm
        CType(GetMember(main, "InfiniteDecksButtonMTab"), RadioButton).Checked = True
        Dim form As BJCAResultsForm = CalculateNow(main)
        Assert.Equal(Path.Combine(Application.StartupPath, "BJCA.xls"), form.Results.ExcelFilePath)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ExcelExportTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        form.Results.ExcelFilePath = Path.Combine(folder, "BJCA.xls")
        Return form
    End Function

    ''' <summary>
    ''' Clicks the summary tab's Excel button and answers its question as a user would, by closing
    ''' the message box with answer.
    ''' </summary>
    Private Shared Sub ClickExcelButton(ByVal form As BJCAResultsForm, ByVal answer As DialogResult)
        Answering(answer, Sub() Click(form, "PrintToExcelButtonSummTab_Click"))
    End Sub

    ''' <summary>
    ''' The cells the stand-in wrote for one sheet: address to value text.
    ''' </summary>
    Private Shared Function ReadSheet(ByVal results As BJCA, ByVal sheet As String) As Dictionary(Of String, String)
        Dim cells As New Dictionary(Of String, String)
        For Each line In File.ReadAllLines(results.ExcelFilePath & "." & sheet & ".txt")
            Dim fields = line.Split(ControlChars.Tab)
            cells(fields(0)) = fields(1)
        Next
        Return cells
    End Function

    <Fact>
    Public Sub ExcelButtonExportsTheShownResult()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            ClickExcelButton(form, DialogResult.Yes)

            For Each sheet In SheetNames
                Assert.True(File.Exists(form.Results.ExcelFilePath & "." & sheet & ".txt"), sheet)
            Next
            ' The CD game EV: the very number, and the one the summary tab shows.
            Dim ev As Double = Double.Parse(ReadSheet(form.Results, "Summary")("C4"), CultureInfo.InvariantCulture)
            Assert.Equal(form.Results.Opt.GameEVs.NetGameEV, ev)
            Assert.Equal(CType(GetMember(form, "CDEVBoxSummTab"), TextBox).Text, CStr(Math.Round(ev * 100, 15)) & "%")
            ' Dealer blackjack without and with the player's: an ace and a ten each, in either order.
            Dim strategyEVs = ReadSheet(form.Results, "Strategy EVs")
            Dim aceTen As Double = 2 * (1 / 13) * (4 / 13)
            Assert.Equal(aceTen * aceTen, Double.Parse(strategyEVs("E3"), CultureInfo.InvariantCulture), 12)
            Assert.Equal(aceTen - aceTen * aceTen, Double.Parse(strategyEVs("D3"), CultureInfo.InvariantCulture), 12)

            ' The CD pair plays of the strategy tables tab (pair rows aces first, upcard columns ace
            ' first) are the sheet's block C200:L209 (upcard columns 2 to ten, then ace).
            CType(GetMember(form, "CDButtonCDSoftPairsTab"), RadioButton).Checked = True
            Dim table = ReadSheet(form.Results, "Strategy Table")
            Dim shown = CType(GetMember(form, "PairCDStratTableArray"), Array)
            For pair As Integer = 1 To 10
                For col As Integer = 0 To 9
                    Dim code As Integer = Array.IndexOf(BJCAGlobalsClass.StratShortText, CType(shown.GetValue(pair - 1, col), TextBox).Text)
                    Dim column As Char = ChrW(AscW("C"c) + If(col = 0, 9, col - 1))
                    Assert.Equal(BJCAGlobalsClass.StratLongText(code), table(column & (199 + pair)))
                Next
            Next
            Directory.Delete(Path.GetDirectoryName(form.Results.ExcelFilePath), True)
        End Using
    End Sub

    ' An export into a workbook whose rule list and exceptions table are longer from an earlier
    ' export leaves none of their rows.
    <Fact>
    Public Sub ExportClearsTheLongerListsOfAnEarlierExport()
        Using form As BJCAResultsForm = ComputeFromMainWindow()
            Dim excel As New Microsoft.Office.Interop.Excel.Application
            Dim book = excel.Workbooks.Open(form.Results.ExcelFilePath)
            For row As Integer = 2 To 9
                book.Worksheets("Special Rules").Range("A" & row).Formula = "Earlier rule"
                book.Worksheets("Special Rules").Range("C" & row).Formula = "Earlier rule"
            Next
            book.Worksheets("Exceptions").Range("A7:R30").Formula = "Earlier exception"
            Run(form.Results, "PrintRulesExcel", book)
            Run(form.Results, "PrintExceptionsExcel", book)
            excel.Visible = True
            Assert.DoesNotContain("Earlier rule", ReadSheet(form.Results, "Special Rules").Values)
            Assert.DoesNotContain("Earlier exception", ReadSheet(form.Results, "Exceptions").Values)
            Directory.Delete(Path.GetDirectoryName(form.Results.ExcelFilePath), True)
        End Using
    End Sub

    <Fact>
    Public Sub AnsweringNoExportsNothing()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ExcelExportTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Using form As New BJCAResultsForm
            form.Results = New BJCA With {.ExcelFilePath = Path.Combine(folder, "BJCA.xls")}
            ClickExcelButton(form, DialogResult.No)
        End Using
        Assert.Empty(Directory.GetFiles(folder))
        Directory.Delete(folder)
    End Sub

End Class
