' The rule set handed to the engine: the shoe, dealer rules, doubling, splitting, surrender and bonuses.

''' <summary>
''' Field names are those of BJCA's own rule fields. Indexes: totals 4 to 21, second index of
''' DoubleTable 0 = soft and 1 = hard; card ranks and upcards 1 (ace) to 10; PDTies 17 to 22.
''' New gives a single-deck S17 game with blackjack paying 3:2, doubling on any two cards, DAS and
''' one split to two hands.
''' </summary>
<Serializable()> Public Class BJCARulesClass

    ' Shoe
    Public DeckType As String
    Public NumDecks As Integer
    Public InfiniteDeck As Boolean
    Public SpanishDecks As Boolean
    Public ForcedShoeOn As Boolean
    Public Shoe As BJCAShoeClass

    ' Dealer and blackjack
    Public StandOnSoft As Integer
    Public CheckAce As Boolean
    Public CheckTen As Boolean
    Public ENHC As Boolean
    Public BBO As Boolean
    Public OBBO As Boolean
    Public AOBBO As Boolean
    Public BJPays As Double

    ' Doubling
    Public DoubleType As String
    Public DoubleTable(21, 1) As Boolean
    Public DAN As Boolean
    Public DAS As Boolean
    Public DSoftAllHard As Boolean
    Public DSoft19Hard As Boolean
    Public RDA As Boolean
    Public RDDepth As Integer
    Public RDAPS As Boolean
    Public DDR As Boolean
    Public DDRType As Integer
    Public DDRPS As Boolean

    ' Splitting
    Public SPL As Integer
    Public SplitAllowed(10) As Boolean
    Public SMA As Boolean
    Public HSA As Boolean
    Public DSA As Boolean
    Public SSA As Boolean
    Public CDP As Boolean
    Public CDPN As Boolean
    Public BJSplitAces As Boolean
    Public BJSplitTens As Boolean

    ' Surrender
    Public SurrType As String
    Public SAN As Boolean
    Public SAS As Boolean
    Public SurrPays As Double
    Public SurrDBJPays As Double

    ' Special rules
    Public P21AutoWin As Boolean
    Public MacauType As String
    Public PDTies(22) As Double
    Public UCAllowed(10) As Boolean

    ' Bonuses
    Public BonusRuleOn As Boolean
    Public BonusRulesList As BJCABonusRulesListClass
    Public BJBonuses As BJCABonusRulesClass

    Public Sub New()
        Dim card, total As Integer

        DeckType = "1"
        NumDecks = 1
        Shoe = New BJCAShoeClass
        Shoe.AddDecks(1, False)

        StandOnSoft = CS17
        CheckAce = True
        CheckTen = True
        BJPays = 1.5

        DoubleType = "Any 2 Cards"
        For total = 4 To 21
            DoubleTable(total, 0) = True
            DoubleTable(total, 1) = True
        Next
        DAS = True

        SPL = 1
        For card = 1 To 10
            SplitAllowed(card) = True
            UCAllowed(card) = True
        Next

        SurrType = "None"
        SurrPays = -0.5
        SurrDBJPays = -1
        MacauType = "None"

        BonusRulesList = New BJCABonusRulesListClass
        BJBonuses = New BJCABonusRulesClass
    End Sub

End Class
