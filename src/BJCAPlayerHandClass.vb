''' <summary>
''' Binary serialization of this class also needs every field type to be serializable.
''' </summary>
<Serializable()> Public Class BJCAPlayerHandClass

#Region " Constructor "

	Sub New()
		Hand = New BJCAHandClass
		HandEVs = New BJCAHandEVsClass

		' ReDim with 0 To 10 gives 11 slots, indices 0 through 10.
		ReDim HitHand(0 To 10)
		ReDim PAllowed(0 To 10)
		ReDim DPreallowed(0 To 10)
		ReDim RPreallowed(0 To 10)
		ReDim DPostallowed(0 To 10)
		ReDim RPostallowed(0 To 10)
		ReDim PairIndex(0 To 10)
		' This gives 7 by 12 slots, each Nothing until assigned, so read only filled ones.
		ReDim SplitEVs(0 To 6, 0 To 11)
	End Sub

#End Region

	Public Hand As BJCAHandClass

	'The following hold the EVs associated
	'with the possible options (e.g. stand, hit, double, split...)
	Public HandEVs As BJCAHandEVsClass
	Public HitHand() As Integer
	Public NextHand As Integer		'Player Hand Index for the next hand after the player finishes with his current hand

	'The following arrays hold player possible moves per hand
	Public PAllowed() As Boolean
	Public DPreallowed() As Boolean
    Public RPreallowed() As Integer
	Public DPostallowed() As Boolean
	Public RPostallowed() As Integer
    Public PairIndex() As Integer

	'The following array holds the EVs for the split hands
    Public SplitEVs(,) As BJCAHandEVsClass

	'The following object holds the suited bonus EVs
    Public SuitedBonusEVs As BJCASuitedBonusEVClass

End Class

<Serializable()> Public Class BJCADealerHandClass
#Region " Constructor "

    Sub New()
        Hand = New BJCAHandClass
        ReDim NextHandTotalUC(0 To 10)
        ReDim Multiplier(0 To 10)
    End Sub
#End Region

    Public Hand As BJCAHandClass
    Public NextHandTotal As Integer
    Public NextHandTotalUC() As Integer
    Public Multiplier() As Integer

End Class

<Serializable()> Public Class BJCARealtimeHandClass
#Region " Constructor "
    Sub New()
        Hand = New BJCAStratHandEVsClass
    End Sub
#End Region


    Public Hand As BJCAStratHandEVsClass
    ''' <summary>
    ''' The constructor never creates this, so it stays Nothing until assigned.
    ''' </summary>
    Public SuitedEVs As BJCASuitedBonusEVClass

End Class
