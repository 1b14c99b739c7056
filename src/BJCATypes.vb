' Engine data types: strategies, hand EVs, split data, dealer probabilities, exceptions and EORs.

''' <summary>
''' Probability that the next card from CurrentShoe is card. An upcard of 1 or 10 conditions it on
''' the dealer not having blackjack when the dealer checks that upcard; 0 means unconditioned.
''' </summary>
Public Delegate Function CardProbDelegate(ByVal card As Integer, ByVal upcard As Integer) As Double

''' <summary>
''' Strategy codes, the indexes of BJCAGlobalsClass.StratShortText and ColorTable.C. 0 to 11 are
''' the codes the engine computes; 12 to 16 only a forced rule can hold.
''' </summary>
Public Enum JBJCAStratEVs
    JNone = 0       'no strategy
    JUnforced = 0   'no forced play: ApplyForcedRuleHandUpcard restores the options
    JDbl = 2        'double, else hit
    JRD = 3         'double, else stand
    JHit = 4        'hit
    JRHit = 5       'surrender, else hit
    JRStand = 6     'surrender, else stand
    JSplit = 7      'split; the split hands play freely
    JSplitStand = 8 'split, then stand (surrender where a forced surrender is allowed)
    JSplitDbl = 9   'split, then double
    JSplitHit = 10  'split, then hit
    JSplitSurr = 11 'split, then surrender
    JHSf = 12       'no stand
    JDbf = 13       'no double
    JHHf = 14       'no hit
    JRHf = 15       'no surrender
    JPf = 16        'no split
    JRSur = 17      'surrender, set only as a forced post-split play (never shown)
    JStand = 1      'stand; what a double-else-stand or surrender-else-stand falls back to
End Enum

''' <summary>
''' One strategy (Opt is named "CD", then "TD", "TC" and "Forced"). HandEVs is sized by the engine
''' to 0..NumPHands; StratTD holds totals 4..21 by 0 = soft / 1 = hard.
''' </summary>
<Serializable()> Public Class BJCAStrategyClass
    Sub New()
        ReDim StratTD(21, 1)
        ReDim SplitStateEVs(10, 10)
        GameEVs = New BJCAGameEVsClass
    End Sub

    Public Name As String
    Public ComputeStrat As Boolean
    Public NCardsCD As Integer
    Public NCardOn As Boolean
    Public HandEVs() As BJCAStrategyHandEVsClass
    Public StratTD(,) As BJCATDStratClass
    Public SplitStateEVs(,) As BJCASplitStateStrategyClass
    Public GameEVs As BJCAGameEVsClass
End Class

''' <summary>
''' Game EVs of a strategy: the net game EV, by upcard and by first player card (1..10).
''' </summary>
<Serializable()> Public Class BJCAGameEVsClass
    Sub New()
        ReDim UpcardEVs(10)
        ReDim FirstCardEVs(10)
        ReDim CardProbs(10)
    End Sub

    Public NetGameEV As Double
    Public UpcardEVs() As Double
    Public FirstCardEVs() As Double
    Public CardProbs() As Double
End Class

''' <summary>
''' A strategy's data for one player hand, by upcard 1..10. SplitData is (PairIndex, split state)
''' and its entries stay Nothing until created.
''' </summary>
<Serializable()> Public Class BJCAStrategyHandEVsClass
    Sub New()
        EVs = New BJCAHandStrategyEVsClass
        ReDim SplitData(6, 11)
        ReDim SplitEV(10)
        ReDim SPLEV(10, 3)
        ReDim HandUsed(10)
        ReDim Multiplier(10)
        ReDim PreForced(10)
        ReDim PostForced(10)
        ReDim SPreallowed(10)
        ReDim HPreallowed(10)
        ReDim DPreallowed(10)
        ReDim RPreallowed(10)
        ReDim PAllowed(10)
        ReDim SPostallowed(10)
        ReDim HPostallowed(10)
        ReDim DPostallowed(10)
        ReDim RPostallowed(10)
    End Sub

    Public EVs As BJCAHandStrategyEVsClass
    Public SplitData(,) As BJCAHandStrategyEVsClass
    Public SplitEV() As Double
    Public SPLEV(,) As Double           '(upcard, number of splits 1..SPL)
    Public HandUsed() As Integer        '1 = used by the strategy, -1 = not
    Public Multiplier() As Double
    Public PreForced() As Boolean
    Public PostForced() As Boolean
    Public SPreallowed() As Boolean
    Public HPreallowed() As Boolean
    Public DPreallowed() As Boolean
    Public RPreallowed() As Integer     '0 = not allowed, else the surrender type
    Public PAllowed() As Boolean
    Public SPostallowed() As Boolean
    Public HPostallowed() As Boolean
    Public DPostallowed() As Boolean
    Public RPostallowed() As Integer
End Class

''' <summary>
''' Strategy code and EVs by upcard, for a hand (EVs) or a split hand state (SplitData).
''' </summary>
<Serializable()> Public Class BJCAHandStrategyEVsClass
    Sub New()
        ReDim Strat(10)
        ReDim StratEV(10)
        ReDim StratPushEV(10)
        ReDim HitEV(10)
        ReDim HitPushEV(10)
        ReDim ForcedPostStrat(10)
    End Sub

    Public Strat() As Integer
    Public StratEV() As Double
    Public StratPushEV() As Double
    Public HitEV() As Double
    Public HitPushEV() As Double
    Public ForcedPostStrat() As Integer
End Class

''' <summary>
''' Total-dependent strategy entry for one total and softness, by upcard.
''' </summary>
<Serializable()> Public Class BJCATDStratClass
    Sub New()
        ReDim Strat(10)
        ReDim StratEV(10)
        ReDim StratStandEV(10)
        ReDim StratHitEV(10)
        ReDim StratDEV(10)
        ReDim StratSurrEV(10)
        ReDim NetProb(10)
        ReDim NetSProb(10)
        ReDim NetHProb(10)
        ReDim NetDProb(10)
        ReDim NetSurrProb(10)
        ReDim SStandEV(10)
        ReDim SHitEV(10)
        ReDim SDEV(10)
        ReDim SSurrEV(10)
        ReDim NCardStrat(10)
        ReDim NCardDeviation(10)
    End Sub

    Public Strat() As Integer
    Public StratEV() As Double
    Public StratStandEV() As Double
    Public StratHitEV() As Double
    Public StratDEV() As Double
    Public StratSurrEV() As Double
    Public NetProb() As Double
    Public NetSProb() As Double
    Public NetHProb() As Double
    Public NetDProb() As Double
    Public NetSurrProb() As Double
    Public SStandEV() As Double
    Public SHitEV() As Double
    Public SDEV() As Double
    Public SSurrEV() As Double
    Public NCardStrat() As Integer
    Public NCardDeviation() As String
End Class

''' <summary>
''' EVs of one player hand by upcard. DealerProbs is (upcard, dealer total 17..21 as 0..4),
''' ProbSuited and SuitedPossible are (upcard, suit 0..3).
''' </summary>
<Serializable()> Public Class BJCAHandEVsClass
    Sub New()
        Empty()
    End Sub

    Public Sub Empty()
        ReDim StandEV(10)
        ReDim StandPushEV(10)
        ReDim BJStandEV(10)
        ReDim BonusEV(10)
        ReDim DEV(10)
        ReDim DPushEV(10)
        ReDim DStrat(10)
        ReDim DStratEV(10)
        ReDim DStratPushEV(10)
        ReDim SurrEV(10)
        ReDim Prob(10)
        ReDim BJProb(10)
        ReDim SumSuited(10)
        ReDim StandDone(10)
        ReDim DealerProbs(10, 4)
        ReDim ProbSuited(10, 3)
        ReDim SuitedPossible(10, 3)
    End Sub

    Public StandEV() As Double
    Public StandPushEV() As Double      'probability of a push
    Public BJStandEV() As Double        'EV when the dealer has blackjack
    Public BonusEV() As Double
    Public DEV() As Double
    Public DPushEV() As Double
    Public DStrat() As Integer
    Public DStratEV() As Double
    Public DStratPushEV() As Double
    Public SurrEV() As Double
    Public Prob() As Double
    Public BJProb() As Double
    Public SumSuited() As Double
    Public StandDone() As Boolean
    Public DealerProbs(,) As Double
    Public ProbSuited(,) As Double
    Public SuitedPossible(,) As Boolean
End Class

''' <summary>
''' Real-time results of one hand by upcard. DealerProbs holds (upcard, suit 0..3).
''' </summary>
<Serializable()> Public Class BJCAStratHandEVsClass
    Sub New()
        ReDim Strat(10)
        ReDim StratEV(10)
        ReDim StandEV(10)
        ReDim HitEV(10)
        ReDim DEV(10)
        ReDim SurrEV(10)
        ReDim SplitEV(10)
        ReDim DAllowed(10)
        ReDim RAllowed(10)
        ReDim PAllowed(10)
        ReDim DealerProbs(10, 3)
    End Sub

    Public Strat() As Integer
    Public StratEV() As Double
    Public StandEV() As Double
    Public HitEV() As Double
    Public DEV() As Double
    Public SurrEV() As Double
    Public SplitEV() As Double
    Public DAllowed() As Boolean
    Public RAllowed() As Integer
    Public PAllowed() As Boolean
    Public DealerProbs(,) As Double
End Class

''' <summary>
''' Suited-bonus EVs of one hand, by (upcard, suit 0..3); the net EVs by upcard.
''' </summary>
<Serializable()> Public Class BJCASuitedBonusEVClass
    Sub New()
        Empty()
    End Sub

    Public Sub Empty()
        ReDim SuitedStandEV(10, 3)
        ReDim SuitedStandBJEV(10, 3)
        ReDim SuitedBonusEV(10, 3)
        ReDim SuitedStratEV(10, 3)
        ReDim SuitedStratBJEV(10, 3)
        ReDim SuitedStrat(10, 3)
        ReDim SuitedHitEV(10, 3)
        ReDim SuitedNetEV(10)
        ReDim SuitedNetBJEV(10)
    End Sub

    Public SuitedStandEV(,) As Double
    Public SuitedStandBJEV(,) As Double
    Public SuitedBonusEV(,) As Double
    Public SuitedStratEV(,) As Double
    Public SuitedStratBJEV(,) As Double
    Public SuitedStrat(,) As Integer
    Public SuitedHitEV(,) As Double
    Public SuitedNetEV() As Double
    Public SuitedNetBJEV() As Double
End Class

''' <summary>
''' Split accumulators of one strategy for one pair card and upcard: by (split state 0..11, card
''' 1..10), the sums over cards by split state, and the EVs of 1..3 splits.
''' </summary>
<Serializable()> Public Class BJCASplitStateStrategyClass
    Sub New()
        ReDim EVCards(11, 10)
        ReDim PResCards(11, 10)
        ReDim PResEVCards(11, 10)
        ReDim BBOCards(11, 10)
        ReDim OBBOCards(11, 10)
        ReDim CEVCards(11, 10)
        ReDim EVx(11)
        ReDim EVN(11)
        ReDim PResx(11)
        ReDim PResN(11)
        ReDim PResEVx(11)
        ReDim PResEVN(11)
        ReDim BBOx(11)
        ReDim BBON(11)
        ReDim OBBOx(11)
        ReDim OBBON(11)
        ReDim CEVx(11)
        ReDim CEVN(11)
        ReDim SPL(3)
        ReDim SPL2(3)
        ReDim SPL3(3)
    End Sub

    Public EVCards(,) As Double
    Public PResCards(,) As Double
    Public PResEVCards(,) As Double
    Public BBOCards(,) As Double
    Public OBBOCards(,) As Double
    Public CEVCards(,) As Double
    Public EVx() As Double
    Public EVN() As Double
    Public PResx() As Double
    Public PResN() As Double
    Public PResEVx() As Double
    Public PResEVN() As Double
    Public BBOx() As Double
    Public BBON() As Double
    Public OBBOx() As Double
    Public OBBON() As Double
    Public CEVx() As Double
    Public CEVN() As Double
    Public SPL() As Double
    Public SPL2() As Double
    Public SPL3() As Double
End Class

''' <summary>
''' Card probabilities of the split hand states of one pair card and upcard, by (split state
''' 0..11, card 1..10).
''' </summary>
<Serializable()> Public Class BJCASplitProbsClass
    Sub New()
        ReDim PxCards(11, 10)
        ReDim PBJ(11, 10)
        ReDim PBJxCards(11, 10)
        ReDim PCEVxCards(11, 10)
        ReDim PPairBJCards(11, 10)
    End Sub

    Public PxCards(,) As Double
    Public PBJ(,) As Double
    Public PBJxCards(,) As Double
    Public PCEVxCards(,) As Double
    Public PPairBJCards(,) As Double
End Class

''' <summary>
''' Round weights (round 1..3, shape 1..8) and net hand counts (round, split state, 0|1).
''' </summary>
<Serializable()> Public Class BJCASplitRoundProbsClass
    Sub New()
        ReDim RoundProbs(3, 8)
        ReDim NetHandProbs(3, 11, 1)
    End Sub

    Public RoundProbs(,) As Double
    Public NetHandProbs(,,) As Double
End Class

''' <summary>
''' Hand counts of each split round shape: (round 1..3, shape 1..8, split state 0..11, 0|1).
''' </summary>
<Serializable()> Public Class BJCASplitRoundsClass
    Sub New()
        ReDim Hands(3, 8, 11, 1)
    End Sub

    Public Hands(,,,) As Double
End Class

''' <summary>
''' Hit value of a split hand by upcard.
''' </summary>
<Serializable()> Public Class BJCASplitHandEVsClass
    Sub New()
        Empty()
    End Sub

    Public Sub Empty()
        ReDim StandEV(10)
        ReDim BBOEV(10)
        ReDim OBBOEV(10)
        ReDim CEV(10)
    End Sub

    Public StandEV() As Double
    Public BBOEV() As Double
    Public OBBOEV() As Double
    Public CEV() As Double
End Class

''' <summary>
''' A split hand state: NP pair cards drawn, NN non-pair cards, the states it is derived from
''' (UCH unconditional, CH pair card drawn), its name and the split counts (1..3) it is used in.
''' </summary>
<Serializable()> Public Class BJCANPxClass
    Sub New()
        ReDim Used(3)
    End Sub

    Public NP As Integer
    Public NN As Integer
    Public UCH As Integer
    Public CH As Integer
    Public Name As String
    Public Used() As Boolean
End Class

''' <summary>
''' Dealer final-total probabilities by (upcard 1..10, total 17..21 as 0..4).
''' </summary>
<Serializable()> Public Class BJCADealerProbsClass
    Sub New()
        ReDim p(10, 4)
    End Sub

    Public p(,) As Double
End Class

''' <summary>
''' Saved dealer probabilities, keyed by the soft-17 rule, the shoe and the removed cards.
''' </summary>
<Serializable()> Public Class BJCADealerProbsDictionary
    Private D As New Dictionary(Of String, BJCADealerProbsClass)

    Public Function GetHashKey(ByVal standOnSoft As Integer, ByVal shoe As BJCAShoeClass, ByVal hand As BJCAHandClass, ByVal extra As String) As String
        Dim i As Integer
        Dim key As String = CStr(standOnSoft) & "|" & extra
        For i = 1 To 10
            key &= "|" & CStr(shoe.Cards(i))
        Next
        For i = 1 To 10
            key &= "|" & CStr(hand.Cards(i))
        Next
        Return key
    End Function

    Public Function Contains(ByVal key As String) As Boolean
        Return D.ContainsKey(key)
    End Function

    Default Public ReadOnly Property Item(ByVal key As String) As BJCADealerProbsClass
        Get
            Return D(key)
        End Get
    End Property

    Public Sub Add(ByVal key As String, ByVal value As BJCADealerProbsClass)
        D.Add(key, value)
    End Sub
End Class

''' <summary>
''' A strategy exception between two strategies for one hand and upcard.
''' </summary>
<Serializable()> Public Class BJCAExceptionClass
    Public Index As Integer
    Public Upcard As Integer
    Public Paircard As Integer
    Public ExceptionType As Integer
    Public SplitHand As Integer
    Public ShoeState As String
    Public ExceptionName As String

    Public Sub Empty()
        Index = 0 : Upcard = 0 : Paircard = 0 : ExceptionType = 0 : SplitHand = 0
        ShoeState = "" : ExceptionName = ""
    End Sub
End Class

<Serializable()> Public Class BJCAExceptionListClass
    Public L() As BJCAExceptionClass
    Public NumExceptions As Integer

    ''' <summary>Appends a copy of newException.</summary>
    Public Sub AddException(ByVal newException As BJCAExceptionClass)
        ReDim Preserve L(NumExceptions)
        L(NumExceptions) = CType(CloneObject(newException), BJCAExceptionClass)
        NumExceptions += 1
    End Sub
End Class

''' <summary>
''' A card-count exception: the play for NCards cards differs from the total-dependent play.
''' </summary>
<Serializable()> Public Class BJCANCardExceptionClass
    Public Total As Integer
    Public Soft As Boolean
    Public Upcard As Integer
    Public NCards As Integer
    Public Strat As Integer
    Public SEV As Double
    Public HEV As Double
    Public DEV As Double
    Public SurrEV As Double
    Public ExceptionType As Integer
    Public ExceptionName As String
End Class

<Serializable()> Public Class BJCANCardExceptionListClass
    Public L() As BJCANCardExceptionClass
    Public NumExceptions As Integer

    ''' <summary>Appends a copy of newException.</summary>
    Public Sub AddException(ByVal newException As BJCANCardExceptionClass)
        ReDim Preserve L(NumExceptions)
        L(NumExceptions) = CType(CloneObject(newException), BJCANCardExceptionClass)
        NumExceptions += 1
    End Sub
End Class

''' <summary>
''' Effect-of-removal results of one analysis: game EVs, the TD and Forced tables, and the hand
''' EVs by hand index (EVs is sized by its creator).
''' </summary>
<Serializable()> Public Class BJCAEORsClass
    Sub New()
        ReDim ForcedStratTD(21, 1)
        ReDim TDStratTD(21, 1)
    End Sub

    Public ForcedNetGameEV As Double
    Public CDNetGameEV As Double
    Public TDNetGameEV As Double
    Public ForcedNetGameEVEOR As Double
    Public ForcedStratTD(,) As BJCATDStratClass
    Public TDStratTD(,) As BJCATDStratClass
    Public EVs() As BJCAEOREVsClass
End Class

<Serializable()> Public Class BJCAEOREVsClass
    Sub New()
        ReDim StandEV(10)
        ReDim StandPushEV(10)
        ReDim DEV(10)
        ReDim DPushEV(10)
        ReDim SurrEV(10)
        ReDim ForcedStrat(10)
        ReDim ForcedHitEV(10)
        ReDim ForcedHitPushEV(10)
        ReDim ForcedSplitEV(10)
        ReDim CDStrat(10)
        ReDim CDHitEV(10)
        ReDim CDHitPushEV(10)
        ReDim CDSplitEV(10)
        ReDim TDStrat(10)
        ReDim TDHitEV(10)
        ReDim TDHitPushEV(10)
        ReDim TDSplitEV(10)
    End Sub

    Public StandEV() As Double
    Public StandPushEV() As Double
    Public DEV() As Double
    Public DPushEV() As Double
    Public SurrEV() As Double
    Public ForcedStrat() As Integer
    Public ForcedHitEV() As Double
    Public ForcedHitPushEV() As Double
    Public ForcedSplitEV() As Double
    Public CDStrat() As Integer
    Public CDHitEV() As Double
    Public CDHitPushEV() As Double
    Public CDSplitEV() As Double
    Public TDStrat() As Integer
    Public TDHitEV() As Double
    Public TDHitPushEV() As Double
    Public TDSplitEV() As Double
End Class
