' Designer part of the results window for the exceptions, n-card exceptions, forced strategy, EOR and splits tabs.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code (exceptions, forced strategy, EOR, splits) "

    ' Exceptions tab
    Friend WithEvents TotalLabelETab As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the shared totals list; for example, index 9 is total 12 and the last index, 18, is
    ''' total 21.
    ''' </summary>
    Friend WithEvents TotalComboBoxETab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftLabelETab As System.Windows.Forms.Label
    ''' <summary>
    ''' Either, Hard and Soft are plain check boxes that are not grouped, so each one toggles on its
    ''' own.
    ''' </summary>
    Friend WithEvents EitherCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents HardOnlyCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents SoftOnlyCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardLabelETab As System.Windows.Forms.Label
    ''' <summary>
    ''' Items are "All" and then 2 to 21 cards, so index 1 is two cards and index 20 is 21 cards.
    ''' </summary>
    Friend WithEvents NCardsComboBoxETab As System.Windows.Forms.ComboBox
    Friend WithEvents OrMoreCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents UCLabelETab As System.Windows.Forms.Label
    ''' <summary>
    ''' Items are "All" and then A, 2 to 9 and T, so index 1 is the ace and index 10 is T.
    ''' </summary>
    Friend WithEvents UCComboBoxETab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Editable, unlike the detail boxes on the right, which are all read-only.
    ''' </summary>
    Friend WithEvents HandBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExactMatchCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents PreSplitCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents PostSplitCheckETab As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Created with no items; this file never adds any, so the list stays empty until other code
    ''' fills it.
    ''' </summary>
    Friend WithEvents ExTypeComboBoxETab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its 342-pixel height ends at y 548, just above the Listed row at y 556.
    ''' </summary>
    Friend WithEvents HandListBoxETab As System.Windows.Forms.ListBox
    Friend WithEvents ListSizeBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents HandNameBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents TotalDetailsBoxETab As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Display-only: AutoCheck is off, so only code changes its state.
    ''' </summary>
    Friend WithEvents SoftDetailsCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsDetailsBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents UCDetailsBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ProbBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExTypeBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExRuleNameBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents PaircardBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents StateBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseNameBoxETab As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Narrower (48 pixels) than the EV boxes because it shows only a play.
    ''' </summary>
    Friend WithEvents BaseStratETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseStandBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseDoubleBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseHitBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseSurrenderBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseSplitBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseHandUsedCheckETab As System.Windows.Forms.CheckBox
    Friend WithEvents ExNameBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExStratETab As System.Windows.Forms.TextBox
    Friend WithEvents ExStandBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExDoubleBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExHitBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExSurrenderBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExSplitBoxETab As System.Windows.Forms.TextBox
    Friend WithEvents ExHandUsedCheckETab As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Sits below the Exception column at x 576, under that column's boxes.
    ''' </summary>
    Friend WithEvents ExForcedButtonETab As System.Windows.Forms.Button

    ' N-card exceptions tab
    Friend WithEvents TotalComboBoxNCETab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Unlike the exceptions tab, this tab has no hand box, exact-match or split check boxes, and
    ''' no split EV or hand-used rows; its captions are unnamed labels made by LabelResults2.
    ''' </summary>
    Friend WithEvents EitherCheckNCETab As System.Windows.Forms.CheckBox
    Friend WithEvents HardOnlyCheckNCETab As System.Windows.Forms.CheckBox
    Friend WithEvents SoftOnlyCheckNCETab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsComboBoxNCETab As System.Windows.Forms.ComboBox
    Friend WithEvents UCComboBoxNCETab As System.Windows.Forms.ComboBox
    Friend WithEvents ExTypeComboBoxNCETab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Taller than the exceptions list (394 against 342 pixels) because it has fewer filter rows
    ''' above it.
    ''' </summary>
    Friend WithEvents HandListBoxNCETab As System.Windows.Forms.ListBox
    Friend WithEvents ListSizeBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents TotalDetailsBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents SoftDetailsCheckNCETab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsDetailsBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents UCDetailsBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExTypeBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExRuleNameBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseNameBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseStratNCETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseStandBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseDoubleBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseHitBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents BaseSurrenderBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExNameBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExStratNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExStandBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExDoubleBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExHitBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExSurrenderBoxNCETab As System.Windows.Forms.TextBox
    Friend WithEvents ExForcedButtonNCETab As System.Windows.Forms.Button
    ''' <summary>
    ''' Placed beside ExForcedButtonNCETab at y 360, in the Exception column.
    ''' </summary>
    Friend WithEvents ExAllForcedButtonNCETab As System.Windows.Forms.Button

    ' Forced strategy tab
    Friend WithEvents ForcedRulesTabFSTab As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The inner pages are added in this order: Forced Rules, Hard / Soft Totals, Hard 2-Card
    ''' Hands, Soft 2-Card Hands / Pairs, N-Card Strategy; Forced Rules, added first, is the page
    ''' that opens first.
    ''' </summary>
    Friend WithEvents HardSoftTDTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents SoftPairsCDTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents NCardTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents AddForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents UpdateForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents DeleteForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents DeleteAllForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents RenameRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents MoveForcedRulesUpButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents MoveForcedRulesDownButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents UncheckAllForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents RestoreDefaultForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents ClearForcedRuleButtonFSTab As System.Windows.Forms.Button
    ''' <summary>
    ''' A check box rather than a radio button, so nothing built here makes it exclusive with
    ''' HandCompCheckFSTab.
    ''' </summary>
    Friend WithEvents HandTotalSizeCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents HandTotalLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents HandTotalComboBoxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents HandSoftLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents HandSoftCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents HandNCardsLabelFSTab As System.Windows.Forms.Label
    ''' <summary>
    ''' Ten heading labels, A through T, at x = 288 + 32i and y 100; for example, the 7 label (i =
    ''' 6) sits at x 480, above the card-count box of the same column.
    ''' </summary>
    Friend WithEvents CAceLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C2LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C3LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C4LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C5LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C6LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C7LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C8LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C9LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents C10LabelFSTab As System.Windows.Forms.Label
    Friend WithEvents TotalLabelFSTab As System.Windows.Forms.Label
    ''' <summary>
    ''' Read-only and starts at "0"; NCardsBoxFSTab starts the same way.
    ''' </summary>
    Friend WithEvents TotalBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents SoftLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents SoftCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsLabelFSTab As System.Windows.Forms.Label
    ''' <summary>
    ''' Uses the list with "All" first, like the other upcard filters, but unlike the two EOR upcard
    ''' lists.
    ''' </summary>
    Friend WithEvents UpcardComboBoxFSTab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Editable and starts at "0"; its caption asks for 0 or 2 to 21, and nothing in this file
    ''' checks the value typed.
    ''' </summary>
    Friend WithEvents ForcednCDBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents CalcNCardStratButtonFSTab As System.Windows.Forms.Button
    ''' <summary>
    ''' Sits on the outer forced-strategy page below the inner tab control, which ends at y 544, so
    ''' it shows whichever inner page is selected.
    ''' </summary>
    Friend WithEvents RecalcForcedStratButtonFSTab As System.Windows.Forms.Button

    ' EOR tab
    Friend WithEvents EORTabControlEORTab As System.Windows.Forms.TabControl
    Friend WithEvents SummaryTabEORTab As System.Windows.Forms.TabPage
    Friend WithEvents HandTabEORTab As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Editable, with no starting text.
    ''' </summary>
    Friend WithEvents NCardEORBoxEORTab As System.Windows.Forms.TextBox
    Friend WithEvents ComputeEORButtonEORTab As System.Windows.Forms.Button
    Friend WithEvents ForcedEVBoxEORTab As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Filled without "All", so index n is upcard n + 1: index 0 is the ace and index 9 is T.
    ''' </summary>
    Friend WithEvents UCTotalComboBoxEORTab As System.Windows.Forms.ComboBox
    Friend WithEvents CardRemovedTotalComboBoxEORTab As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Forced and TD sit in their own panel, and Hard and Soft in another, so the two pairs of
    ''' radio buttons form separate groups.
    ''' </summary>
    Friend WithEvents ForcedButtonEORTab As System.Windows.Forms.RadioButton
    Friend WithEvents TDButtonEORTab As System.Windows.Forms.RadioButton
    Friend WithEvents HardButtonEORTab As System.Windows.Forms.RadioButton
    Friend WithEvents SoftButtonEORTab As System.Windows.Forms.RadioButton

    ' Splits tab
    Friend WithEvents Ato5ButtonSplitTab As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The pair buttons and the strategy buttons sit in two separate group boxes, so picking one
    ''' pair range leaves the strategy choice alone.
    ''' </summary>
    Friend WithEvents SixToTButtonSplitTab As System.Windows.Forms.RadioButton
    Friend WithEvents TDButtonSplitTab As System.Windows.Forms.RadioButton
    Friend WithEvents TCButtonSplitTab As System.Windows.Forms.RadioButton
    Friend WithEvents CDButtonSplitTab As System.Windows.Forms.RadioButton
    Friend WithEvents ForcedButtonSplitTab As System.Windows.Forms.RadioButton

    ' The forced table grids attach their handlers per cell with AddHandler; these fields only
    ' carry the Handles clauses and stay Nothing.
    Friend WithEvents HardTDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SoftTDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents HardCDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SoftCDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents PairCDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents HardTDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents SoftTDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents HardCDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents SoftCDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents PairCDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents ForcedRulesHandArrayHandler As BJCAShared.IndexedTextBox

#End Region

    ' Runtime grids and state of these tabs.
    Private HardTDForcedTableLabelArray() As BJCAShared.IndexedLabel
    ''' <summary>
    ''' ReDim (9) gives ten slots, indices 0 to 9, the same count as the A to T heading labels.
    ''' </summary>
    Private ForcedRulesHandArray() As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' ReDim (2, 10) gives 3 rows by 11 columns; the boxes themselves are not created in this file,
    ''' and EORNetEVsArray has the same shape.
    ''' </summary>
    Private EOREVsArray(,) As BJCAShared.IndexedTextBox
    Private EORNetEVsArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Not sized in InitializeComponentResults2, so it stays Nothing until other code assigns it.
    ''' </summary>
    Private StratColorBoxArray() As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' ReDim (14, 9) gives 15 rows by 10 columns.
    ''' </summary>
    Private SplitsTableArray(,) As BJCAShared.IndexedTextBox
    ''' <summary>
    ''' Five slots, the number of pairs in either half picked by the A to 5 and 6 to T buttons.
    ''' </summary>
    Private SplitsPairLabelArray() As System.Windows.Forms.Label
    ''' <summary>
    ''' ReDim (0) leaves one element, so after setup this list and CurrentNCEList are never Nothing,
    ''' even before anything is listed.
    ''' </summary>
    Private CurrentEList() As Integer
    Private CurrentNCEList() As Integer
    ''' <summary>
    ''' Created as a new hand during setup, alongside EORHand.
    ''' </summary>
    Private EHand As BJCAHandClass
    ''' <summary>
    ''' Starts at 0; nothing in this file sets it.
    ''' </summary>
    Private EORNcards As Integer

    ''' <summary>
    ''' Creates and lays out the controls of the exceptions, n-card exceptions, forced strategy,
    ''' EOR and splits tabs on the pages InitializeComponent made, and sizes their control arrays.
    ''' </summary>
    Private Sub InitializeComponentResults2()
        Dim i As Integer
        Dim totalItems(18) As Object
        Dim nCardItems(20) As Object
        Dim ucAllItems(10) As Object
        Dim ucItems(9) As Object
        Dim cardText() As String = {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"}

        ' Totals: index 0 is any total, index n is total n + 3. Card counts: index n is n + 1
        ' cards. Upcards: with "All" first, index n is upcard n.
        totalItems(0) = "All"
        For i = 1 To 18
            totalItems(i) = CStr(i + 3)
        Next
        nCardItems(0) = "All"
        For i = 1 To 20
            nCardItems(i) = CStr(i + 1)
        Next
        ucAllItems(0) = "All"
        For i = 1 To 10
            ucAllItems(i) = cardText(i - 1)
            ucItems(i - 1) = cardText(i - 1)
        Next

        ReDim HardTDForcedTableArray(16, 9)
        ReDim SoftTDForcedTableArray(8, 9)
        ReDim HardCDForcedTableArray(35, 9)
        ReDim SoftCDForcedTableArray(8, 9)
        ReDim PairCDForcedTableArray(9, 9)
        ReDim HardTDForcedTableLabelArray(16)
        ReDim SoftTDForcedTableLabelArray(8)
        ReDim HardCDForcedTableLabelArray(35)
        ReDim SoftCDForcedTableLabelArray(8)
        ReDim PairCDForcedTableLabelArray(9)
        ReDim ForcedRulesHandArray(9)
        ReDim EORHandArray(5, 8)
        ReDim EORs(11)
        ReDim HardEORLabelArray(17)
        ReDim SoftEORLabelArray(9)
        ReDim EORHardTotalArray(17, 14)
        ReDim EORSoftTotalArray(9, 14)
        ReDim EOREVsArray(2, 10)
        ReDim EORNetEVsArray(2, 10)
        ReDim SplitsTableArray(14, 9)
        ReDim SplitsPairLabelArray(4)
        ReDim CurrentEList(0)
        ReDim CurrentNCEList(0)
        ForcedRule = New BJCAForcedRulesClass
        EORHand = New BJCAHandClass
        EHand = New BJCAHandClass

        '
        ' Exceptions tab
        '
        Dim pg As Control = Me.ExceptionsTab
        Me.TotalLabelETab = New Label : PlaceResults2(pg, Me.TotalLabelETab, 8, 12, 64, 16, "Total")
        Me.TotalComboBoxETab = NewListComboResults2(totalItems) : PlaceResults2(pg, Me.TotalComboBoxETab, 80, 8, 64, 21)
        Me.SoftLabelETab = New Label : PlaceResults2(pg, Me.SoftLabelETab, 8, 40, 64, 16, "Hard/soft")
        Me.EitherCheckETab = New CheckBox : PlaceResults2(pg, Me.EitherCheckETab, 80, 38, 60, 20, "Either")
        Me.HardOnlyCheckETab = New CheckBox : PlaceResults2(pg, Me.HardOnlyCheckETab, 140, 38, 56, 20, "Hard")
        Me.SoftOnlyCheckETab = New CheckBox : PlaceResults2(pg, Me.SoftOnlyCheckETab, 196, 38, 56, 20, "Soft")
        Me.NCardLabelETab = New Label : PlaceResults2(pg, Me.NCardLabelETab, 8, 68, 64, 16, "Cards")
        Me.NCardsComboBoxETab = NewListComboResults2(nCardItems) : PlaceResults2(pg, Me.NCardsComboBoxETab, 80, 64, 64, 21)
        Me.OrMoreCheckETab = New CheckBox : PlaceResults2(pg, Me.OrMoreCheckETab, 148, 66, 74, 20, "or more")
        Me.OrLessCheckETab = New CheckBox : PlaceResults2(pg, Me.OrLessCheckETab, 222, 66, 70, 20, "or less")
        Me.UCLabelETab = New Label : PlaceResults2(pg, Me.UCLabelETab, 8, 96, 64, 16, "Upcard")
        Me.UCComboBoxETab = NewListComboResults2(ucAllItems) : PlaceResults2(pg, Me.UCComboBoxETab, 80, 92, 64, 21)
        LabelResults2(pg, "Hand", 8, 124)
        Me.HandBoxETab = New TextBox : PlaceResults2(pg, Me.HandBoxETab, 80, 120, 64, 20)
        Me.ExactMatchCheckETab = New CheckBox : PlaceResults2(pg, Me.ExactMatchCheckETab, 152, 120, 100, 20, "Exact match")
        Me.PreSplitCheckETab = New CheckBox : PlaceResults2(pg, Me.PreSplitCheckETab, 8, 148, 80, 20, "Pre-split")
        Me.PostSplitCheckETab = New CheckBox : PlaceResults2(pg, Me.PostSplitCheckETab, 96, 148, 88, 20, "Post-split")
        LabelResults2(pg, "Type", 8, 180)
        Me.ExTypeComboBoxETab = NewListComboResults2(Nothing) : PlaceResults2(pg, Me.ExTypeComboBoxETab, 80, 176, 104, 21)
        Me.HandListBoxETab = New ListBox : PlaceResults2(pg, Me.HandListBoxETab, 8, 206, 264, 342)
        LabelResults2(pg, "Listed", 8, 560)
        Me.ListSizeBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ListSizeBoxETab, 80, 556, 64, 20)

        LabelResults2(pg, "Hand", 296, 12)
        Me.HandNameBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.HandNameBoxETab, 384, 8, 140, 20)
        LabelResults2(pg, "Total", 544, 12, 48)
        Me.TotalDetailsBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.TotalDetailsBoxETab, 600, 8, 40, 20)
        Me.SoftDetailsCheckETab = NewShowCheckResults2() : PlaceResults2(pg, Me.SoftDetailsCheckETab, 656, 8, 64, 20, "Soft")
        LabelResults2(pg, "Cards", 296, 40)
        Me.NCardsDetailsBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.NCardsDetailsBoxETab, 384, 36, 40, 20)
        LabelResults2(pg, "Upcard", 544, 40, 56)
        Me.UCDetailsBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.UCDetailsBoxETab, 600, 36, 40, 20)
        LabelResults2(pg, "Probability", 296, 68, 80)
        Me.ProbBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ProbBoxETab, 384, 64, 140, 20)
        LabelResults2(pg, "Type", 296, 96)
        Me.ExTypeBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExTypeBoxETab, 384, 92, 336, 20)
        LabelResults2(pg, "Exception", 296, 124, 80)
        Me.ExRuleNameBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExRuleNameBoxETab, 384, 120, 336, 20)
        LabelResults2(pg, "Pair card", 296, 152, 80)
        Me.PaircardBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.PaircardBoxETab, 384, 148, 40, 20)
        LabelResults2(pg, "State", 544, 152, 48)
        Me.StateBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.StateBoxETab, 600, 148, 120, 20)

        LabelResults2(pg, "Base", 424, 188, 140)
        LabelResults2(pg, "Exception", 576, 188, 140)
        LabelResults2(pg, "Strategy", 296, 212, 100)
        LabelResults2(pg, "Play", 296, 240, 100)
        LabelResults2(pg, "Stand EV", 296, 268, 100)
        LabelResults2(pg, "Double EV", 296, 296, 100)
        LabelResults2(pg, "Hit EV", 296, 324, 100)
        LabelResults2(pg, "Surrender EV", 296, 352, 100)
        LabelResults2(pg, "Split EV", 296, 380, 100)
        LabelResults2(pg, "Hand used", 296, 408, 100)
        Me.BaseNameBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseNameBoxETab, 424, 208, 140, 20)
        Me.BaseStratETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseStratETab, 424, 236, 48, 20)
        Me.BaseStandBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseStandBoxETab, 424, 264, 140, 20)
        Me.BaseDoubleBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseDoubleBoxETab, 424, 292, 140, 20)
        Me.BaseHitBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseHitBoxETab, 424, 320, 140, 20)
        Me.BaseSurrenderBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseSurrenderBoxETab, 424, 348, 140, 20)
        Me.BaseSplitBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseSplitBoxETab, 424, 376, 140, 20)
        Me.BaseHandUsedCheckETab = NewShowCheckResults2() : PlaceResults2(pg, Me.BaseHandUsedCheckETab, 424, 404, 24, 20)
        Me.ExNameBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExNameBoxETab, 576, 208, 140, 20)
        Me.ExStratETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExStratETab, 576, 236, 48, 20)
        Me.ExStandBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExStandBoxETab, 576, 264, 140, 20)
        Me.ExDoubleBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExDoubleBoxETab, 576, 292, 140, 20)
        Me.ExHitBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExHitBoxETab, 576, 320, 140, 20)
        Me.ExSurrenderBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExSurrenderBoxETab, 576, 348, 140, 20)
        Me.ExSplitBoxETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExSplitBoxETab, 576, 376, 140, 20)
        Me.ExHandUsedCheckETab = NewShowCheckResults2() : PlaceResults2(pg, Me.ExHandUsedCheckETab, 576, 404, 24, 20)
        Me.ExForcedButtonETab = New Button : PlaceResults2(pg, Me.ExForcedButtonETab, 576, 440, 140, 26, "Add as forced rule")

        '
        ' N-card exceptions tab
        '
        pg = Me.NCardExceptionsTab
        LabelResults2(pg, "Total", 8, 12)
        Me.TotalComboBoxNCETab = NewListComboResults2(totalItems) : PlaceResults2(pg, Me.TotalComboBoxNCETab, 80, 8, 64, 21)
        LabelResults2(pg, "Hard/soft", 8, 40)
        Me.EitherCheckNCETab = New CheckBox : PlaceResults2(pg, Me.EitherCheckNCETab, 80, 38, 60, 20, "Either")
        Me.HardOnlyCheckNCETab = New CheckBox : PlaceResults2(pg, Me.HardOnlyCheckNCETab, 140, 38, 56, 20, "Hard")
        Me.SoftOnlyCheckNCETab = New CheckBox : PlaceResults2(pg, Me.SoftOnlyCheckNCETab, 196, 38, 56, 20, "Soft")
        LabelResults2(pg, "Cards", 8, 68)
        Me.NCardsComboBoxNCETab = NewListComboResults2(nCardItems) : PlaceResults2(pg, Me.NCardsComboBoxNCETab, 80, 64, 64, 21)
        LabelResults2(pg, "Upcard", 8, 96)
        Me.UCComboBoxNCETab = NewListComboResults2(ucAllItems) : PlaceResults2(pg, Me.UCComboBoxNCETab, 80, 92, 64, 21)
        LabelResults2(pg, "Type", 8, 124)
        Me.ExTypeComboBoxNCETab = NewListComboResults2(Nothing) : PlaceResults2(pg, Me.ExTypeComboBoxNCETab, 80, 120, 104, 21)
        Me.HandListBoxNCETab = New ListBox : PlaceResults2(pg, Me.HandListBoxNCETab, 8, 150, 264, 394)
        LabelResults2(pg, "Listed", 8, 560)
        Me.ListSizeBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ListSizeBoxNCETab, 80, 556, 64, 20)

        LabelResults2(pg, "Total", 296, 12)
        Me.TotalDetailsBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.TotalDetailsBoxNCETab, 384, 8, 40, 20)
        Me.SoftDetailsCheckNCETab = NewShowCheckResults2() : PlaceResults2(pg, Me.SoftDetailsCheckNCETab, 440, 8, 64, 20, "Soft")
        LabelResults2(pg, "Cards", 296, 40)
        Me.NCardsDetailsBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.NCardsDetailsBoxNCETab, 384, 36, 40, 20)
        LabelResults2(pg, "Upcard", 296, 68)
        Me.UCDetailsBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.UCDetailsBoxNCETab, 384, 64, 40, 20)
        LabelResults2(pg, "Type", 296, 96)
        Me.ExTypeBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExTypeBoxNCETab, 384, 92, 336, 20)
        LabelResults2(pg, "Exception", 296, 124, 80)
        Me.ExRuleNameBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExRuleNameBoxNCETab, 384, 120, 336, 20)

        LabelResults2(pg, "Base", 424, 160, 140)
        LabelResults2(pg, "Exception", 576, 160, 140)
        LabelResults2(pg, "Strategy", 296, 184, 100)
        LabelResults2(pg, "Play", 296, 212, 100)
        LabelResults2(pg, "Stand EV", 296, 240, 100)
        LabelResults2(pg, "Double EV", 296, 268, 100)
        LabelResults2(pg, "Hit EV", 296, 296, 100)
        LabelResults2(pg, "Surrender EV", 296, 324, 100)
        Me.BaseNameBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseNameBoxNCETab, 424, 180, 140, 20)
        Me.BaseStratNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseStratNCETab, 424, 208, 48, 20)
        Me.BaseStandBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseStandBoxNCETab, 424, 236, 140, 20)
        Me.BaseDoubleBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseDoubleBoxNCETab, 424, 264, 140, 20)
        Me.BaseHitBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseHitBoxNCETab, 424, 292, 140, 20)
        Me.BaseSurrenderBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.BaseSurrenderBoxNCETab, 424, 320, 140, 20)
        Me.ExNameBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExNameBoxNCETab, 576, 180, 140, 20)
        Me.ExStratNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExStratNCETab, 576, 208, 48, 20)
        Me.ExStandBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExStandBoxNCETab, 576, 236, 140, 20)
        Me.ExDoubleBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExDoubleBoxNCETab, 576, 264, 140, 20)
        Me.ExHitBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExHitBoxNCETab, 576, 292, 140, 20)
        Me.ExSurrenderBoxNCETab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ExSurrenderBoxNCETab, 576, 320, 140, 20)
        Me.ExForcedButtonNCETab = New Button : PlaceResults2(pg, Me.ExForcedButtonNCETab, 424, 360, 140, 26, "Add as forced rule")
        Me.ExAllForcedButtonNCETab = New Button : PlaceResults2(pg, Me.ExAllForcedButtonNCETab, 576, 360, 140, 26, "Add all listed")

        '
        ' Forced strategy tab: inner tabs for the rules list, the four tables and the n-card
        ' strategy, with the recalculation and table buttons below them.
        '
        pg = Me.ForcedStratTab
        Me.ForcedStratTabControlFSTab = New TabControl : PlaceResults2(pg, Me.ForcedStratTabControlFSTab, 4, 4, 820, 540)
        Me.ForcedRulesTabFSTab = NewPageResults2(Me.ForcedStratTabControlFSTab, "Forced Rules")
        Me.HardSoftTDTabFSTab = NewPageResults2(Me.ForcedStratTabControlFSTab, "Hard / Soft Totals")
        Me.HardCDTabFSTab = NewPageResults2(Me.ForcedStratTabControlFSTab, "Hard 2-Card Hands")
        Me.SoftPairsCDTabFSTab = NewPageResults2(Me.ForcedStratTabControlFSTab, "Soft 2-Card Hands / Pairs")
        Me.NCardTabFSTab = NewPageResults2(Me.ForcedStratTabControlFSTab, "N-Card Strategy")
        Me.RecalcForcedStratButtonFSTab = New Button : PlaceResults2(pg, Me.RecalcForcedStratButtonFSTab, 8, 550, 200, 28, "Recalculate Forced Strategy")
        Me.ForcedTablePreCheckFSTab = New CheckBox : PlaceResults2(pg, Me.ForcedTablePreCheckFSTab, 224, 554, 150, 20, "Tables pre-split")
        Me.ForcedTablePostCheckFSTab = New CheckBox : PlaceResults2(pg, Me.ForcedTablePostCheckFSTab, 376, 554, 150, 20, "Tables post-split")
        Me.CopyTDButtonFSTab = New Button : PlaceResults2(pg, Me.CopyTDButtonFSTab, 8, 586, 96, 26, "Copy TD")
        Me.CopyCDButtonFSTab = New Button : PlaceResults2(pg, Me.CopyCDButtonFSTab, 112, 586, 96, 26, "Copy CD")
        Me.CopyPairsButtonFSTab = New Button : PlaceResults2(pg, Me.CopyPairsButtonFSTab, 216, 586, 96, 26, "Copy Pairs")
        Me.ClearForcedTablesButtonFSTab = New Button : PlaceResults2(pg, Me.ClearForcedTablesButtonFSTab, 376, 586, 96, 26, "Clear Tables")
        Me.SaveForcedTablesButtonFSTab = New Button : PlaceResults2(pg, Me.SaveForcedTablesButtonFSTab, 480, 586, 96, 26, "Save Tables")
        Me.LoadForcedTablesButtonFSTab = New Button : PlaceResults2(pg, Me.LoadForcedTablesButtonFSTab, 584, 586, 96, 26, "Load Tables")
        ' The rules page opens first, where the table buttons are hidden.
        Me.CopyTDButtonFSTab.Visible = False
        Me.CopyCDButtonFSTab.Visible = False
        Me.CopyPairsButtonFSTab.Visible = False
        Me.ClearForcedTablesButtonFSTab.Visible = False
        Me.SaveForcedTablesButtonFSTab.Visible = False
        Me.LoadForcedTablesButtonFSTab.Visible = False

        pg = Me.ForcedRulesTabFSTab
        Me.ForcedRulesCheckListBoxFSTab = New CheckedListBox : PlaceResults2(pg, Me.ForcedRulesCheckListBoxFSTab, 4, 8, 172, 484)
        Me.ForcedRuleDetailsGroupFSTab = New GroupBox : PlaceResults2(pg, Me.ForcedRuleDetailsGroupFSTab, 184, 4, 620, 222, "Rule")
        Me.AddForcedRuleButtonFSTab = New Button : PlaceResults2(pg, Me.AddForcedRuleButtonFSTab, 184, 234, 116, 26, "Add")
        Me.UpdateForcedRuleButtonFSTab = New Button : PlaceResults2(pg, Me.UpdateForcedRuleButtonFSTab, 308, 234, 116, 26, "Update")
        Me.DeleteForcedRuleButtonFSTab = New Button : PlaceResults2(pg, Me.DeleteForcedRuleButtonFSTab, 432, 234, 116, 26, "Delete")
        Me.DeleteAllForcedRulesButtonFSTab = New Button : PlaceResults2(pg, Me.DeleteAllForcedRulesButtonFSTab, 556, 234, 116, 26, "Delete All")
        Me.RenameRuleButtonFSTab = New Button : PlaceResults2(pg, Me.RenameRuleButtonFSTab, 680, 234, 116, 26, "Rename")
        Me.MoveForcedRulesUpButtonFSTab = New Button : PlaceResults2(pg, Me.MoveForcedRulesUpButtonFSTab, 184, 266, 116, 26, "Move Up")
        Me.MoveForcedRulesDownButtonFSTab = New Button : PlaceResults2(pg, Me.MoveForcedRulesDownButtonFSTab, 308, 266, 116, 26, "Move Down")
        Me.UncheckAllForcedRulesButtonFSTab = New Button : PlaceResults2(pg, Me.UncheckAllForcedRulesButtonFSTab, 432, 266, 116, 26, "Uncheck All")
        Me.RestoreDefaultForcedRulesButtonFSTab = New Button : PlaceResults2(pg, Me.RestoreDefaultForcedRulesButtonFSTab, 556, 266, 116, 26, "Restore Defaults")
        Me.ClearForcedRuleButtonFSTab = New Button : PlaceResults2(pg, Me.ClearForcedRuleButtonFSTab, 680, 266, 116, 26, "Clear Rule")

        pg = Me.ForcedRuleDetailsGroupFSTab
        LabelResults2(pg, "Name", 8, 24, 48)
        Me.ForcedRuleNameBoxFSTab = New TextBox : PlaceResults2(pg, Me.ForcedRuleNameBoxFSTab, 64, 20, 320, 20)
        Me.HandTotalSizeCheckFSTab = New CheckBox : PlaceResults2(pg, Me.HandTotalSizeCheckFSTab, 8, 52, 200, 20, "By total and number of cards")
        Me.HandCompCheckFSTab = New CheckBox : PlaceResults2(pg, Me.HandCompCheckFSTab, 288, 52, 200, 20, "By hand composition")
        Me.HandTotalLabelFSTab = New Label : PlaceResults2(pg, Me.HandTotalLabelFSTab, 8, 84, 48, 16, "Total")
        Me.HandTotalComboBoxFSTab = NewListComboResults2(totalItems) : PlaceResults2(pg, Me.HandTotalComboBoxFSTab, 64, 80, 64, 21)
        Me.HandSoftLabelFSTab = New Label : PlaceResults2(pg, Me.HandSoftLabelFSTab, 144, 84, 36, 16, "Soft")
        Me.HandSoftCheckFSTab = New CheckBox : PlaceResults2(pg, Me.HandSoftCheckFSTab, 184, 82, 20, 20)
        Me.HandNCardsLabelFSTab = New Label : PlaceResults2(pg, Me.HandNCardsLabelFSTab, 8, 116, 48, 16, "Cards")
        Me.HandNCardsComboBoxFSTab = NewListComboResults2(nCardItems) : PlaceResults2(pg, Me.HandNCardsComboBoxFSTab, 64, 112, 64, 21)
        Me.OrMoreCheckFSTab = New CheckBox : PlaceResults2(pg, Me.OrMoreCheckFSTab, 144, 114, 68, 20, "or more")
        Me.OrLessCheckFSTab = New CheckBox : PlaceResults2(pg, Me.OrLessCheckFSTab, 212, 114, 68, 20, "or less")
        Me.CAceLabelFSTab = New Label : Me.C2LabelFSTab = New Label : Me.C3LabelFSTab = New Label
        Me.C4LabelFSTab = New Label : Me.C5LabelFSTab = New Label : Me.C6LabelFSTab = New Label
        Me.C7LabelFSTab = New Label : Me.C8LabelFSTab = New Label : Me.C9LabelFSTab = New Label
        Me.C10LabelFSTab = New Label
        Dim cardLabels() As Label = {Me.CAceLabelFSTab, Me.C2LabelFSTab, Me.C3LabelFSTab, Me.C4LabelFSTab, Me.C5LabelFSTab, Me.C6LabelFSTab, Me.C7LabelFSTab, Me.C8LabelFSTab, Me.C9LabelFSTab, Me.C10LabelFSTab}
        ' The card-count boxes are built by PopulateForcedRulesHandRulesTable at (288 + 32i, 120).
        For i = 0 To 9
            cardLabels(i).TextAlign = ContentAlignment.TopCenter
            PlaceResults2(pg, cardLabels(i), 288 + 32 * i, 100, 32, 16, cardText(i))
        Next
        Me.TotalLabelFSTab = New Label : PlaceResults2(pg, Me.TotalLabelFSTab, 288, 152, 40, 16, "Total")
        Me.TotalBoxFSTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.TotalBoxFSTab, 328, 148, 36, 20, "0")
        Me.SoftLabelFSTab = New Label : PlaceResults2(pg, Me.SoftLabelFSTab, 372, 152, 32, 16, "Soft")
        Me.SoftCheckFSTab = NewShowCheckResults2() : PlaceResults2(pg, Me.SoftCheckFSTab, 404, 150, 20, 20)
        Me.NCardsLabelFSTab = New Label : PlaceResults2(pg, Me.NCardsLabelFSTab, 432, 152, 40, 16, "Cards")
        Me.NCardsBoxFSTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.NCardsBoxFSTab, 472, 148, 36, 20, "0")
        Me.ExactMatchCheckFSTab = New CheckBox : PlaceResults2(pg, Me.ExactMatchCheckFSTab, 516, 150, 100, 20, "Exact match")
        LabelResults2(pg, "Upcard", 8, 188, 52)
        Me.UpcardComboBoxFSTab = NewListComboResults2(ucAllItems) : PlaceResults2(pg, Me.UpcardComboBoxFSTab, 64, 184, 64, 21)
        LabelResults2(pg, "Play", 144, 188, 36)
        Me.ForcedRuleStratBoxFSTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ForcedRuleStratBoxFSTab, 184, 184, 40, 20)
        Me.ForcedRuleStratBoxFSTab.Cursor = Cursors.Hand
        Me.StrategyComboBoxFSTab = NewListComboResults2(Nothing) : PlaceResults2(pg, Me.StrategyComboBoxFSTab, 228, 184, 64, 21)
        Me.StrategyComboBoxFSTab.Visible = False
        Me.PreSplitCheckFSTab = New CheckBox : PlaceResults2(pg, Me.PreSplitCheckFSTab, 304, 186, 84, 20, "Pre-split")
        Me.PostSplitCheckFSTab = New CheckBox : PlaceResults2(pg, Me.PostSplitCheckFSTab, 392, 186, 92, 20, "Post-split")

        Me.HardTDGroupFSTab = New GroupBox : PlaceResults2(Me.HardSoftTDTabFSTab, Me.HardTDGroupFSTab, 8, 4, 348, 470, "Hard totals")
        Me.SoftTDGroupFSTab = New GroupBox : PlaceResults2(Me.HardSoftTDTabFSTab, Me.SoftTDGroupFSTab, 368, 4, 348, 276, "Soft totals")
        Me.SoftCDGroupFSTab = New GroupBox : PlaceResults2(Me.SoftPairsCDTabFSTab, Me.SoftCDGroupFSTab, 8, 4, 348, 276, "Soft 2-card hands")
        Me.PairCDGroupFSTab = New GroupBox : PlaceResults2(Me.SoftPairsCDTabFSTab, Me.PairCDGroupFSTab, 368, 4, 348, 300, "Pairs")
        ' The row and cell lists are moved into the clicked table's container when used.
        Me.HardTDLabelComboboxFSTab = NewListComboResults2(Nothing)
        Me.SoftTDLabelComboboxFSTab = NewListComboResults2(Nothing)
        Me.HardCDLabelComboboxFSTab = NewListComboResults2(Nothing)
        Me.SoftCDLabelComboboxFSTab = NewListComboResults2(Nothing)
        Me.PairCDLabelComboboxFSTab = NewListComboResults2(Nothing)
        Me.ForcedTableComboboxFSTab = NewListComboResults2(Nothing)
        Dim tableCombos() As ComboBox = {Me.HardTDLabelComboboxFSTab, Me.SoftTDLabelComboboxFSTab, Me.HardCDLabelComboboxFSTab, Me.SoftCDLabelComboboxFSTab, Me.PairCDLabelComboboxFSTab, Me.ForcedTableComboboxFSTab}
        For i = 0 To 5
            tableCombos(i).Size = New Size(52, 21)
            tableCombos(i).Visible = False
        Next

        pg = Me.NCardTabFSTab
        LabelResults2(pg, "Hands of up to this many cards are played by their composition (0 = none, or 2 to 21):", 8, 20, 520)
        Me.ForcednCDBoxFSTab = New TextBox : PlaceResults2(pg, Me.ForcednCDBoxFSTab, 532, 16, 40, 20, "0")
        Me.CalcNCardStratButtonFSTab = New Button : PlaceResults2(pg, Me.CalcNCardStratButtonFSTab, 8, 52, 200, 28, "Compute N-Card Strategy")

        '
        ' EOR tab: a summary page, a page by hand and a page by total.
        '
        pg = Me.EORTab
        Me.EORTabControlEORTab = New TabControl : PlaceResults2(pg, Me.EORTabControlEORTab, 4, 4, 820, 640)
        Me.SummaryTabEORTab = NewPageResults2(Me.EORTabControlEORTab, "Summary")
        Me.HandTabEORTab = NewPageResults2(Me.EORTabControlEORTab, "By Hand")
        Me.TotalTabEORTab = NewPageResults2(Me.EORTabControlEORTab, "By Total")
        Me.TotalTabEORTab.AutoScroll = True

        pg = Me.SummaryTabEORTab
        LabelResults2(pg, "Cards of each rank removed", 8, 12, 168)
        Me.NCardEORBoxEORTab = New TextBox : PlaceResults2(pg, Me.NCardEORBoxEORTab, 180, 8, 40, 20)
        Me.ComputeEORButtonEORTab = New Button : PlaceResults2(pg, Me.ComputeEORButtonEORTab, 232, 5, 120, 26, "Compute EORs")
        LabelResults2(pg, "Forced game EV", 384, 12, 100)
        Me.ForcedEVBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ForcedEVBoxEORTab, 488, 8, 160, 20)
        LabelResults2(pg, "Game EV (%) with the cards removed", 8, 48, 300)
        LabelResults2(pg, "Change from the full shoe (%)", 8, 188, 300)

        pg = Me.HandTabEORTab
        Me.TotalLabelEORTab = New Label : PlaceResults2(pg, Me.TotalLabelEORTab, 8, 12, 64, 16, "Total")
        Me.TotalComboBoxEORTab = NewListComboResults2(totalItems) : PlaceResults2(pg, Me.TotalComboBoxEORTab, 80, 8, 64, 21)
        Me.SoftLabelEORTab = New Label : PlaceResults2(pg, Me.SoftLabelEORTab, 8, 40, 64, 16, "Hard/soft")
        Me.EitherCheckEORTab = New CheckBox : PlaceResults2(pg, Me.EitherCheckEORTab, 80, 38, 60, 20, "Either")
        Me.HardOnlyCheckEORTab = New CheckBox : PlaceResults2(pg, Me.HardOnlyCheckEORTab, 140, 38, 56, 20, "Hard")
        Me.SoftOnlyCheckEORTab = New CheckBox : PlaceResults2(pg, Me.SoftOnlyCheckEORTab, 196, 38, 56, 20, "Soft")
        Me.NCardLabelEORTab = New Label : PlaceResults2(pg, Me.NCardLabelEORTab, 8, 68, 64, 16, "Cards")
        Me.NCardsComboBoxEORTab = NewListComboResults2(nCardItems) : PlaceResults2(pg, Me.NCardsComboBoxEORTab, 80, 64, 64, 21)
        Me.OrMoreCheckEORTab = New CheckBox : PlaceResults2(pg, Me.OrMoreCheckEORTab, 148, 66, 74, 20, "or more")
        Me.OrLessCheckEORTab = New CheckBox : PlaceResults2(pg, Me.OrLessCheckEORTab, 222, 66, 70, 20, "or less")
        LabelResults2(pg, "Hand", 8, 96)
        Me.HandBoxEORTab = New TextBox : PlaceResults2(pg, Me.HandBoxEORTab, 80, 92, 64, 20)
        Me.ExactMatchCheckEORTab = New CheckBox : PlaceResults2(pg, Me.ExactMatchCheckEORTab, 152, 92, 100, 20, "Exact match")
        LabelResults2(pg, "Upcard", 8, 124)
        Me.UCComboBoxEORTab = NewListComboResults2(ucItems) : PlaceResults2(pg, Me.UCComboBoxEORTab, 80, 120, 64, 21)
        LabelResults2(pg, "Removed", 8, 152)
        Me.CardRemovedComboBoxEORTab = NewListComboResults2(Nothing) : PlaceResults2(pg, Me.CardRemovedComboBoxEORTab, 80, 148, 64, 21)
        Me.ChangedOnlyCheckBoxEORTab = New CheckBox : PlaceResults2(pg, Me.ChangedOnlyCheckBoxEORTab, 8, 176, 200, 20, "Changed plays only")
        ' The hand list and the hand's details sit beside the filters, the EOR table below them
        ' (PopulateHandEORTable).
        Me.HandListBoxEORTab = New ListBox : PlaceResults2(pg, Me.HandListBoxEORTab, 296, 8, 192, 292)
        LabelResults2(pg, "Hand", 504, 12, 60)
        Me.HandNameBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.HandNameBoxEORTab, 568, 8, 140, 20)
        LabelResults2(pg, "Total", 504, 40, 60)
        Me.TotalDetailsBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.TotalDetailsBoxEORTab, 568, 36, 40, 20)
        Me.SoftDetailsCheckEORTab = NewShowCheckResults2() : PlaceResults2(pg, Me.SoftDetailsCheckEORTab, 624, 36, 64, 20, "Soft")
        LabelResults2(pg, "Cards", 504, 68, 60)
        Me.NCardsDetailsBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.NCardsDetailsBoxEORTab, 568, 64, 40, 20)
        LabelResults2(pg, "Upcard", 504, 96, 60)
        Me.UCDetailsBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.UCDetailsBoxEORTab, 568, 92, 40, 20)
        LabelResults2(pg, "Removed", 504, 124, 60)
        Me.CardRemovedDetailsBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.CardRemovedDetailsBoxEORTab, 568, 120, 40, 20)
        LabelResults2(pg, "Listed", 504, 152, 60)
        Me.ListSizeBoxEORTab = NewReadOnlyBoxResults2() : PlaceResults2(pg, Me.ListSizeBoxEORTab, 568, 148, 64, 20)

        pg = Me.TotalTabEORTab
        LabelResults2(pg, "Upcard", 8, 12, 52)
        Me.UCTotalComboBoxEORTab = NewListComboResults2(ucItems) : PlaceResults2(pg, Me.UCTotalComboBoxEORTab, 64, 8, 56, 21)
        LabelResults2(pg, "Removed", 136, 12, 60)
        Me.CardRemovedTotalComboBoxEORTab = NewListComboResults2(Nothing) : PlaceResults2(pg, Me.CardRemovedTotalComboBoxEORTab, 200, 8, 56, 21)
        Dim stratPanel As New Panel : PlaceResults2(pg, stratPanel, 280, 4, 160, 28)
        Me.ForcedButtonEORTab = New RadioButton : PlaceResults2(stratPanel, Me.ForcedButtonEORTab, 4, 4, 72, 20, "Forced")
        Me.TDButtonEORTab = New RadioButton : PlaceResults2(stratPanel, Me.TDButtonEORTab, 80, 4, 64, 20, "TD")
        Dim hardPanel As New Panel : PlaceResults2(pg, hardPanel, 456, 4, 160, 28)
        Me.HardButtonEORTab = New RadioButton : PlaceResults2(hardPanel, Me.HardButtonEORTab, 4, 4, 72, 20, "Hard")
        Me.SoftButtonEORTab = New RadioButton : PlaceResults2(hardPanel, Me.SoftButtonEORTab, 80, 4, 64, 20, "Soft")
        ' Column heads over the total grids built by PopulateHardEORTable: five groups of three
        ' 50-pixel columns from x = 32, 188, 344, 500 and 656.
        Dim groupText() As String = {"Play", "Stand EV", "Hit EV", "Double EV", "Surrender EV"}
        Dim groupX() As Integer = {32, 188, 344, 500, 656}
        For i = 0 To 4
            LabelResults2(pg, groupText(i), groupX(i), 60, 150).TextAlign = ContentAlignment.TopCenter
            LabelResults2(pg, "Full", groupX(i), 84, 50).TextAlign = ContentAlignment.TopCenter
            LabelResults2(pg, "Removed", groupX(i) + 50, 84, 50).TextAlign = ContentAlignment.TopCenter
            LabelResults2(pg, If(i = 0, "Net", "Change"), groupX(i) + 100, 84, 50).TextAlign = ContentAlignment.TopCenter
        Next

        '
        ' Splits tab
        '
        pg = Me.SplitsTab
        Dim pairGroup As New GroupBox : PlaceResults2(pg, pairGroup, 8, 4, 176, 48, "Pairs")
        Me.Ato5ButtonSplitTab = New RadioButton : PlaceResults2(pairGroup, Me.Ato5ButtonSplitTab, 8, 20, 72, 20, "A to 5")
        Me.SixToTButtonSplitTab = New RadioButton : PlaceResults2(pairGroup, Me.SixToTButtonSplitTab, 88, 20, 72, 20, "6 to T")
        Dim stratGroup As New GroupBox : PlaceResults2(pg, stratGroup, 192, 4, 296, 48, "Strategy")
        Me.TDButtonSplitTab = New RadioButton : PlaceResults2(stratGroup, Me.TDButtonSplitTab, 8, 20, 64, 20, "TD")
        Me.TCButtonSplitTab = New RadioButton : PlaceResults2(stratGroup, Me.TCButtonSplitTab, 76, 20, 64, 20, "2C")
        Me.CDButtonSplitTab = New RadioButton : PlaceResults2(stratGroup, Me.CDButtonSplitTab, 144, 20, 64, 20, "CD")
        Me.ForcedButtonSplitTab = New RadioButton : PlaceResults2(stratGroup, Me.ForcedButtonSplitTab, 212, 20, 72, 20, "Forced")
        LabelResults2(pg, "Split EV (%) of each pair by the number of splits allowed", 8, 64, 400)

    End Sub

    ''' <summary>
    ''' Puts a control on its container at the given place and size, with an optional text.
    ''' </summary>
    Private Sub PlaceResults2(ByVal parent As Control, ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, Optional ByVal text As String = Nothing)
        ' Location and size are set before the control joins its parent.
        ctl.Location = New Point(x, y)
        ctl.Size = New Size(width, height)
        ' Nothing leaves the control's own text untouched, while an empty string would clear it.
        If text IsNot Nothing Then ctl.Text = text
        parent.Controls.Add(ctl)
    End Sub

    ''' <summary>
    ''' Height is fixed at 16 and width defaults to 68; the label is returned so callers can adjust
    ''' it, as the EOR column heads do with TextAlign.
    ''' </summary>
    Private Function LabelResults2(ByVal parent As Control, ByVal text As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal width As Integer = 68) As Label
        Dim newLabel As New Label
        PlaceResults2(parent, newLabel, x, y, width, 16, text)
        Return newLabel
    End Function

    ''' <summary>
    ''' A drop-down list combo box holding the given items (none when items is Nothing).
    ''' </summary>
    Private Function NewListComboResults2(ByVal items() As Object) As ComboBox
        Dim newCombo As New ComboBox
        ' DropDownList lets the user pick only listed items, never type one; when items is Nothing
        ' the list starts empty for other code to fill.
        newCombo.DropDownStyle = ComboBoxStyle.DropDownList
        If items IsNot Nothing Then newCombo.Items.AddRange(items)
        Return newCombo
    End Function

    Private Function NewReadOnlyBoxResults2() As TextBox
        Dim newBox As New TextBox
        ' Display boxes are read-only, and TabStop off makes Tab skip them and move between the
        ' editable filters.
        newBox.ReadOnly = True
        newBox.TabStop = False
        Return newBox
    End Function

    ''' <summary>
    ''' A check box that only shows a value: the user cannot toggle it.
    ''' </summary>
    Private Function NewShowCheckResults2() As CheckBox
        Dim newCheck As New CheckBox
        ' With AutoCheck off, a click does not toggle the box; only code that sets Checked changes
        ' it.
        newCheck.AutoCheck = False
        newCheck.TabStop = False
        Return newCheck
    End Function

    Private Function NewPageResults2(ByVal owner As TabControl, ByVal text As String) As TabPage
        Dim newPage As New TabPage
        newPage.Text = text
        ' Pages appear in the order they are added, and the first one added is shown when the
        ' owner opens.
        owner.TabPages.Add(newPage)
        Return newPage
    End Function

End Class
