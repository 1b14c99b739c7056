' A plain stand-in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel), holding only the members the files of src/ call; it keeps the cells it is given and writes them to text files when made visible.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' The Excel application. It holds the open workbooks; setting Visible to True writes each sheet of
''' each workbook to the text file "workbook path.sheet name.txt", one line per cell: the address, a
''' tab and the value, then a tab and RGB(r, g, b) where an interior colour was set.
''' </summary>
<ProgId("Excel.Application")>
Public Class Application

    Public ReadOnly Property Workbooks As New Workbooks

    Public WriteOnly Property Visible As Boolean
        Set(ByVal value As Boolean)
            If value Then
                For Each book In Workbooks.List
                    For Each sheet In book.Worksheets.List
                        sheet.WriteText(book.FullName & "." & sheet.Name & ".txt")
                    Next
                Next
            End If
        End Set
    End Property

End Class

''' <summary>
''' The workbooks open in one application.
''' </summary>
Public Class Workbooks

    Friend ReadOnly List As New List(Of Workbook)

    ''' <summary>
    ''' The open workbook of this name (the file name, as in Excel); throws when none is open.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Object) As Workbook
        Get
            For Each book In List
                If String.Equals(Path.GetFileName(book.FullName), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return book
            Next
            Throw New ArgumentException("No open workbook is named " & CStr(Index) & ".")
        End Get
    End Property

    ''' <summary>
    ''' Opens the workbook at this path. The file itself is not read: the workbook starts empty, and
    ''' its sheets come into being when first asked for by name.
    ''' </summary>
    Public Function Open(ByVal Filename As String) As Workbook
        Dim book As New Workbook(Filename)
        List.Add(book)
        Return book
    End Function

End Class

Public Class Workbook

    Friend ReadOnly FullName As String

    Public ReadOnly Property Worksheets As New Sheets

    Friend Sub New(ByVal path As String)
        FullName = path
    End Sub

End Class

''' <summary>
''' The sheets of a workbook, by name.
''' </summary>
Public Class Sheets

    Friend ReadOnly List As New List(Of Worksheet)

    ''' <summary>
    ''' The sheet of this name, added empty when the workbook has none yet.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
        Get
            For Each sheet In List
                If String.Equals(sheet.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return sheet
            Next
            Dim added As New Worksheet(CStr(Index))
            List.Add(added)
            Return added
        End Get
    End Property

End Class

''' <summary>
''' One sheet: the values and interior colours of its cells, by A1 address.
''' </summary>
Public Class Worksheet

    Friend ReadOnly Name As String
    Friend ReadOnly Cells As New Dictionary(Of String, Object)
    Friend ReadOnly Colors As New Dictionary(Of String, Object)

    Friend Sub New(ByVal sheetName As String)
        Name = sheetName
    End Sub

    Public Sub [Select]()
    End Sub

    ''' <summary>
    ''' One cell ("A1") or a block of cells ("C4:L21").
    ''' </summary>
    Public ReadOnly Property Range(ByVal Cell1 As String) As Range
        Get
            Dim corners = Cell1.Split(":"c)
            Dim row1, col1, row2, col2 As Integer
            ParseCell(corners(0), row1, col1)
            ParseCell(corners(corners.Length - 1), row2, col2)
            Return New Range(Me, row1, col1, row2, col2)
        End Get
    End Property

    ''' <summary>
    ''' The block from one range to another, as in Excel: the smallest block holding both.
    ''' </summary>
    Public ReadOnly Property Range(ByVal Cell1 As Range, ByVal Cell2 As Range) As Range
        Get
            Return New Range(Me, Math.Min(Cell1.Row1, Cell2.Row1), Math.Min(Cell1.Col1, Cell2.Col1), Math.Max(Cell1.Row2, Cell2.Row2), Math.Max(Cell1.Col2, Cell2.Col2))
        End Get
    End Property

    ''' <summary>
    ''' Writes every cell holding a value or a colour, row by row, to the file at path.
    ''' </summary>
    Friend Sub WriteText(ByVal path As String)
        Dim addresses As New List(Of String)(Cells.Keys)
        For Each address In Colors.Keys
            If Not Cells.ContainsKey(address) Then addresses.Add(address)
        Next
        addresses.Sort(AddressOf CompareCells)

        Dim lines As New List(Of String)
        For Each address In addresses
            Dim line = address & vbTab
            If Cells.ContainsKey(address) Then
                If TypeOf Cells(address) Is Double Then
                    ' "R" keeps every digit, so the text reads back as the very number written.
                    line &= CDbl(Cells(address)).ToString("R", CultureInfo.InvariantCulture)
                Else
                    line &= Convert.ToString(Cells(address), CultureInfo.InvariantCulture)
                End If
            End If
            If Colors.ContainsKey(address) Then
                Dim color = Convert.ToInt32(Colors(address))
                line &= vbTab & "RGB(" & (color And 255) & ", " & ((color >> 8) And 255) & ", " & ((color >> 16) And 255) & ")"
            End If
            lines.Add(line)
        Next
        File.WriteAllLines(path, lines)
    End Sub

    Private Shared Function CompareCells(ByVal a As String, ByVal b As String) As Integer
        Dim rowA, colA, rowB, colB As Integer
        ParseCell(a, rowA, colA)
        ParseCell(b, rowB, colB)
        If rowA <> rowB Then Return rowA.CompareTo(rowB)
        Return colA.CompareTo(colB)
    End Function

    ''' <summary>
    ''' Splits an A1 address (a "$" is allowed) into its row and column numbers, column A = 1.
    ''' </summary>
    Friend Shared Sub ParseCell(ByVal address As String, ByRef row As Integer, ByRef col As Integer)
        row = 0
        col = 0
        For Each ch In address.ToUpperInvariant()
            If ch >= "A"c AndAlso ch <= "Z"c Then
                col = col * 26 + (AscW(ch) - AscW("A"c) + 1)
            ElseIf ch >= "0"c AndAlso ch <= "9"c Then
                row = row * 10 + (AscW(ch) - AscW("0"c))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The A1 address of a row and column, column 1 = A.
    ''' </summary>
    Friend Shared Function CellName(ByVal row As Integer, ByVal col As Integer) As String
        Dim letters = ""
        Do While col > 0
            letters = ChrW(AscW("A"c) + (col - 1) Mod 26) & letters
            col = (col - 1) \ 26
        Loop
        Return letters & row
    End Function

End Class

''' <summary>
''' A block of cells on one sheet, from (Row1, Col1) to (Row2, Col2).
''' </summary>
Public Class Range

    ' The last row of a sheet, where End(xlDown) stops when nothing is filled below.
    Private Const LastRow As Integer = 1048576

    Friend ReadOnly Sheet As Worksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

    Friend Sub New(ByVal onSheet As Worksheet, ByVal topRow As Integer, ByVal leftCol As Integer, ByVal bottomRow As Integer, ByVal rightCol As Integer)
        Sheet = onSheet
        Row1 = topRow
        Col1 = leftCol
        Row2 = bottomRow
        Col2 = rightCol
    End Sub

    ''' <summary>
    ''' The addresses of every cell in the block.
    ''' </summary>
    Friend Iterator Function Addresses() As IEnumerable(Of String)
        For row = Row1 To Row2
            For col = Col1 To Col2
                Yield Worksheet.CellName(row, col)
            Next
        Next
    End Function

    Public Sub ClearContents()
        ' Only filled cells are looked at, as a block may reach the sheet's last row.
        For Each address In Sheet.Cells.Keys.ToList()
            Dim r, c As Integer
            Worksheet.ParseCell(address, r, c)
            If r >= Row1 AndAlso r <= Row2 AndAlso c >= Col1 AndAlso c <= Col2 Then Sheet.Cells.Remove(address)
        Next
    End Sub

    Public ReadOnly Property Interior As New Interior(Me)

    ''' <summary>
    ''' The same-sized block moved by RowOffset rows and ColumnOffset columns.
    ''' </summary>
    Public Function Offset(Optional ByVal RowOffset As Integer = 0, Optional ByVal ColumnOffset As Integer = 0) As Range
        Return New Range(Sheet, Row1 + RowOffset, Col1 + ColumnOffset, Row2 + RowOffset, Col2 + ColumnOffset)
    End Function

    ''' <summary>
    ''' Fills every cell of the block with the value; Nothing or "" empties them.
    ''' </summary>
    Public WriteOnly Property Formula As Object
        Set(ByVal value As Object)
            For Each address In Addresses()
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    Sheet.Cells.Remove(address)
                Else
                    Sheet.Cells(address) = value
                End If
            Next
        End Set
    End Property

    Public Sub [Select]()
    End Sub

    ''' <summary>
    ''' As Ctrl+Down from the first cell of the block: the last filled cell of the filled run below
    ''' it, or else the next filled cell below, or else the last row of the sheet.
    ''' </summary>
    Public Function [End](ByVal Direction As XlDirection) As Range
        Dim row = Row1
        If IsFilled(row) AndAlso IsFilled(row + 1) Then
            Do While IsFilled(row + 1)
                row += 1
            Loop
        Else
            Dim nextRow = LastRow
            For Each address In Sheet.Cells.Keys
                Dim r, c As Integer
                Worksheet.ParseCell(address, r, c)
                If c = Col1 AndAlso r > row AndAlso r < nextRow Then nextRow = r
            Next
            row = nextRow
        End If
        Return New Range(Sheet, row, Col1, row, Col1)
    End Function

    Private Function IsFilled(ByVal row As Integer) As Boolean
        Return Sheet.Cells.ContainsKey(Worksheet.CellName(row, Col1))
    End Function

End Class

''' <summary>
''' The fill of a block of cells.
''' </summary>
Public Class Interior

    Private ReadOnly Cells As Range

    Friend Sub New(ByVal ofRange As Range)
        Cells = ofRange
    End Sub

    ''' <summary>
    ''' Colours every cell of the block with the colour (as made by RGB).
    ''' </summary>
    Public WriteOnly Property Color As Object
        Set(ByVal value As Object)
            For Each address In Cells.Addresses()
                Cells.Sheet.Colors(address) = value
            Next
        End Set
    End Property

End Class

Public Enum XlDirection
    xlDown = -4121
End Enum
