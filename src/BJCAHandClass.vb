' A hand of cards held as a count per rank, with its total, softness and number of cards.

''' <summary>
''' Cards(1 to 10) counts the cards of each rank (1 = ace, 10 = any ten). Total, Soft and NumCards
''' are plain fields: Deal, Undeal and UpdateTotal keep them in step with Cards, but callers may
''' also set them directly (the engine sets Total to the player total on the shoe's hand).
''' Total counts one ace as 11 when that keeps it at 21 or less, and Soft is then True.
''' </summary>
<Serializable()> Public Class BJCAHandClass

    Public Cards(10) As Integer
    Public Total As Integer
    Public Soft As Boolean
    Public NumCards As Integer

    Public Sub Empty()
        ReDim Cards(10)
        Total = 0
        Soft = False
        NumCards = 0
    End Sub

    ''' <summary>
    ''' Works out NumCards, Total and Soft from Cards.
    ''' </summary>
    Public Sub UpdateTotal()
        NumCards = 0
        Total = 0
        For card As Integer = 1 To 10
            NumCards += Cards(card)
            Total += card * Cards(card)
        Next
        Soft = Cards(1) > 0 And Total <= 11
        If Soft Then Total += 10
    End Sub

    Public Sub Deal(ByVal card As Integer)
        Cards(card) += 1
        UpdateTotal()
    End Sub

    Public Sub Undeal(ByVal card As Integer)
        Cards(card) -= 1
        UpdateTotal()
    End Sub

    ''' <summary>
    ''' Makes this hand a copy of hand, fields as they are.
    ''' </summary>
    Public Sub Copy(ByVal hand As BJCAHandClass)
        Cards = CType(hand.Cards.Clone(), Integer())
        Total = hand.Total
        Soft = hand.Soft
        NumCards = hand.NumCards
    End Sub

    ''' <summary>
    ''' True when both hands hold the same cards.
    ''' </summary>
    Public Function SameAs(ByVal hand As BJCAHandClass) As Boolean
        For card As Integer = 1 To 10
            If Cards(card) <> hand.Cards(card) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when this hand holds at least the cards of hand.
    ''' </summary>
    Public Function Includes(ByVal hand As BJCAHandClass) As Boolean
        For card As Integer = 1 To 10
            If Cards(card) < hand.Cards(card) Then Return False
        Next
        Return True
    End Function

    Public Function IsBJ() As Boolean
        Return NumCards = 2 And Cards(1) = 1 And Cards(10) = 1
    End Function

End Class
