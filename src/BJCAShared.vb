' Shared module: indexed controls, strategy constants, input checks, file and hand-string helpers.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Module BJCAShared

#Region " Constants "

    ' Dealer stands on soft 17 when StandOnSoft equals CS17. Card ranks run 1 (ace) to 10 (ten).
    Public Const CS17 As Integer = 17
    Public Const CAce As Integer = 1
    Public Const CTen As Integer = 10

    ''' <summary>
    ''' Strategy code of an empty cell.
    ''' </summary>
    Public Const StratBlank As Integer = 0

    ' The forms also read these tables without the Constants qualifier. They are the same
    ' arrays as in BJCAGlobalsClass.
    Public Const NumStrats As Integer = BJCAGlobalsClass.NumStrats
    Public ReadOnly StratShortText() As String = BJCAGlobalsClass.StratShortText
    Public ReadOnly StratLongText() As String = BJCAGlobalsClass.StratLongText
    Public ReadOnly MaxHandNumCards() As Integer = BJCAGlobalsClass.MaxHandNumCards

#End Region

#Region " Indexed controls "

    ''' <summary>
    ''' A text box that knows its place in a control array (Index, Index2) and the hand it stands
    ''' for. Index also holds the strategy code shown in a strategy cell.
    ''' </summary>
    Public Class IndexedTextBox
        Inherits TextBox

        Public Index As Integer
        Public Index2 As Integer
        Public Hand As New BJCAHandClass

    End Class

    Public Class IndexedLabel
        Inherits Label

        Public Index As Integer

    End Class

#End Region

#Region " Input checks "

    ''' <summary>
    ''' True when text is a whole number from min to max. Otherwise False, after a message when
    ''' showMessage is set.
    ''' </summary>
    Public Function CheckValidInteger(ByVal text As String, ByVal min As Integer, ByVal max As Integer, ByVal showMessage As Boolean) As Boolean
        Dim value As Integer
        If Integer.TryParse(Trim(text), value) AndAlso value >= min AndAlso value <= max Then Return True
        If showMessage Then MsgBox("Please enter a whole number from " & min & " to " & max & ".")
        Return False
    End Function

    ''' <summary>
    ''' True when text is a number from min to max. Otherwise False, after a message when
    ''' showMessage is set.
    ''' </summary>
    Public Function CheckValidDecimal(ByVal text As String, ByVal min As Double, ByVal max As Double, ByVal showMessage As Boolean) As Boolean
        If IsNumeric(text) AndAlso CDbl(text) >= min AndAlso CDbl(text) <= max Then Return True
        If showMessage Then MsgBox("Please enter a number from " & min & " to " & max & ".")
        Return False
    End Function

#End Region

#Region " Objects and files "

    ''' <summary>
    ''' A deep copy made by binary serialization, so obj and all it holds must be Serializable.
    ''' </summary>
    Public Function CloneObject(ByVal obj As Object) As Object
        Dim formatter As New BinaryFormatter
        Using stream As New MemoryStream
            formatter.Serialize(stream, obj)
            stream.Position = 0
            Return formatter.Deserialize(stream)
        End Using
    End Function

    Public Sub SaveObjectFile(ByVal fileName As String, ByVal obj As Object)
        Using stream As New FileStream(fileName, FileMode.Create)
            Dim formatter As New BinaryFormatter
            formatter.Serialize(stream, obj)
        End Using
    End Sub

    Public Function LoadObjectFile(ByVal fileName As String) As Object
        Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read)
            Dim formatter As New BinaryFormatter
            Return formatter.Deserialize(stream)
        End Using
    End Function

    ''' <summary>
    ''' The part of a path after its last separator. Both separators are accepted, so a saved
    ''' Windows path splits the same way on any system.
    ''' </summary>
    Public Function GetFileName(ByVal path As String) As String
        If path Is Nothing Then Return ""
        Return path.Substring(path.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    ''' <summary>
    ''' The folder part of a path, without the last separator. A bare file name gives "".
    ''' </summary>
    Public Function GetPath(ByVal path As String) As String
        If path Is Nothing Then Return ""
        Dim last As Integer = path.LastIndexOfAny(New Char() {"\"c, "/"c})
        If last < 0 Then Return ""
        Return path.Substring(0, last)
    End Function

#End Region

#Region " Filling boxes "

    ''' <summary>
    ''' Shows value rounded to digits decimals (as a percentage when asPercent). A strategy that was
    ''' not computed leaves the box empty and grey. Otherwise the box is green for a positive value
    ''' and pink for a negative one, unless noSignColor is set (probabilities, multipliers).
    ''' </summary>
    Public Sub FillNumberTextBox(ByVal box As TextBox, ByVal value As Double, ByVal digits As Integer, ByVal asPercent As Boolean, ByVal computed As Boolean, Optional ByVal noSignColor As Boolean = False)
        If Not computed Then
            box.Text = ""
            box.BackColor = Color.FromArgb(192, 192, 192)
            Exit Sub
        End If
        If asPercent Then
            box.Text = CStr(Math.Round(value * 100, digits)) & "%"
        Else
            box.Text = CStr(Math.Round(value, digits))
        End If
        If noSignColor Or value = 0 Then
            box.BackColor = Color.White
        ElseIf value > 0 Then
            box.BackColor = Color.LightGreen
        Else
            box.BackColor = Color.LightPink
        End If
    End Sub

    ''' <summary>
    ''' Shows a strategy code as its short text (long text when useLongText) in the code's colour.
    ''' </summary>
    Public Sub FillStratTextBox(ByVal box As TextBox, ByVal strat As Integer, ByVal useLongText As Boolean, ByVal colors As BJCAColorTableClass)
        If useLongText Then
            box.Text = BJCAGlobalsClass.StratLongText(strat)
        Else
            box.Text = BJCAGlobalsClass.StratShortText(strat)
        End If
        box.BackColor = colors.C(strat)
    End Sub

#End Region

#Region " Hand strings "

    ''' <summary>
    ''' One character per card, aces first and tens last: A, 2 to 9, T. For example "A7", or "6T"
    ''' for a six and a ten. GetStringHand reads it back.
    ''' </summary>
    Public Function GetHandString(ByVal hand As BJCAHandClass) As String
        Dim s As String = ""
        For card As Integer = 1 To 10
            For n As Integer = 1 To hand.Cards(card)
                Select Case card
                    Case 1 : s &= "A"
                    Case 10 : s &= "T"
                    Case Else : s &= CStr(card)
                End Select
            Next
        Next
        Return s
    End Function

    ''' <summary>
    ''' The hand written by a card string (A or 1 for an ace, 2 to 9, T for a ten, either case).
    ''' Other characters are skipped; ValidCardString tells whether there are any.
    ''' </summary>
    Public Function GetStringHand(ByVal text As String) As BJCAHandClass
        Dim hand As New BJCAHandClass
        For Each ch As Char In text
            Select Case Char.ToUpper(ch)
                Case "A"c, "1"c : hand.Cards(1) += 1
                Case "T"c : hand.Cards(10) += 1
                Case "2"c To "9"c : hand.Cards(AscW(ch) - AscW("0"c)) += 1
            End Select
        Next
        hand.UpdateTotal()
        Return hand
    End Function

    Public Function ValidCardString(ByVal text As String) As Boolean
        For Each ch As Char In text
            Select Case Char.ToUpper(ch)
                Case "A"c, "T"c, "1"c To "9"c
                Case Else
                    Return False
            End Select
        Next
        Return True
    End Function

#End Region

End Module
