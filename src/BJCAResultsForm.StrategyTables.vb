' Builds, labels and prints the blackjack strategy grids on the results form: hard and soft
' totals, two-card hard and soft hands, and pairs, each a grid of read-only indexed text boxes
' with one column per dealer upcard. The Populate methods create the boxes, place them, store each
' in one of the five arrays by row and upcard column and hook its click handler; they read Results
' and Constants for the first text and color, so both must be set and the arrays sized first.
' Three matching sets of strategy radio buttons, one per tab, are kept in step, and each check
' loads or clears the tables through the form's LoadFormStrategyTables or ClearFormStrategyTables.
' PrintStrategyTextBox later reads the boxes' text back through the same arrays and lays it out as
' fixed-width text in a new BJCATextForm.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Supplies the ComputeStrat flags and GameEVs for each strategy mode and the ColorTable used
    ''' for box colors; the Populate methods, the radio handlers and the print routine all read it,
    ''' so it must be set before any of them runs.
    ''' </summary>
    Public Results As BJCA
    ''' <summary>
    ''' Read only through StratShortText, indexed by a box's Index to get the short strategy text
    ''' shown in that box.
    ''' </summary>
    Dim Constants As BJCAGlobalsClass

    ''' <summary>
    ''' Row first, upcard column second. Column 0 is the ace upcard and columns 1 to 9 are two to
    ''' ten. These arrays are declared without bounds, so they must be sized before the Populate
    ''' methods store into them: HardTD rows 0-17, SoftTD 0-9, HardCD 0-35, SoftCD 0-8, PairCD 0-9,
    ''' each with columns 0-9.
    ''' </summary>
    Dim HardTDStratTableArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Row is the soft total minus 12, so rows 0 to 9 hold soft 12 to soft 21.
    ''' </summary>
    Dim SoftTDStratTableArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Rows hold the 36 two-card hard hands in the order of the Card1/Card2 walk shared by
    ''' PopulateStratHardCDLabels, PopulateStratHardCDTable and PrintStrategyTextBox; changing that
    ''' walk in one place misaligns rows in the others.
    ''' </summary>
    Dim HardCDStratTableArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Row 0 is A,2 and row 8 is A,T, so the row is the non-ace card minus 2.
    ''' </summary>
    Dim SoftCDStratTableArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Row is the pair rank minus 1, with rank 1 the ace pair in row 0 and rank 10 the ten pair in
    ''' row 9.
    ''' </summary>
    Dim PairCDStratTableArray(,) As BJCAShared.IndexedTextBox

    Friend WithEvents HardCDTabSTab As System.Windows.Forms.TabPage
    Friend WithEvents SoftTDGroupSTab As System.Windows.Forms.GroupBox
    Friend WithEvents HardTDGroupSTab As System.Windows.Forms.GroupBox
    Friend WithEvents PairCDGroupSTab As System.Windows.Forms.GroupBox
    Friend WithEvents SoftCDGroupSTab As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each strategy mode has one radio button on each of the three tabs; the CheckedChanged
    ''' handlers below check the matching button on the other two tabs so all tabs show the same
    ''' mode.
    ''' </summary>
    Friend WithEvents CDButtonTDHardSoftTab As System.Windows.Forms.RadioButton
    Friend WithEvents TCButtonTDHardSoftTab As System.Windows.Forms.RadioButton
    Friend WithEvents ForcedButtonTDHardSoftTab As System.Windows.Forms.RadioButton
    Friend WithEvents TDButtonTDHardSoftTab As System.Windows.Forms.RadioButton
    Friend WithEvents CDButtonCDHardTab As System.Windows.Forms.RadioButton
    Friend WithEvents TCButtonCDHardTab As System.Windows.Forms.RadioButton
    Friend WithEvents ForcedButtonCDHardTab As System.Windows.Forms.RadioButton
    Friend WithEvents TDButtonCDHardTab As System.Windows.Forms.RadioButton
    Friend WithEvents CDButtonCDSoftPairsTab As System.Windows.Forms.RadioButton
    Friend WithEvents TCButtonCDSoftPairsTab As System.Windows.Forms.RadioButton
    Friend WithEvents ForcedButtonCDSoftPairsTab As System.Windows.Forms.RadioButton
    Friend WithEvents TDButtonCDSoftPairsTab As System.Windows.Forms.RadioButton

#End Region

    ''' <summary>
    ''' Builds the whole printout as one string and shows it in a new text window, reading only the
    ''' Text of the boxes, so it prints whatever the tables currently show. The header's mode is
    ''' chosen from the hard-tab radio buttons alone; a checked mode whose ComputeStrat is False
    ''' falls through to the composition dependent header and the Opt EV.
    ''' </summary>
    Private Sub PrintStrategyTextBox()
        Dim NewTextForm As New BJCATextForm
        Dim Line As String
        Dim Total, UpCard As Integer
        Dim Column As Integer

        ' The three tabs' buttons are kept in step by the CheckedChanged handlers, so testing only
        ' the hard-tab buttons is enough to know the selected mode.
        If (TDButtonCDHardTab.Checked = True) And (Results.TD.ComputeStrat = True) Then
            Line = "Total Dependent Strategy"
            Line = Line + Chr(13)
            Line = Line + SetStringSize("Net Game EV:", 14, 14, StringAlignment.Near)
            ' The EV is scaled to a percentage before rounding to 15 decimals, so a NetGameEV of
            ' -0.0042 is printed as -0.42 followed by a percent sign.
            Line = Line + SetStringSize(Math.Round(Results.TD.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, StringAlignment.Far)
            Line = Line + Chr(13)
        ElseIf (TCButtonCDHardTab.Checked = True) And (Results.TC.ComputeStrat = True) Then
            Line = "2-Card Strategy"
            Line = Line + Chr(13)
            Line = Line + SetStringSize("Net Game EV:", 14, 14, StringAlignment.Near)
            Line = Line + SetStringSize(Math.Round(Results.TC.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, StringAlignment.Far)
            Line = Line + Chr(13)
        ElseIf (ForcedButtonCDHardTab.Checked = True) And (Results.Forced.ComputeStrat = True) Then
            Line = "Forced Strategy"
            Line = Line + Chr(13)
            Line = Line + SetStringSize("Net Game EV:", 14, 14, StringAlignment.Near)
            Line = Line + SetStringSize(Math.Round(Results.Forced.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, StringAlignment.Far)
            Line = Line + Chr(13)
        Else
            Line = "Composition Dependent Strategy"
            Line = Line + Chr(13)
            Line = Line + SetStringSize("Net Game EV:", 14, 14, StringAlignment.Near)
            Line = Line + SetStringSize(Math.Round(Results.Opt.GameEVs.NetGameEV * 100, 15) & "%", 19, 19, StringAlignment.Far)
            Line = Line + Chr(13)
        End If
        Line = Line + Chr(13)
        Line = Line + Chr(13)

        ' The total dependent sections are printed in every mode except composition dependent; in
        ' that mode only the pair and two-card sections follow.
        If CDButtonCDHardTab.Checked = False Then
            'print TD hard totals
            Line = Line + "Total Dependent Hard Hands"
            Line = Line + Chr(13)
            ' The empty first cell pads the upcard header by the width of a row label so the
            ' labels sit over their columns.
            Line = Line + SetStringSize("", 9, 9, StringAlignment.Far)
            Line = Line + GetUpcardLabelString(9, False)
            Line = Line + Chr(13)
            For Total = 4 To 21
                Line = Line + SetStringSize(CStr(Total), 9, 9, StringAlignment.Near)
                ' UpCard 1 to 9 reads columns 1 to 9, and 10 reads column 0. The text order is two
                ' to ten, then the ace, which matches the screen, where column 0 is drawn rightmost.
                For UpCard = 1 To 10
                    If UpCard = 10 Then
                        Column = 0
                    Else
                        Column = UpCard
                    End If
                    ' Row Total - 4 maps totals 4 to 21 onto rows 0 to 17, as in
                    ' PopulateStratHardTDTable.
                    Line = Line + SetStringSize(HardTDStratTableArray(Total - 4, Column).Text, 9, 9, StringAlignment.Center)
                Next UpCard
                Line = Line + Chr(13)
            Next Total
            Line = Line + Chr(13)
            Line = Line + Chr(13)

            Line = Line + "Total Dependent Soft Hands"
            Line = Line + Chr(13)
            Line = Line + SetStringSize("", 9, 9, StringAlignment.Far)
            Line = Line + GetUpcardLabelString(9, False)
            Line = Line + Chr(13)
            ' Soft totals run 12 to 21, stored at row Total - 12.
            For Total = 12 To 21
                Line = Line + SetStringSize(CStr(Total), 9, 9, StringAlignment.Near)
                For UpCard = 1 To 10
                    If UpCard = 10 Then
                        Column = 0
                    Else
                        Column = UpCard
                    End If
                    Line = Line + SetStringSize(SoftTDStratTableArray(Total - 12, Column).Text, 9, 9, StringAlignment.Center)
                Next UpCard
                Line = Line + Chr(13)
            Next Total
            Line = Line + Chr(13)
            Line = Line + Chr(13)
        End If

        'print Pair Split strat
        Line = Line + "Split Hands"
        Line = Line + Chr(13)
        Line = Line + SetStringSize("", 9, 9, StringAlignment.Far)
        Line = Line + GetUpcardLabelString(9, False)
        Line = Line + Chr(13)
        ' Row labels here are the raw ranks, so the ace pair prints as 1, 1 and the ten pair as
        ' 10, 10, unlike the A and T used on screen.
        For Total = 1 To 10
            Line = Line + SetStringSize(CStr(Total) + ", " + CStr(Total), 9, 9, StringAlignment.Near)
            For UpCard = 1 To 10
                If UpCard = 10 Then
                    Column = 0
                Else
                    Column = UpCard
                End If
                Line = Line + SetStringSize(PairCDStratTableArray(Total - 1, Column).Text, 9, 9, StringAlignment.Center)
            Next UpCard
            Line = Line + Chr(13)
        Next Total
        Line = Line + Chr(13)
        Line = Line + Chr(13)

        'print CD hard 2 card totals
        Line = Line + "2-Card Hard Hands"
        Line = Line + Chr(13)
        Line = Line + SetStringSize("", 9, 9, StringAlignment.Far)
        Line = Line + GetUpcardLabelString(9, False)
        Line = Line + Chr(13)

        ' TableIndex counts hands in the same order PopulateStratHardCDTable stored them, so the
        ' i-th hand printed reads row i of HardCDStratTableArray, whichever half of the screen it
        ' sits in.
        Dim TableIndex As Integer = 0
        Dim Card1, Card2 As Integer
        For Total = 5 To 19
            ' Below 13 the low card starts at 2; from 13 up the high card is capped at ten, so the
            ' low card starts at Total - 10. For Total 15 this yields 5,10 then 6,9 then 7,8, and
            ' stops before 8,7 because Card1 < Card2 fails.
            If Total < 13 Then
                Card1 = 2
            Else
                Card1 = Total - 10
            End If
            Card2 = Total - Card1
            ' The strict test leaves out pairs such as 3,3 and 6,6, which belong in the split
            ' section.
            Do While Card1 < Card2
                Line = Line + SetStringSize(CStr(Card1) + ", " + CStr(Card2), 9, 9, StringAlignment.Near)
                For UpCard = 1 To 10
                    If UpCard = 10 Then
                        Column = 0
                    Else
                        Column = UpCard
                    End If
                    Line = Line + SetStringSize(HardCDStratTableArray(TableIndex, Column).Text, 9, 9, StringAlignment.Center)
                Next UpCard
                Line = Line + Chr(13)
                TableIndex += 1
                Card1 += 1
                Card2 -= 1
            Loop
        Next Total
        Line = Line + Chr(13)
        Line = Line + Chr(13)

        'print CD soft2 card totals
        Line = Line + "2-Card Soft Hands"
        Line = Line + Chr(13)
        Line = Line + SetStringSize("", 9, 9, StringAlignment.Far)
        Line = Line + GetUpcardLabelString(9, False)
        Line = Line + Chr(13)
        ' Total here is the non-ace card, 2 to 10, read from row Total - 2; A,5 is row 3, the same
        ' row PopulateStratSoftPairCDTables filled for its soft total 16.
        For Total = 2 To 10
            Line = Line + SetStringSize("A, " + CStr(Total), 9, 9, StringAlignment.Near)
            For UpCard = 1 To 10
                If UpCard = 10 Then
                    Column = 0
                Else
                    Column = UpCard
                End If
                Line = Line + SetStringSize(SoftCDStratTableArray(Total - 2, Column).Text, 9, 9, StringAlignment.Center)
            Next UpCard
            Line = Line + Chr(13)
        Next Total
        Line = Line + Chr(13)
        Line = Line + Chr(13)

        ' Each call makes a new window, so every print click opens another one rather than reusing
        ' an old one.
        With NewTextForm
            .RichTextBoxTextForm.Text = Line
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' The first number passed matches the x of the upcard-two column of boxes, 56 in the group
    ''' boxes and 88 and 504 for the two halves of the hard two-card tab, and 28 matches the column
    ''' spacing, so the labels line up with the grids built below.
    ''' </summary>
    Private Sub PopulateStratTableUpcardLabels()

        'populate TD hard and soft table upcard labels
        PopulateUpcardLabels(HardTDGroupSTab, 24 + 32, 24, 28)
        PopulateUpcardLabels(SoftTDGroupSTab, 24 + 32, 24, 28)

        'populate CD soft table upcard labels
        PopulateUpcardLabels(SoftCDGroupSTab, 24 + 32, 24, 28)

        'populate CD split totals upcard labels
        PopulateUpcardLabels(PairCDGroupSTab, 24 + 32, 24, 28)

        'populate CD hard table upcard labels
        PopulateUpcardLabels(HardCDTabSTab, 88, 16, 28)
        ' 344 + 160 is 504, the ColStart of the right half of the hard two-card grid, so this
        ' second label row heads that half.
        PopulateUpcardLabels(HardCDTabSTab, 344 + 160, 16, 28)

    End Sub

    ''' <summary>
    ''' One label per hard total 4 to 21, each at y 48 + (Total - 4) * 24, the same y as that row's
    ''' boxes in PopulateStratHardTDTable; Index is the row number.
    ''' </summary>
    Private Sub PopulateStratHardTDLabels()

        Dim Total As Integer
        Dim Label As BJCAShared.IndexedLabel

        For Total = 4 To 21
            Label = New BJCAShared.IndexedLabel()
            Label.TextAlign = ContentAlignment.TopCenter
            Label.Size = New System.Drawing.Size(40, 22)
            Label.Location = New System.Drawing.Point(8, 24 + 24 + ((Total - 4) * 24))
            Label.Text = CStr(Total)
            Label.Index = Total - 4
            HardTDGroupSTab.Controls.Add(Label)
        Next Total

    End Sub

    ''' <summary>
    ''' Same layout for soft 12 to 21, with y and Index taken from Total - 12 to match
    ''' SoftTDStratTableArray rows.
    ''' </summary>
    Private Sub PopulateStratSoftTDLabels()

        Dim Total As Integer
        Dim Label As BJCAShared.IndexedLabel

        For Total = 12 To 21
            Label = New BJCAShared.IndexedLabel()
            Label.TextAlign = ContentAlignment.TopCenter
            Label.Size = New System.Drawing.Size(40, 22)
            Label.Location = New System.Drawing.Point(8, 24 + 24 + ((Total - 12) * 24))
            Label.Text = CStr(Total)
            Label.Index = Total - 12
            SoftTDGroupSTab.Controls.Add(Label)
        Next Total

    End Sub

    ''' <summary>
    ''' Walks the same card pairs as PopulateStratHardCDTable so label number VerticalIndex sits
    ''' beside box row VerticalIndex. A ten is shown as T, and totals under 10 get an extra space so
    ''' the bracketed totals line up: 2,3 reads "2, 3   (5)", 4,8 reads "4, 8  (12)" and 3,10 reads
    ''' "3, T  (13)".
    ''' </summary>
    Private Sub PopulateStratHardCDLabels()

        Dim Total As Integer = 0
        Dim Label As BJCAShared.IndexedLabel
        Dim VerticalIndex As Integer = 0
        Dim Card1, Card2 As Integer

        For Total = 5 To 19
            If Total < 13 Then
                Card1 = 2
            Else
                Card1 = Total - 10
            End If
            Card2 = Total - Card1
            Do While Card1 < Card2
                Label = New BJCAShared.IndexedLabel()
                Label.TextAlign = ContentAlignment.TopCenter
                Label.Size = New System.Drawing.Size(64, 20)
                If Card2 = 10 Then
                    Label.Text = CStr(Card1) + ", T  (" + CStr(Card1 + Card2) + ")"
                ElseIf (Card1 + Card2) < 10 Then
                    Label.Text = CStr(Card1) + ", " + CStr(Card2) + "   (" + CStr(Card1 + Card2) + ")"
                Else
                    Label.Text = CStr(Card1) + ", " + CStr(Card2) + "  (" + CStr(Card1 + Card2) + ")"
                End If
                ' The first 18 labels fill the left column at x 8; the other 18 go to x 424, which
                ' keeps the same 80-pixel gap to the boxes as 8 to 88 does on the left, since the
                ' right boxes start at 504.
                If VerticalIndex < 18 Then
                    Label.Location = New System.Drawing.Point(8, 24 + 16 + (VerticalIndex * 24))
                Else
                    Label.Location = New System.Drawing.Point(8 + 416, 24 + 16 + ((VerticalIndex - 18) * 24))
                End If
                Label.Index = VerticalIndex
                HardCDTabSTab.Controls.Add(Label)
                VerticalIndex += 1
                Card1 += 1
                Card2 -= 1
            Loop
        Next Total

    End Sub

    ''' <summary>
    ''' Labels A,2 to A,T at y 48 + (Total - 2) * 24, the same y PopulateStratSoftPairCDTables gives
    ''' the box row for that hand.
    ''' </summary>
    Private Sub PopulateStratSoftCDLabels()

        Dim Total As Integer
        Dim Label As BJCAShared.IndexedLabel

        For Total = 2 To 10
            Label = New BJCAShared.IndexedLabel()
            Label.TextAlign = ContentAlignment.TopCenter
            Label.Size = New System.Drawing.Size(32, 20)
            If Total = 10 Then
                Label.Text = "A, T"
            Else
                Label.Text = "A, " + CStr(Total)
            End If
            Label.Location = New System.Drawing.Point(8, 24 + 24 + ((Total - 2) * 24))
            Label.Index = Total - 2
            SoftCDGroupSTab.Controls.Add(Label)
        Next Total

    End Sub

    ''' <summary>
    ''' Rank 1 and rank 10 pairs are spelled A, A and T, T; the rest use their number twice.
    ''' </summary>
    Private Sub PopulateStratPairCDLabels()

        Dim Total As Integer
        Dim Label As BJCAShared.IndexedLabel

        For Total = 1 To 10
            Label = New BJCAShared.IndexedLabel()
            Label.TextAlign = ContentAlignment.TopCenter
            Label.Size = New System.Drawing.Size(32, 20)
            If Total = 1 Then
                Label.Text = "A, A"
            ElseIf Total = 10 Then
                Label.Text = "T, T"
            Else
                Label.Text = CStr(Total) + ", " + CStr(Total)
            End If
            Label.Location = New System.Drawing.Point(8, 24 + 24 + ((Total - 1) * 24))
            Label.Index = Total - 1
            PairCDGroupSTab.Controls.Add(Label)
        Next Total

    End Sub

    ''' <summary>
    ''' Builds the 18 by 10 hard total grid. Each box's Hand is given only a total, with NumCards 0
    ''' and Soft False, rather than card counts.
    ''' </summary>
    Private Sub PopulateStratHardTDTable()

        Dim Total, UpCard As Integer
        Dim StratTextBox As BJCAShared.IndexedTextBox

        For Total = 4 To 21
            For UpCard = 0 To 9
                StratTextBox = New BJCAShared.IndexedTextBox()
                StratTextBox.TextAlign = HorizontalAlignment.Center
                StratTextBox.Size = New System.Drawing.Size(28, 20)
                StratTextBox.ReadOnly = True
                StratTextBox.Hand.Total = Total
                StratTextBox.Hand.Soft = False
                StratTextBox.Hand.NumCards = 0
                ' Index is set to StratBlank before Text and BackColor are read, because both are
                ' looked up by Index; reversing the order would take them from the box's starting
                ' Index.
                StratTextBox.Index = StratBlank
                StratTextBox.Text = Constants.StratShortText(StratTextBox.Index)
                StratTextBox.BackColor = Results.ColorTable.C(StratTextBox.Index)
                ' Index2 is one more than the array column, so column 0 (the ace) gets 1.
                StratTextBox.Index2 = UpCard + 1
                ' Column 0 is drawn at 308, directly after column 9 at 56 + 8 * 28 = 280, which
                ' makes the ace the last column on screen.
                If UpCard = 0 Then
                    StratTextBox.Location = New System.Drawing.Point(308, 24 + 24 + ((Total - 4) * 24))
                Else
                    ' Columns 1 to 9 sit at 56, 84, up to 280, 28 pixels apart.
                    StratTextBox.Location = New System.Drawing.Point(((UpCard - 1) * 28) + 56, 24 + 24 + ((Total - 4) * 24))
                End If
                HardTDGroupSTab.Controls.Add(StratTextBox)
                ' Storing by the array column, not the screen position, is what lets
                ' PrintStrategyTextBox read upcard 10 from column 0.
                HardTDStratTableArray(Total - 4, UpCard) = StratTextBox
                AddHandler StratTextBox.Click, AddressOf HardTDStratTableArrayHandler_Click
            Next UpCard
        Next Total

    End Sub

    ''' <summary>
    ''' Builds only the soft total grid, rows 12 to 21, with Soft True and the same column layout
    ''' and Index order as the hard grid.
    ''' </summary>
    Private Sub PopulateStratSoftPairTDTables()

        Dim Total, UpCard As Integer
        Dim StratTextBox As BJCAShared.IndexedTextBox

        For Total = 12 To 21
            For UpCard = 0 To 9
                StratTextBox = New BJCAShared.IndexedTextBox()
                StratTextBox.TextAlign = HorizontalAlignment.Center
                StratTextBox.Size = New System.Drawing.Size(28, 20)
                StratTextBox.ReadOnly = True
                StratTextBox.Hand.Total = Total
                StratTextBox.Hand.Soft = True
                StratTextBox.Hand.NumCards = 0
                StratTextBox.Index = StratBlank
                StratTextBox.Text = Constants.StratShortText(StratTextBox.Index)
                StratTextBox.BackColor = Results.ColorTable.C(StratTextBox.Index)
                StratTextBox.Index2 = UpCard + 1
                If UpCard = 0 Then
                    StratTextBox.Location = New System.Drawing.Point(308, 24 + 24 + ((Total - 12) * 24))
                Else
                    StratTextBox.Location = New System.Drawing.Point(((UpCard - 1) * 28) + 56, 24 + 24 + ((Total - 12) * 24))
                End If
                SoftTDGroupSTab.Controls.Add(StratTextBox)
                SoftTDStratTableArray(Total - 12, UpCard) = StratTextBox
                AddHandler StratTextBox.Click, AddressOf SoftTDStratTableArrayHandler_Click
            Next UpCard
        Next Total

    End Sub

    ''' <summary>
    ''' Builds the 36 two-card hard hands in two side-by-side halves of 18 rows. The ace column of
    ''' each half sits at ColStart + 252.
    ''' </summary>
    Private Sub PopulateStratHardCDTable()

        ' VerticalIndex counts hand rows within the current half of the tab and drives both the y
        ' position and the array row.
        Dim Total As Integer
        Dim UpCard As Integer
        Dim Card1, Card2 As Integer
        Dim ColStart As Integer
        Dim StratTextBox As BJCAShared.IndexedTextBox
        Dim VerticalIndex As Integer = 0

        ' The left half of the grid starts at x 88; ColStart also tells the storing step below
        ' which half a box is in.
        ColStart = 88

        For Total = 5 To 19
            If Total < 13 Then
                Card1 = 2
            Else
                Card1 = Total - 10
            End If
            Card2 = Total - Card1
            Do While Card1 < Card2
                For UpCard = 0 To 9
                    StratTextBox = New BJCAShared.IndexedTextBox()
                    ' VerticalIndex only grows after a whole row of ten boxes, so this test passes
                    ' once, at the first box of the 19th hand (4,8), resetting the row to 0 and
                    ' moving to the right half at x 504; with 18 hands left it never reaches 18
                    ' again.
                    If VerticalIndex = 18 Then
                        VerticalIndex -= 18
                        ColStart = 504
                    End If
                    StratTextBox.TextAlign = HorizontalAlignment.Center
                    StratTextBox.Size = New System.Drawing.Size(28, 20)
                    StratTextBox.ReadOnly = True
                    ' Hand.Cards is set as one card of each rank, and UpdateTotal derives the
                    ' total from those counts, so 4 and 8 give a hand of 12.
                    StratTextBox.Hand.Cards(Card1) = 1
                    StratTextBox.Hand.Cards(Card2) = 1
                    StratTextBox.Hand.UpdateTotal()
                    StratTextBox.Index = StratBlank
                    StratTextBox.Text = Constants.StratShortText(StratTextBox.Index)
                    StratTextBox.BackColor = Results.ColorTable.C(StratTextBox.Index)
                    StratTextBox.Index2 = UpCard + 1
                    If UpCard = 0 Then
                        ' The ace column of each half sits at ColStart + 252, just past upcard ten
                        ' at ColStart + 224.
                        StratTextBox.Location = New System.Drawing.Point(ColStart + 252, 16 + 24 + (VerticalIndex * 24))
                    Else
                        StratTextBox.Location = New System.Drawing.Point(ColStart + ((UpCard - 1) * 28), 16 + 24 + (VerticalIndex * 24))
                    End If
                    HardCDTabSTab.Controls.Add(StratTextBox)
                    ' The left half stores rows 0 to 17 and the right half rows 18 to 35, so 4,8
                    ' drawn at the top of the right half is stored in row 18.
                    If ColStart = 88 Then
                        HardCDStratTableArray(VerticalIndex, UpCard) = StratTextBox
                    Else
                        HardCDStratTableArray(VerticalIndex + 18, UpCard) = StratTextBox
                    End If
                    AddHandler StratTextBox.Click, AddressOf HardCDStratTableArrayHandler_Click
                Next UpCard
                VerticalIndex += 1
                Card1 += 1
                Card2 -= 1
            Loop
        Next Total

    End Sub

    ''' <summary>
    ''' Builds the soft two-card grid, then the pair grid, both with the same column layout as the
    ''' total dependent grids.
    ''' </summary>
    Private Sub PopulateStratSoftPairCDTables()

        Dim Total, UpCard As Integer
        Dim StratTextBox As BJCAShared.IndexedTextBox

        For Total = 13 To 21
            For UpCard = 0 To 9
                StratTextBox = New BJCAShared.IndexedTextBox()
                StratTextBox.TextAlign = HorizontalAlignment.Center
                StratTextBox.Size = New System.Drawing.Size(28, 20)
                StratTextBox.ReadOnly = True
                StratTextBox.Text = Constants.StratShortText(StratTextBox.Index)
                StratTextBox.BackColor = Results.ColorTable.C(StratTextBox.Index)
                ' Each soft box holds one ace and one card of rank Total - 11, so Total 13 gives
                ' A,2 in row 0 and Total 21 gives A,T in row 8.
                StratTextBox.Hand.Cards(1) = 1
                StratTextBox.Hand.Cards(Total - 11) = 1
                StratTextBox.Hand.UpdateTotal()
                StratTextBox.Index = StratBlank
                StratTextBox.Index2 = UpCard + 1
                If UpCard = 0 Then
                    StratTextBox.Location = New System.Drawing.Point(308, 24 + 24 + ((Total - 13) * 24))
                Else
                    StratTextBox.Location = New System.Drawing.Point(((UpCard - 1) * 28) + 56, 24 + 24 + ((Total - 13) * 24))
                End If
                SoftCDGroupSTab.Controls.Add(StratTextBox)
                SoftCDStratTableArray(Total - 13, UpCard) = StratTextBox
                AddHandler StratTextBox.Click, AddressOf SoftCDStratTableArrayHandler_Click
            Next UpCard
        Next Total

        ' Each pair box holds two cards of rank Total, with rank 1 the aces, stored at row Total -
        ' 1.
        For Total = 1 To 10
            For UpCard = 0 To 9
                StratTextBox = New BJCAShared.IndexedTextBox()
                StratTextBox.TextAlign = HorizontalAlignment.Center
                StratTextBox.Size = New System.Drawing.Size(28, 20)
                StratTextBox.ReadOnly = True
                StratTextBox.Hand.Cards(Total) = 2
                StratTextBox.Hand.UpdateTotal()
                StratTextBox.Index = StratBlank
                StratTextBox.Text = Constants.StratShortText(StratTextBox.Index)
                StratTextBox.BackColor = Results.ColorTable.C(StratTextBox.Index)
                StratTextBox.Index2 = UpCard + 1
                If UpCard = 0 Then
                    StratTextBox.Location = New System.Drawing.Point(308, 24 + 24 + ((Total - 1) * 24))
                Else
                    StratTextBox.Location = New System.Drawing.Point(((UpCard - 1) * 28) + 56, 24 + 24 + ((Total - 1) * 24))
                End If
                PairCDGroupSTab.Controls.Add(StratTextBox)
                PairCDStratTableArray(Total - 1, UpCard) = StratTextBox
                AddHandler StratTextBox.Click, AddressOf PairCDStratTableArrayHandler_Click
            Next UpCard
        Next Total


    End Sub

    ''' <summary>
    ''' Checking a matching button on another tab raises that button's own handler, which checks the
    ''' third button, so one click runs LoadFormStrategyTables or ClearFormStrategyTables three
    ''' times, once per handler. Buttons being unchecked also raise this event, but the Checked test
    ''' makes those calls do nothing.
    ''' </summary>
    Private Sub TDButtonTDHardSoftTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDButtonTDHardSoftTab.CheckedChanged
        If TDButtonTDHardSoftTab.Checked = True Then
            TDButtonCDHardTab.Checked = True
            TDButtonCDSoftPairsTab.Checked = True
            ' Tables load only when the TD mode was computed; otherwise they are cleared so
            ' results of another mode are not left showing.
            If Results.TD.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    Private Sub TDButtonCDHardTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDButtonCDHardTab.CheckedChanged
        If TDButtonCDHardTab.Checked = True Then
            TDButtonTDHardSoftTab.Checked = True
            TDButtonCDSoftPairsTab.Checked = True
            If Results.TD.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    Private Sub TDButtonCDSoftPairsTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDButtonCDSoftPairsTab.CheckedChanged
        If TDButtonCDSoftPairsTab.Checked = True Then
            TDButtonTDHardSoftTab.Checked = True
            TDButtonCDHardTab.Checked = True
            If Results.TD.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same three-tab linkage for the TC mode, gated on Results.TC.ComputeStrat.
    ''' </summary>
    Private Sub TCButtonTDHardSoftTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCButtonTDHardSoftTab.CheckedChanged
        If TCButtonTDHardSoftTab.Checked = True Then
            TCButtonCDHardTab.Checked = True
            TCButtonCDSoftPairsTab.Checked = True
            If Results.TC.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    Private Sub TCButtonCDHardTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCButtonCDHardTab.CheckedChanged
        If TCButtonCDHardTab.Checked = True Then
            TCButtonTDHardSoftTab.Checked = True
            TCButtonCDSoftPairsTab.Checked = True
            If Results.TC.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    Private Sub TCButtonCDSoftPairsTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCButtonCDSoftPairsTab.CheckedChanged
        If TCButtonCDSoftPairsTab.Checked = True Then
            TCButtonTDHardSoftTab.Checked = True
            TCButtonCDHardTab.Checked = True
            If Results.TC.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The composition dependent handlers load the tables without testing any ComputeStrat flag.
    ''' </summary>
    Private Sub CDButtonTDHardSoftTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CDButtonTDHardSoftTab.CheckedChanged
        If CDButtonTDHardSoftTab.Checked = True Then
            CDButtonCDHardTab.Checked = True
            CDButtonCDSoftPairsTab.Checked = True
            LoadFormStrategyTables()
        End If
    End Sub
    Private Sub CDButtonCDHardTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CDButtonCDHardTab.CheckedChanged
        If CDButtonCDHardTab.Checked = True Then
            CDButtonTDHardSoftTab.Checked = True
            CDButtonCDSoftPairsTab.Checked = True
            LoadFormStrategyTables()
        End If
    End Sub
    Private Sub CDButtonCDSoftPairsTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CDButtonCDSoftPairsTab.CheckedChanged
        If CDButtonCDSoftPairsTab.Checked = True Then
            CDButtonTDHardSoftTab.Checked = True
            CDButtonCDHardTab.Checked = True
            LoadFormStrategyTables()
        End If
    End Sub
    ''' <summary>
    ''' Same three-tab linkage for the forced mode, gated on Results.Forced.ComputeStrat.
    ''' </summary>
    Private Sub ForcedButtonTDHardSoftTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedButtonTDHardSoftTab.CheckedChanged
        If ForcedButtonTDHardSoftTab.Checked = True Then
            ForcedButtonCDHardTab.Checked = True
            ForcedButtonCDSoftPairsTab.Checked = True
            If Results.Forced.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    Private Sub ForcedButtonCDHardTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedButtonCDHardTab.CheckedChanged
        If ForcedButtonCDHardTab.Checked = True Then
            ForcedButtonTDHardSoftTab.Checked = True
            ForcedButtonCDSoftPairsTab.Checked = True
            If Results.Forced.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub
    Private Sub ForcedButtonCDSoftPairsTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForcedButtonCDSoftPairsTab.CheckedChanged
        If ForcedButtonCDSoftPairsTab.Checked = True Then
            ForcedButtonTDHardSoftTab.Checked = True
            ForcedButtonCDHardTab.Checked = True
            If Results.Forced.ComputeStrat = True Then
                LoadFormStrategyTables()
            Else
                ClearFormStrategyTables()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three text buttons all produce the same full printout, whichever tab they are clicked
    ''' from.
    ''' </summary>
    Private Sub TextButton1SummTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextButton1SummTab.Click
        PrintStrategyTextBox()
    End Sub

    Private Sub TextButton2SummTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextButton2SummTab.Click
        PrintStrategyTextBox()
    End Sub

    Private Sub TextButton3STab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextButton3STab.Click
        PrintStrategyTextBox()
    End Sub
End Class
