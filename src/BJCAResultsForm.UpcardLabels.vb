' Results window members the summary, rules, strategy, suited, HA, HSA and DA tabs use: form fields and the upcard label and text helpers.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

    ' Set by LoadFormResults once the tabs are filled.
    Private ResultsLoaded As Boolean

    ' The hands typed on the hand analyzer and double analysis tabs. Empty until a hand is typed, so
    ' every listed hand includes them.
    Private HAHand As New BJCAHandClass
    Private DAHand As New BJCAHandClass

    ''' <summary>
    ''' The colour table the hand-size and double analysis cells are drawn with: that of the rules the
    ''' results were computed with.
    ''' </summary>
    Private ReadOnly Property ColorTable() As BJCAColorTableClass
        Get
            Return FormRules.ColorTable
        End Get
    End Property

    ''' <summary>
    ''' Places the ten upcard labels over a grid: 2 to 9, T, then A, one every StepX pixels from
    ''' (X, Y), the order the grids draw their columns (column 0, the ace, rightmost).
    ''' </summary>
    Private Sub PopulateUpcardLabels(ByVal Container As Control, ByVal X As Integer, ByVal Y As Integer, ByVal StepX As Integer)

        Dim Card As Integer
        Dim Label As BJCAShared.IndexedLabel

        For Card = 2 To 11
            Label = New BJCAShared.IndexedLabel()
            Label.TextAlign = ContentAlignment.TopCenter
            Label.Size = New System.Drawing.Size(28, 20)
            Label.Location = New System.Drawing.Point(X + (Card - 2) * StepX, Y)
            ' Card 11 is the ace.
            Label.Text = CardText(If(Card = 11, 1, Card))
            Label.Index = Card - 2
            Container.Controls.Add(Label)
        Next Card

    End Sub

    ''' <summary>
    ''' Pads Text with spaces to at least MinSize characters and cuts it to at most MaxSize, aligned
    ''' left (Near), right (Far) or centred.
    ''' </summary>
    Private Function SetStringSize(ByVal Text As String, ByVal MinSize As Integer, ByVal MaxSize As Integer, ByVal Alignment As StringAlignment) As String

        Dim Pad As Integer

        If Text Is Nothing Then Text = ""
        If Text.Length > MaxSize Then Text = Text.Substring(0, MaxSize)
        Pad = MinSize - Text.Length
        If Pad > 0 Then
            If Alignment = StringAlignment.Near Then
                Text = Text.PadRight(MinSize)
            ElseIf Alignment = StringAlignment.Far Then
                Text = Text.PadLeft(MinSize)
            Else
                Text = New String(" "c, Pad \ 2) & Text & New String(" "c, Pad - Pad \ 2)
            End If
        End If

        Return Text

    End Function

    ''' <summary>
    ''' The upcard heading of the text views: one centred cell of CellSize characters per upcard, 2
    ''' to 9, T, then A as on screen (A first when AceFirst is set).
    ''' </summary>
    Private Function GetUpcardLabelString(ByVal CellSize As Integer, ByVal AceFirst As Boolean) As String

        Dim Card As Integer
        Dim Labels As String = ""

        If AceFirst Then Labels = SetStringSize("A", CellSize, CellSize, StringAlignment.Center)
        For Card = 2 To 10
            Labels = Labels & SetStringSize(CardText(Card), CellSize, CellSize, StringAlignment.Center)
        Next Card
        If Not AceFirst Then Labels = Labels & SetStringSize("A", CellSize, CellSize, StringAlignment.Center)

        Return Labels

    End Function

End Class
