' A shoe of cards: the count of each rank and suit left, and the hand of cards taken out.

''' <summary>
''' Cards(1 to 10) counts the cards left of each rank (1 = ace, 10 = all tens), Suits(rank, 0 to 3)
''' the cards left of each rank and suit (0 spades, 1 hearts, 2 diamonds, 3 clubs) and CardsLeft
''' all cards left. Hand holds the cards dealt out of the shoe since it was full: Deal moves cards
''' from the shoe into Hand, Undeal moves them back. Only DealSuited takes cards from Suits; the
''' engine resets the shoe after each suited pass.
''' </summary>
<Serializable()> Public Class BJCAShoeClass

    Public Cards(10) As Integer
    Public Suits(10, 3) As Integer
    Public CardsLeft As Integer
    Public Hand As New BJCAHandClass

    Public Sub Deal(ByVal card As Integer, ByVal n As Integer)
        Cards(card) -= n
        CardsLeft -= n
        Hand.Cards(card) += n
        Hand.UpdateTotal()
    End Sub

    Public Sub Undeal(ByVal card As Integer, ByVal n As Integer)
        Cards(card) += n
        CardsLeft += n
        Hand.Cards(card) -= n
        Hand.UpdateTotal()
    End Sub

    ''' <summary>
    ''' Deals every card of hand.
    ''' </summary>
    Public Sub Deal(ByVal hand As BJCAHandClass)
        For card As Integer = 1 To 10
            If hand.Cards(card) <> 0 Then Deal(card, hand.Cards(card))
        Next
    End Sub

    Public Sub Undeal(ByVal hand As BJCAHandClass)
        For card As Integer = 1 To 10
            If hand.Cards(card) <> 0 Then Undeal(card, hand.Cards(card))
        Next
    End Sub

    ''' <summary>
    ''' Deals n cards of the given rank and suit.
    ''' </summary>
    Public Sub DealSuited(ByVal card As Integer, ByVal suit As Integer, ByVal n As Integer)
        Suits(card, suit) -= n
        Deal(card, n)
    End Sub

    ''' <summary>
    ''' Adds decks full decks: each suit holds one card of each rank per deck and four tens, three
    ''' in a Spanish deck.
    ''' </summary>
    Public Sub AddDecks(ByVal decks As Integer, ByVal spanish As Boolean)
        Dim perSuit As Integer
        For card As Integer = 1 To 10
            If card < 10 Then
                perSuit = decks
            ElseIf spanish Then
                perSuit = 3 * decks
            Else
                perSuit = 4 * decks
            End If
            For suit As Integer = 0 To 3
                Suits(card, suit) += perSuit
            Next
            Cards(card) += 4 * perSuit
            CardsLeft += 4 * perSuit
        Next
    End Sub

    ''' <summary>
    ''' Makes this shoe a copy of shoe, its dealt hand included.
    ''' </summary>
    Public Sub Reset(ByVal shoe As BJCAShoeClass)
        Cards = CType(shoe.Cards.Clone(), Integer())
        Suits = CType(shoe.Suits.Clone(), Integer(,))
        CardsLeft = shoe.CardsLeft
        Hand.Copy(shoe.Hand)
    End Sub

End Class
