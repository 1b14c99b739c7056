' Designer part of the results window: the form, its tabs and the controls of the summary, rules, strategy, suited, HA, HSA and DA tabs.
Partial Public Class BJCAResultsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Size the strategy and suited-hand grids declared without bounds (PopulateStrat*Table, PopulateSuitedHandTable).
        ReDim HardTDStratTableArray(17, 9)
        ReDim SoftTDStratTableArray(9, 9)
        ReDim HardCDStratTableArray(35, 9)
        ReDim SoftCDStratTableArray(8, 9)
        ReDim PairCDStratTableArray(9, 9)
        ReDim SuitedHandEVsArray(5, 3)
        Constants = New BJCAGlobalsClass

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Runtime grids built by the Populate routines (row, column) as InitializeForm expects.
    Private UCEVsArray(4, 9) As BJCAShared.IndexedTextBox
    Private PCardEVsArray(4, 9) As BJCAShared.IndexedTextBox
    Private PDTiesArray(5) As BJCAShared.IndexedTextBox
    Private SplitsAllowedArray(9) As BJCAShared.IndexedTextBox
    Private ShoeArray(4, 10) As BJCAShared.IndexedTextBox
    Private HandSizeAnalysisArray(19, 4) As BJCAShared.IndexedTextBox
    Private DoubleAnalysisArray(2, 9) As BJCAShared.IndexedTextBox

    'Handles targets of the strategy-table cells; each cell is attached with AddHandler, so these stay Nothing.
    Friend WithEvents HardTDStratTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SoftTDStratTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents HardCDStratTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SoftCDStratTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents PairCDStratTableArrayHandler As BJCAShared.IndexedTextBox

    Friend WithEvents ResultsFormTabControl As System.Windows.Forms.TabControl
    Friend WithEvents SummaryTab As System.Windows.Forms.TabPage
    Friend WithEvents RulesTab As System.Windows.Forms.TabPage
    Friend WithEvents StrategyTab As System.Windows.Forms.TabPage
    Friend WithEvents SplitsTab As System.Windows.Forms.TabPage
    Friend WithEvents SuitedHandsTab As System.Windows.Forms.TabPage
    Friend WithEvents HandAnalyzerTab As System.Windows.Forms.TabPage
    Friend WithEvents HandSizeAnalysisTab As System.Windows.Forms.TabPage
    Friend WithEvents DoubleAnalysisTab As System.Windows.Forms.TabPage
    Friend WithEvents ExceptionsTab As System.Windows.Forms.TabPage
    Friend WithEvents NCardExceptionsTab As System.Windows.Forms.TabPage
    Friend WithEvents ForcedStratTab As System.Windows.Forms.TabPage
    Friend WithEvents EORTab As System.Windows.Forms.TabPage
    Friend WithEvents ColorTableTab As System.Windows.Forms.TabPage
    Friend WithEvents TDEVLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents TDEVBoxSummTab As System.Windows.Forms.TextBox
    Friend WithEvents TCEVLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents TCEVBoxSummTab As System.Windows.Forms.TextBox
    Friend WithEvents CDEVLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents CDEVBoxSummTab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedEVLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents ForcedEVBoxSummTab As System.Windows.Forms.TextBox
    Friend WithEvents NetEVLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents TextButtonSummTab As System.Windows.Forms.Button
    Friend WithEvents PrintToExcelButtonSummTab As System.Windows.Forms.Button
    Friend WithEvents UpcardTitleLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents FirstCardTitleLabelSummTab As System.Windows.Forms.Label
    Friend WithEvents UCRowLabel0SummTab As System.Windows.Forms.Label
    Friend WithEvents PCardRowLabel0SummTab As System.Windows.Forms.Label
    Friend WithEvents UCRowLabel1SummTab As System.Windows.Forms.Label
    Friend WithEvents PCardRowLabel1SummTab As System.Windows.Forms.Label
    Friend WithEvents UCRowLabel2SummTab As System.Windows.Forms.Label
    Friend WithEvents PCardRowLabel2SummTab As System.Windows.Forms.Label
    Friend WithEvents UCRowLabel3SummTab As System.Windows.Forms.Label
    Friend WithEvents PCardRowLabel3SummTab As System.Windows.Forms.Label
    Friend WithEvents UCRowLabel4SummTab As System.Windows.Forms.Label
    Friend WithEvents PCardRowLabel4SummTab As System.Windows.Forms.Label
    Friend WithEvents NDecksLabelRTab As System.Windows.Forms.Label
    Friend WithEvents NDecksBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents StandsOnSoftLabelRTab As System.Windows.Forms.Label
    Friend WithEvents StandsOnSoftBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents BJRuleLabelRTab As System.Windows.Forms.Label
    Friend WithEvents BJRuleBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents CheckAceLabelRTab As System.Windows.Forms.Label
    Friend WithEvents CheckAceBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents CheckTenLabelRTab As System.Windows.Forms.Label
    Friend WithEvents CheckTenBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents BJPaysLabelRTab As System.Windows.Forms.Label
    Friend WithEvents BJPaysBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents P21AutowinLabelRTab As System.Windows.Forms.Label
    Friend WithEvents P21AutowinBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DTypeLabelRTab As System.Windows.Forms.Label
    Friend WithEvents DTypeBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DANLabelRTab As System.Windows.Forms.Label
    Friend WithEvents DANBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DASLabelRTab As System.Windows.Forms.Label
    Friend WithEvents DASBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DSoftHardLabelRTab As System.Windows.Forms.Label
    Friend WithEvents DSoftHardBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents RDALabelRTab As System.Windows.Forms.Label
    Friend WithEvents RDABoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DDRLabelRTab As System.Windows.Forms.Label
    Friend WithEvents DDRBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DDRTypeLabelRTab As System.Windows.Forms.Label
    Friend WithEvents DDRTypeBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SPLLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SPLBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SMALabelRTab As System.Windows.Forms.Label
    Friend WithEvents SMABoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents HSALabelRTab As System.Windows.Forms.Label
    Friend WithEvents HSABoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents DSALabelRTab As System.Windows.Forms.Label
    Friend WithEvents DSABoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SSALabelRTab As System.Windows.Forms.Label
    Friend WithEvents SSABoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents BJSplitAcesLabelRTab As System.Windows.Forms.Label
    Friend WithEvents BJSplitAcesBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents BJSplitTensLabelRTab As System.Windows.Forms.Label
    Friend WithEvents BJSplitTensBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SurrTypeLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SurrTypeBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SANLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SANBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SASLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SASBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SurrPaysLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SurrPaysBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents SurrPaysDBJLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SurrPaysDBJBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents MacauLabelRTab As System.Windows.Forms.Label
    Friend WithEvents MacauBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents CDTypeLabelRTab As System.Windows.Forms.Label
    Friend WithEvents CDTypeBoxRTab As System.Windows.Forms.TextBox
    Friend WithEvents PDTiesLabelRTab As System.Windows.Forms.Label
    Friend WithEvents PDTiesHeader0RTab As System.Windows.Forms.Label
    Friend WithEvents PDTiesHeader1RTab As System.Windows.Forms.Label
    Friend WithEvents PDTiesHeader2RTab As System.Windows.Forms.Label
    Friend WithEvents PDTiesHeader3RTab As System.Windows.Forms.Label
    Friend WithEvents PDTiesHeader4RTab As System.Windows.Forms.Label
    Friend WithEvents PDTiesHeader5RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedLabelRTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader0RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader1RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader2RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader3RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader4RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader5RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader6RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader7RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader8RTab As System.Windows.Forms.Label
    Friend WithEvents SplitsAllowedHeader9RTab As System.Windows.Forms.Label
    Friend WithEvents BonusRulesLabelRTab As System.Windows.Forms.Label
    Friend WithEvents BonusRulesBoxRTab As System.Windows.Forms.ListBox
    Friend WithEvents ForcedRulesLabelRTab As System.Windows.Forms.Label
    Friend WithEvents ForcedRulesBoxRTab As System.Windows.Forms.ListBox
    Friend WithEvents ShoeGroupRTab As System.Windows.Forms.GroupBox
    Friend WithEvents ShoeHeader0RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader1RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader2RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader3RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader4RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader5RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader6RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader7RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader8RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader9RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeHeader10RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeRowLabel0RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeRowLabel1RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeRowLabel2RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeRowLabel3RTab As System.Windows.Forms.Label
    Friend WithEvents ShoeRowLabel4RTab As System.Windows.Forms.Label
    Friend WithEvents StratGroupTDHardSoftTab As System.Windows.Forms.GroupBox
    Friend WithEvents TextButton1SummTab As System.Windows.Forms.Button
    Friend WithEvents StratGroupCDHardTab As System.Windows.Forms.GroupBox
    Friend WithEvents TextButton2SummTab As System.Windows.Forms.Button
    Friend WithEvents StratGroupTDSoftPairsTab As System.Windows.Forms.GroupBox
    Friend WithEvents TextButton3STab As System.Windows.Forms.Button
    Friend WithEvents ProbLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents ProbBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents StandLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents StandEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents BJStandLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents BJStandEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents HitLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents HitEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents DoubleLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents DoubleEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents SurrLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents SurrEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents SplitLabelBoxSTab As System.Windows.Forms.Label
    Friend WithEvents SplitEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents UCLabelSTab As System.Windows.Forms.Label
    Friend WithEvents UCComboBoxSTab As System.Windows.Forms.ComboBox
    Friend WithEvents HandListLabelSTab As System.Windows.Forms.Label
    Friend WithEvents HandListBoxSTab As System.Windows.Forms.ListBox
    Friend WithEvents ListSizeLabelSTab As System.Windows.Forms.Label
    Friend WithEvents ListSizeBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents HandNameLabelSTab As System.Windows.Forms.Label
    Friend WithEvents HandNameBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents TotalDetailsLabelSTab As System.Windows.Forms.Label
    Friend WithEvents TotalDetailsBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents NCardsDetailsLabelSTab As System.Windows.Forms.Label
    Friend WithEvents NCardsDetailsBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents UCDetailsLabelSTab As System.Windows.Forms.Label
    Friend WithEvents UCDetailsBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents SoftDetailsCheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents NetEVLabelSTab As System.Windows.Forms.Label
    Friend WithEvents NetEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents NetBJEVLabelSTab As System.Windows.Forms.Label
    Friend WithEvents NetBJEVBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents AllHandsHeaderSTab As System.Windows.Forms.Label
    Friend WithEvents SuitedHeader0STab As System.Windows.Forms.Label
    Friend WithEvents SuitedHeader1STab As System.Windows.Forms.Label
    Friend WithEvents SuitedHeader2STab As System.Windows.Forms.Label
    Friend WithEvents SuitedHeader3STab As System.Windows.Forms.Label
    Friend WithEvents SuitedRowLabel0STab As System.Windows.Forms.Label
    Friend WithEvents SuitedRowLabel1STab As System.Windows.Forms.Label
    Friend WithEvents SuitedRowLabel2STab As System.Windows.Forms.Label
    Friend WithEvents SuitedRowLabel3STab As System.Windows.Forms.Label
    Friend WithEvents SuitedRowLabel4STab As System.Windows.Forms.Label
    Friend WithEvents SuitedRowLabel5STab As System.Windows.Forms.Label
    Friend WithEvents CDStratBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents StandBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents CDHitBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents BJStandBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents BonusBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents NonSuitedProbDetailsLabelSTab As System.Windows.Forms.Label
    Friend WithEvents DoubleLabelSTab As System.Windows.Forms.Label
    Friend WithEvents DoubleBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents SurrenderLabelSTab As System.Windows.Forms.Label
    Friend WithEvents SurrenderBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents CDSplitLabelSTab As System.Windows.Forms.Label
    Friend WithEvents CDSplitBoxSTab As System.Windows.Forms.TextBox
    Friend WithEvents TotalLabelHATab As System.Windows.Forms.Label
    Friend WithEvents TotalComboBoxHATab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftLabelHATab As System.Windows.Forms.Label
    Friend WithEvents EitherCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents HardOnlyCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents SoftOnlyCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardLabelHATab As System.Windows.Forms.Label
    Friend WithEvents NCardsComboBoxHATab As System.Windows.Forms.ComboBox
    Friend WithEvents OrMoreCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents HandLabelHATab As System.Windows.Forms.Label
    Friend WithEvents HandBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ExactMatchCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents UCLabelHATab As System.Windows.Forms.Label
    Friend WithEvents UCComboBoxHATab As System.Windows.Forms.ComboBox
    Friend WithEvents HandListLabelHATab As System.Windows.Forms.Label
    Friend WithEvents HandListBoxHATab As System.Windows.Forms.ListBox
    Friend WithEvents ListSizeLabelHATab As System.Windows.Forms.Label
    Friend WithEvents ListSizeBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents HandNameLabelHATab As System.Windows.Forms.Label
    Friend WithEvents HandNameBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TotalDetailsLabelHATab As System.Windows.Forms.Label
    Friend WithEvents TotalDetailsBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents NCardsDetailsLabelHATab As System.Windows.Forms.Label
    Friend WithEvents NCardsDetailsBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents UCDetailsLabelHATab As System.Windows.Forms.Label
    Friend WithEvents UCDetailsBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ProbLabelHATab As System.Windows.Forms.Label
    Friend WithEvents ProbBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents SoftDetailsCheckHATab As System.Windows.Forms.CheckBox
    Friend WithEvents StandLabelHATab As System.Windows.Forms.Label
    Friend WithEvents StandBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents DoubleLabelHATab As System.Windows.Forms.Label
    Friend WithEvents DoubleBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents SurrenderLabelHATab As System.Windows.Forms.Label
    Friend WithEvents SurrenderBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents BJStandLabelHATab As System.Windows.Forms.Label
    Friend WithEvents BJStandBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents BonusLabelHATab As System.Windows.Forms.Label
    Friend WithEvents BonusBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents StratHeader0HATab As System.Windows.Forms.Label
    Friend WithEvents StratHeader1HATab As System.Windows.Forms.Label
    Friend WithEvents StratHeader2HATab As System.Windows.Forms.Label
    Friend WithEvents StratHeader3HATab As System.Windows.Forms.Label
    Friend WithEvents TDRowLabelHATab As System.Windows.Forms.Label
    Friend WithEvents TDStratBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TDMultiplierBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TDHitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TDSplitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TCRowLabelHATab As System.Windows.Forms.Label
    Friend WithEvents TCStratBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TCMultiplierBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TCHitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents TCSplitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents CDRowLabelHATab As System.Windows.Forms.Label
    Friend WithEvents CDStratBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents CDMultiplierBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents CDHitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents CDSplitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedRowLabelHATab As System.Windows.Forms.Label
    Friend WithEvents ForcedStratBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedMultiplierBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedHitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedSplitBoxHATab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedPreCheckBoxHATab As System.Windows.Forms.CheckBox
    Friend WithEvents ForcedPostCheckBoxHATab As System.Windows.Forms.CheckBox
    Friend WithEvents TotalLabelHSATab As System.Windows.Forms.Label
    Friend WithEvents TotalComboBoxHSATab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftCheckHSATab As System.Windows.Forms.CheckBox
    Friend WithEvents UCLabelHSATab As System.Windows.Forms.Label
    Friend WithEvents UCComboBoxHSATab As System.Windows.Forms.ComboBox
    Friend WithEvents OrMoreCheckHSATab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckHSATab As System.Windows.Forms.CheckBox
    Friend WithEvents HandUsedCheckHSATab As System.Windows.Forms.CheckBox
    Friend WithEvents StratGroupHSATab As System.Windows.Forms.GroupBox
    Friend WithEvents TDButtonHSATab As System.Windows.Forms.RadioButton
    Friend WithEvents TCButtonHSATab As System.Windows.Forms.RadioButton
    Friend WithEvents CDButtonHSATab As System.Windows.Forms.RadioButton
    Friend WithEvents ForcedButtonHSATab As System.Windows.Forms.RadioButton
    Friend WithEvents SplitEVLabelHSATab As System.Windows.Forms.Label
    Friend WithEvents SplitEVBoxHSATab As System.Windows.Forms.TextBox
    Friend WithEvents CardsHeader0HSATab As System.Windows.Forms.Label
    Friend WithEvents StratHeader0HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader00HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader01HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader02HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader03HSATab As System.Windows.Forms.Label
    Friend WithEvents CardsHeader1HSATab As System.Windows.Forms.Label
    Friend WithEvents StratHeader1HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader10HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader11HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader12HSATab As System.Windows.Forms.Label
    Friend WithEvents EVHeader13HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel0HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel1HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel2HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel3HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel4HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel5HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel6HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel7HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel8HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel9HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel10HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel11HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel12HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel13HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel14HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel15HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel16HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel17HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel18HSATab As System.Windows.Forms.Label
    Friend WithEvents RowLabel19HSATab As System.Windows.Forms.Label
    Friend WithEvents TotalLabelDATab As System.Windows.Forms.Label
    Friend WithEvents TotalComboBoxDATab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftLabelDATab As System.Windows.Forms.Label
    Friend WithEvents EitherCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents HardOnlyCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents SoftOnlyCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardLabelDATab As System.Windows.Forms.Label
    Friend WithEvents NCardsComboBoxDATab As System.Windows.Forms.ComboBox
    Friend WithEvents OrMoreCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents OrLessCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents HandLabelDATab As System.Windows.Forms.Label
    Friend WithEvents HandBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents ExactMatchCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents UCLabelDATab As System.Windows.Forms.Label
    Friend WithEvents UCComboBoxDATab As System.Windows.Forms.ComboBox
    Friend WithEvents HandListLabelDATab As System.Windows.Forms.Label
    Friend WithEvents HandListBoxDATab As System.Windows.Forms.ListBox
    Friend WithEvents ListSizeLabelDATab As System.Windows.Forms.Label
    Friend WithEvents ListSizeBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents HandDetailsGroupDATab As System.Windows.Forms.GroupBox
    Friend WithEvents HandNameLabelDATab As System.Windows.Forms.Label
    Friend WithEvents HandNameBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents TotalDetailsLabelDATab As System.Windows.Forms.Label
    Friend WithEvents TotalDetailsBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents NCardsDetailsLabelDATab As System.Windows.Forms.Label
    Friend WithEvents NCardsDetailsBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents UCDetailsLabelDATab As System.Windows.Forms.Label
    Friend WithEvents UCDetailsBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents SoftDetailsCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents DAllowedCheckDATab As System.Windows.Forms.CheckBox
    Friend WithEvents StratLabelDATab As System.Windows.Forms.Label
    Friend WithEvents StratBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents DoubleLabel2DATab As System.Windows.Forms.Label
    Friend WithEvents DoubleBox2DATab As System.Windows.Forms.TextBox
    Friend WithEvents StandLabelDATab As System.Windows.Forms.Label
    Friend WithEvents StandBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents DoubleLabelDATab As System.Windows.Forms.Label
    Friend WithEvents DoubleBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents SurrenderLabelDATab As System.Windows.Forms.Label
    Friend WithEvents SurrenderBoxDATab As System.Windows.Forms.TextBox
    Friend WithEvents DrawnCardHeader0DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader1DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader2DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader3DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader4DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader5DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader6DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader7DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader8DATab As System.Windows.Forms.Label
    Friend WithEvents DrawnCardHeader9DATab As System.Windows.Forms.Label
    Friend WithEvents DARowLabel0DATab As System.Windows.Forms.Label
    Friend WithEvents DARowLabel1DATab As System.Windows.Forms.Label
    Friend WithEvents DARowLabel2DATab As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ResultsFormTabControl = New System.Windows.Forms.TabControl()
        Me.SummaryTab = New System.Windows.Forms.TabPage()
        Me.RulesTab = New System.Windows.Forms.TabPage()
        Me.StrategyTab = New System.Windows.Forms.TabPage()
        Me.SplitsTab = New System.Windows.Forms.TabPage()
        Me.SuitedHandsTab = New System.Windows.Forms.TabPage()
        Me.HandAnalyzerTab = New System.Windows.Forms.TabPage()
        Me.HandSizeAnalysisTab = New System.Windows.Forms.TabPage()
        Me.DoubleAnalysisTab = New System.Windows.Forms.TabPage()
        Me.ExceptionsTab = New System.Windows.Forms.TabPage()
        Me.NCardExceptionsTab = New System.Windows.Forms.TabPage()
        Me.ForcedStratTab = New System.Windows.Forms.TabPage()
        Me.EORTab = New System.Windows.Forms.TabPage()
        Me.ColorTableTab = New System.Windows.Forms.TabPage()
        Me.TDEVLabelSummTab = New System.Windows.Forms.Label()
        Me.TDEVBoxSummTab = New System.Windows.Forms.TextBox()
        Me.TCEVLabelSummTab = New System.Windows.Forms.Label()
        Me.TCEVBoxSummTab = New System.Windows.Forms.TextBox()
        Me.CDEVLabelSummTab = New System.Windows.Forms.Label()
        Me.CDEVBoxSummTab = New System.Windows.Forms.TextBox()
        Me.ForcedEVLabelSummTab = New System.Windows.Forms.Label()
        Me.ForcedEVBoxSummTab = New System.Windows.Forms.TextBox()
        Me.NetEVLabelSummTab = New System.Windows.Forms.Label()
        Me.TextButtonSummTab = New System.Windows.Forms.Button()
        Me.PrintToExcelButtonSummTab = New System.Windows.Forms.Button()
        Me.UpcardTitleLabelSummTab = New System.Windows.Forms.Label()
        Me.FirstCardTitleLabelSummTab = New System.Windows.Forms.Label()
        Me.UCRowLabel0SummTab = New System.Windows.Forms.Label()
        Me.PCardRowLabel0SummTab = New System.Windows.Forms.Label()
        Me.UCRowLabel1SummTab = New System.Windows.Forms.Label()
        Me.PCardRowLabel1SummTab = New System.Windows.Forms.Label()
        Me.UCRowLabel2SummTab = New System.Windows.Forms.Label()
        Me.PCardRowLabel2SummTab = New System.Windows.Forms.Label()
        Me.UCRowLabel3SummTab = New System.Windows.Forms.Label()
        Me.PCardRowLabel3SummTab = New System.Windows.Forms.Label()
        Me.UCRowLabel4SummTab = New System.Windows.Forms.Label()
        Me.PCardRowLabel4SummTab = New System.Windows.Forms.Label()
        Me.NDecksLabelRTab = New System.Windows.Forms.Label()
        Me.NDecksBoxRTab = New System.Windows.Forms.TextBox()
        Me.StandsOnSoftLabelRTab = New System.Windows.Forms.Label()
        Me.StandsOnSoftBoxRTab = New System.Windows.Forms.TextBox()
        Me.BJRuleLabelRTab = New System.Windows.Forms.Label()
        Me.BJRuleBoxRTab = New System.Windows.Forms.TextBox()
        Me.CheckAceLabelRTab = New System.Windows.Forms.Label()
        Me.CheckAceBoxRTab = New System.Windows.Forms.TextBox()
        Me.CheckTenLabelRTab = New System.Windows.Forms.Label()
        Me.CheckTenBoxRTab = New System.Windows.Forms.TextBox()
        Me.BJPaysLabelRTab = New System.Windows.Forms.Label()
        Me.BJPaysBoxRTab = New System.Windows.Forms.TextBox()
        Me.P21AutowinLabelRTab = New System.Windows.Forms.Label()
        Me.P21AutowinBoxRTab = New System.Windows.Forms.TextBox()
        Me.DTypeLabelRTab = New System.Windows.Forms.Label()
        Me.DTypeBoxRTab = New System.Windows.Forms.TextBox()
        Me.DANLabelRTab = New System.Windows.Forms.Label()
        Me.DANBoxRTab = New System.Windows.Forms.TextBox()
        Me.DASLabelRTab = New System.Windows.Forms.Label()
        Me.DASBoxRTab = New System.Windows.Forms.TextBox()
        Me.DSoftHardLabelRTab = New System.Windows.Forms.Label()
        Me.DSoftHardBoxRTab = New System.Windows.Forms.TextBox()
        Me.RDALabelRTab = New System.Windows.Forms.Label()
        Me.RDABoxRTab = New System.Windows.Forms.TextBox()
        Me.DDRLabelRTab = New System.Windows.Forms.Label()
        Me.DDRBoxRTab = New System.Windows.Forms.TextBox()
        Me.DDRTypeLabelRTab = New System.Windows.Forms.Label()
        Me.DDRTypeBoxRTab = New System.Windows.Forms.TextBox()
        Me.SPLLabelRTab = New System.Windows.Forms.Label()
        Me.SPLBoxRTab = New System.Windows.Forms.TextBox()
        Me.SMALabelRTab = New System.Windows.Forms.Label()
        Me.SMABoxRTab = New System.Windows.Forms.TextBox()
        Me.HSALabelRTab = New System.Windows.Forms.Label()
        Me.HSABoxRTab = New System.Windows.Forms.TextBox()
        Me.DSALabelRTab = New System.Windows.Forms.Label()
        Me.DSABoxRTab = New System.Windows.Forms.TextBox()
        Me.SSALabelRTab = New System.Windows.Forms.Label()
        Me.SSABoxRTab = New System.Windows.Forms.TextBox()
        Me.BJSplitAcesLabelRTab = New System.Windows.Forms.Label()
        Me.BJSplitAcesBoxRTab = New System.Windows.Forms.TextBox()
        Me.BJSplitTensLabelRTab = New System.Windows.Forms.Label()
        Me.BJSplitTensBoxRTab = New System.Windows.Forms.TextBox()
        Me.SurrTypeLabelRTab = New System.Windows.Forms.Label()
        Me.SurrTypeBoxRTab = New System.Windows.Forms.TextBox()
        Me.SANLabelRTab = New System.Windows.Forms.Label()
        Me.SANBoxRTab = New System.Windows.Forms.TextBox()
        Me.SASLabelRTab = New System.Windows.Forms.Label()
        Me.SASBoxRTab = New System.Windows.Forms.TextBox()
        Me.SurrPaysLabelRTab = New System.Windows.Forms.Label()
        Me.SurrPaysBoxRTab = New System.Windows.Forms.TextBox()
        Me.SurrPaysDBJLabelRTab = New System.Windows.Forms.Label()
        Me.SurrPaysDBJBoxRTab = New System.Windows.Forms.TextBox()
        Me.MacauLabelRTab = New System.Windows.Forms.Label()
        Me.MacauBoxRTab = New System.Windows.Forms.TextBox()
        Me.CDTypeLabelRTab = New System.Windows.Forms.Label()
        Me.CDTypeBoxRTab = New System.Windows.Forms.TextBox()
        Me.PDTiesLabelRTab = New System.Windows.Forms.Label()
        Me.PDTiesHeader0RTab = New System.Windows.Forms.Label()
        Me.PDTiesHeader1RTab = New System.Windows.Forms.Label()
        Me.PDTiesHeader2RTab = New System.Windows.Forms.Label()
        Me.PDTiesHeader3RTab = New System.Windows.Forms.Label()
        Me.PDTiesHeader4RTab = New System.Windows.Forms.Label()
        Me.PDTiesHeader5RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedLabelRTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader0RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader1RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader2RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader3RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader4RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader5RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader6RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader7RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader8RTab = New System.Windows.Forms.Label()
        Me.SplitsAllowedHeader9RTab = New System.Windows.Forms.Label()
        Me.BonusRulesLabelRTab = New System.Windows.Forms.Label()
        Me.BonusRulesBoxRTab = New System.Windows.Forms.ListBox()
        Me.ForcedRulesLabelRTab = New System.Windows.Forms.Label()
        Me.ForcedRulesBoxRTab = New System.Windows.Forms.ListBox()
        Me.ShoeGroupRTab = New System.Windows.Forms.GroupBox()
        Me.ShoeHeader0RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader1RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader2RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader3RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader4RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader5RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader6RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader7RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader8RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader9RTab = New System.Windows.Forms.Label()
        Me.ShoeHeader10RTab = New System.Windows.Forms.Label()
        Me.ShoeRowLabel0RTab = New System.Windows.Forms.Label()
        Me.ShoeRowLabel1RTab = New System.Windows.Forms.Label()
        Me.ShoeRowLabel2RTab = New System.Windows.Forms.Label()
        Me.ShoeRowLabel3RTab = New System.Windows.Forms.Label()
        Me.ShoeRowLabel4RTab = New System.Windows.Forms.Label()
        Me.StratTabControlSTab = New System.Windows.Forms.TabControl()
        Me.HardSoftTDTabSTab = New System.Windows.Forms.TabPage()
        Me.HardCDTabSTab = New System.Windows.Forms.TabPage()
        Me.SoftPairsCDTabSTab = New System.Windows.Forms.TabPage()
        Me.HardTDGroupSTab = New System.Windows.Forms.GroupBox()
        Me.SoftTDGroupSTab = New System.Windows.Forms.GroupBox()
        Me.StratGroupTDHardSoftTab = New System.Windows.Forms.GroupBox()
        Me.TextButton1SummTab = New System.Windows.Forms.Button()
        Me.StratGroupCDHardTab = New System.Windows.Forms.GroupBox()
        Me.TextButton2SummTab = New System.Windows.Forms.Button()
        Me.SoftCDGroupSTab = New System.Windows.Forms.GroupBox()
        Me.PairCDGroupSTab = New System.Windows.Forms.GroupBox()
        Me.StratGroupTDSoftPairsTab = New System.Windows.Forms.GroupBox()
        Me.TextButton3STab = New System.Windows.Forms.Button()
        Me.TDButtonTDHardSoftTab = New System.Windows.Forms.RadioButton()
        Me.TCButtonTDHardSoftTab = New System.Windows.Forms.RadioButton()
        Me.CDButtonTDHardSoftTab = New System.Windows.Forms.RadioButton()
        Me.ForcedButtonTDHardSoftTab = New System.Windows.Forms.RadioButton()
        Me.TDButtonCDHardTab = New System.Windows.Forms.RadioButton()
        Me.TCButtonCDHardTab = New System.Windows.Forms.RadioButton()
        Me.CDButtonCDHardTab = New System.Windows.Forms.RadioButton()
        Me.ForcedButtonCDHardTab = New System.Windows.Forms.RadioButton()
        Me.TDButtonCDSoftPairsTab = New System.Windows.Forms.RadioButton()
        Me.TCButtonCDSoftPairsTab = New System.Windows.Forms.RadioButton()
        Me.CDButtonCDSoftPairsTab = New System.Windows.Forms.RadioButton()
        Me.ForcedButtonCDSoftPairsTab = New System.Windows.Forms.RadioButton()
        Me.EVsBoxSTab = New System.Windows.Forms.GroupBox()
        Me.ProbLabelBoxSTab = New System.Windows.Forms.Label()
        Me.ProbBoxSTab = New System.Windows.Forms.TextBox()
        Me.StandLabelBoxSTab = New System.Windows.Forms.Label()
        Me.StandEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.BJStandLabelBoxSTab = New System.Windows.Forms.Label()
        Me.BJStandEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.HitLabelBoxSTab = New System.Windows.Forms.Label()
        Me.HitEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.DoubleLabelBoxSTab = New System.Windows.Forms.Label()
        Me.DoubleEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.SurrLabelBoxSTab = New System.Windows.Forms.Label()
        Me.SurrEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.SplitLabelBoxSTab = New System.Windows.Forms.Label()
        Me.SplitEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.UCLabelSTab = New System.Windows.Forms.Label()
        Me.UCComboBoxSTab = New System.Windows.Forms.ComboBox()
        Me.HandListLabelSTab = New System.Windows.Forms.Label()
        Me.HandListBoxSTab = New System.Windows.Forms.ListBox()
        Me.ListSizeLabelSTab = New System.Windows.Forms.Label()
        Me.ListSizeBoxSTab = New System.Windows.Forms.TextBox()
        Me.HandDetailsGroupSTab = New System.Windows.Forms.GroupBox()
        Me.HandNameLabelSTab = New System.Windows.Forms.Label()
        Me.HandNameBoxSTab = New System.Windows.Forms.TextBox()
        Me.TotalDetailsLabelSTab = New System.Windows.Forms.Label()
        Me.TotalDetailsBoxSTab = New System.Windows.Forms.TextBox()
        Me.NCardsDetailsLabelSTab = New System.Windows.Forms.Label()
        Me.NCardsDetailsBoxSTab = New System.Windows.Forms.TextBox()
        Me.UCDetailsLabelSTab = New System.Windows.Forms.Label()
        Me.UCDetailsBoxSTab = New System.Windows.Forms.TextBox()
        Me.SoftDetailsCheckSTab = New System.Windows.Forms.CheckBox()
        Me.NetEVLabelSTab = New System.Windows.Forms.Label()
        Me.NetEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.NetBJEVLabelSTab = New System.Windows.Forms.Label()
        Me.NetBJEVBoxSTab = New System.Windows.Forms.TextBox()
        Me.AllHandsHeaderSTab = New System.Windows.Forms.Label()
        Me.SuitedHeader0STab = New System.Windows.Forms.Label()
        Me.SuitedHeader1STab = New System.Windows.Forms.Label()
        Me.SuitedHeader2STab = New System.Windows.Forms.Label()
        Me.SuitedHeader3STab = New System.Windows.Forms.Label()
        Me.SuitedRowLabel0STab = New System.Windows.Forms.Label()
        Me.SuitedRowLabel1STab = New System.Windows.Forms.Label()
        Me.SuitedRowLabel2STab = New System.Windows.Forms.Label()
        Me.SuitedRowLabel3STab = New System.Windows.Forms.Label()
        Me.SuitedRowLabel4STab = New System.Windows.Forms.Label()
        Me.SuitedRowLabel5STab = New System.Windows.Forms.Label()
        Me.CDStratBoxSTab = New System.Windows.Forms.TextBox()
        Me.ProbDetailsBoxSTab = New System.Windows.Forms.TextBox()
        Me.StandBoxSTab = New System.Windows.Forms.TextBox()
        Me.CDHitBoxSTab = New System.Windows.Forms.TextBox()
        Me.BJStandBoxSTab = New System.Windows.Forms.TextBox()
        Me.BonusBoxSTab = New System.Windows.Forms.TextBox()
        Me.NonSuitedProbDetailsLabelSTab = New System.Windows.Forms.Label()
        Me.NonSuitedProbDetailsBoxSTab = New System.Windows.Forms.TextBox()
        Me.DoubleLabelSTab = New System.Windows.Forms.Label()
        Me.DoubleBoxSTab = New System.Windows.Forms.TextBox()
        Me.SurrenderLabelSTab = New System.Windows.Forms.Label()
        Me.SurrenderBoxSTab = New System.Windows.Forms.TextBox()
        Me.CDSplitLabelSTab = New System.Windows.Forms.Label()
        Me.CDSplitBoxSTab = New System.Windows.Forms.TextBox()
        Me.TotalLabelHATab = New System.Windows.Forms.Label()
        Me.TotalComboBoxHATab = New System.Windows.Forms.ComboBox()
        Me.SoftLabelHATab = New System.Windows.Forms.Label()
        Me.EitherCheckHATab = New System.Windows.Forms.CheckBox()
        Me.HardOnlyCheckHATab = New System.Windows.Forms.CheckBox()
        Me.SoftOnlyCheckHATab = New System.Windows.Forms.CheckBox()
        Me.NCardLabelHATab = New System.Windows.Forms.Label()
        Me.NCardsComboBoxHATab = New System.Windows.Forms.ComboBox()
        Me.OrMoreCheckHATab = New System.Windows.Forms.CheckBox()
        Me.OrLessCheckHATab = New System.Windows.Forms.CheckBox()
        Me.HandLabelHATab = New System.Windows.Forms.Label()
        Me.HandBoxHATab = New System.Windows.Forms.TextBox()
        Me.ExactMatchCheckHATab = New System.Windows.Forms.CheckBox()
        Me.UCLabelHATab = New System.Windows.Forms.Label()
        Me.UCComboBoxHATab = New System.Windows.Forms.ComboBox()
        Me.HandListLabelHATab = New System.Windows.Forms.Label()
        Me.HandListBoxHATab = New System.Windows.Forms.ListBox()
        Me.ListSizeLabelHATab = New System.Windows.Forms.Label()
        Me.ListSizeBoxHATab = New System.Windows.Forms.TextBox()
        Me.HandNameLabelHATab = New System.Windows.Forms.Label()
        Me.HandNameBoxHATab = New System.Windows.Forms.TextBox()
        Me.TotalDetailsLabelHATab = New System.Windows.Forms.Label()
        Me.TotalDetailsBoxHATab = New System.Windows.Forms.TextBox()
        Me.NCardsDetailsLabelHATab = New System.Windows.Forms.Label()
        Me.NCardsDetailsBoxHATab = New System.Windows.Forms.TextBox()
        Me.UCDetailsLabelHATab = New System.Windows.Forms.Label()
        Me.UCDetailsBoxHATab = New System.Windows.Forms.TextBox()
        Me.ProbLabelHATab = New System.Windows.Forms.Label()
        Me.ProbBoxHATab = New System.Windows.Forms.TextBox()
        Me.SoftDetailsCheckHATab = New System.Windows.Forms.CheckBox()
        Me.StandLabelHATab = New System.Windows.Forms.Label()
        Me.StandBoxHATab = New System.Windows.Forms.TextBox()
        Me.DoubleLabelHATab = New System.Windows.Forms.Label()
        Me.DoubleBoxHATab = New System.Windows.Forms.TextBox()
        Me.SurrenderLabelHATab = New System.Windows.Forms.Label()
        Me.SurrenderBoxHATab = New System.Windows.Forms.TextBox()
        Me.BJStandLabelHATab = New System.Windows.Forms.Label()
        Me.BJStandBoxHATab = New System.Windows.Forms.TextBox()
        Me.BonusLabelHATab = New System.Windows.Forms.Label()
        Me.BonusBoxHATab = New System.Windows.Forms.TextBox()
        Me.StratHeader0HATab = New System.Windows.Forms.Label()
        Me.StratHeader1HATab = New System.Windows.Forms.Label()
        Me.StratHeader2HATab = New System.Windows.Forms.Label()
        Me.StratHeader3HATab = New System.Windows.Forms.Label()
        Me.TDRowLabelHATab = New System.Windows.Forms.Label()
        Me.TDStratBoxHATab = New System.Windows.Forms.TextBox()
        Me.TDMultiplierBoxHATab = New System.Windows.Forms.TextBox()
        Me.TDHitBoxHATab = New System.Windows.Forms.TextBox()
        Me.TDSplitBoxHATab = New System.Windows.Forms.TextBox()
        Me.TCRowLabelHATab = New System.Windows.Forms.Label()
        Me.TCStratBoxHATab = New System.Windows.Forms.TextBox()
        Me.TCMultiplierBoxHATab = New System.Windows.Forms.TextBox()
        Me.TCHitBoxHATab = New System.Windows.Forms.TextBox()
        Me.TCSplitBoxHATab = New System.Windows.Forms.TextBox()
        Me.CDRowLabelHATab = New System.Windows.Forms.Label()
        Me.CDStratBoxHATab = New System.Windows.Forms.TextBox()
        Me.CDMultiplierBoxHATab = New System.Windows.Forms.TextBox()
        Me.CDHitBoxHATab = New System.Windows.Forms.TextBox()
        Me.CDSplitBoxHATab = New System.Windows.Forms.TextBox()
        Me.ForcedRowLabelHATab = New System.Windows.Forms.Label()
        Me.ForcedStratBoxHATab = New System.Windows.Forms.TextBox()
        Me.ForcedMultiplierBoxHATab = New System.Windows.Forms.TextBox()
        Me.ForcedHitBoxHATab = New System.Windows.Forms.TextBox()
        Me.ForcedSplitBoxHATab = New System.Windows.Forms.TextBox()
        Me.ForcedPreCheckBoxHATab = New System.Windows.Forms.CheckBox()
        Me.ForcedPostCheckBoxHATab = New System.Windows.Forms.CheckBox()
        Me.TotalLabelHSATab = New System.Windows.Forms.Label()
        Me.TotalComboBoxHSATab = New System.Windows.Forms.ComboBox()
        Me.SoftCheckHSATab = New System.Windows.Forms.CheckBox()
        Me.UCLabelHSATab = New System.Windows.Forms.Label()
        Me.UCComboBoxHSATab = New System.Windows.Forms.ComboBox()
        Me.OrMoreCheckHSATab = New System.Windows.Forms.CheckBox()
        Me.OrLessCheckHSATab = New System.Windows.Forms.CheckBox()
        Me.HandUsedCheckHSATab = New System.Windows.Forms.CheckBox()
        Me.StratGroupHSATab = New System.Windows.Forms.GroupBox()
        Me.TDButtonHSATab = New System.Windows.Forms.RadioButton()
        Me.TCButtonHSATab = New System.Windows.Forms.RadioButton()
        Me.CDButtonHSATab = New System.Windows.Forms.RadioButton()
        Me.ForcedButtonHSATab = New System.Windows.Forms.RadioButton()
        Me.SplitEVLabelHSATab = New System.Windows.Forms.Label()
        Me.SplitEVBoxHSATab = New System.Windows.Forms.TextBox()
        Me.CardsHeader0HSATab = New System.Windows.Forms.Label()
        Me.StratHeader0HSATab = New System.Windows.Forms.Label()
        Me.EVHeader00HSATab = New System.Windows.Forms.Label()
        Me.EVHeader01HSATab = New System.Windows.Forms.Label()
        Me.EVHeader02HSATab = New System.Windows.Forms.Label()
        Me.EVHeader03HSATab = New System.Windows.Forms.Label()
        Me.CardsHeader1HSATab = New System.Windows.Forms.Label()
        Me.StratHeader1HSATab = New System.Windows.Forms.Label()
        Me.EVHeader10HSATab = New System.Windows.Forms.Label()
        Me.EVHeader11HSATab = New System.Windows.Forms.Label()
        Me.EVHeader12HSATab = New System.Windows.Forms.Label()
        Me.EVHeader13HSATab = New System.Windows.Forms.Label()
        Me.RowLabel0HSATab = New System.Windows.Forms.Label()
        Me.RowLabel1HSATab = New System.Windows.Forms.Label()
        Me.RowLabel2HSATab = New System.Windows.Forms.Label()
        Me.RowLabel3HSATab = New System.Windows.Forms.Label()
        Me.RowLabel4HSATab = New System.Windows.Forms.Label()
        Me.RowLabel5HSATab = New System.Windows.Forms.Label()
        Me.RowLabel6HSATab = New System.Windows.Forms.Label()
        Me.RowLabel7HSATab = New System.Windows.Forms.Label()
        Me.RowLabel8HSATab = New System.Windows.Forms.Label()
        Me.RowLabel9HSATab = New System.Windows.Forms.Label()
        Me.RowLabel10HSATab = New System.Windows.Forms.Label()
        Me.RowLabel11HSATab = New System.Windows.Forms.Label()
        Me.RowLabel12HSATab = New System.Windows.Forms.Label()
        Me.RowLabel13HSATab = New System.Windows.Forms.Label()
        Me.RowLabel14HSATab = New System.Windows.Forms.Label()
        Me.RowLabel15HSATab = New System.Windows.Forms.Label()
        Me.RowLabel16HSATab = New System.Windows.Forms.Label()
        Me.RowLabel17HSATab = New System.Windows.Forms.Label()
        Me.RowLabel18HSATab = New System.Windows.Forms.Label()
        Me.RowLabel19HSATab = New System.Windows.Forms.Label()
        Me.TotalLabelDATab = New System.Windows.Forms.Label()
        Me.TotalComboBoxDATab = New System.Windows.Forms.ComboBox()
        Me.SoftLabelDATab = New System.Windows.Forms.Label()
        Me.EitherCheckDATab = New System.Windows.Forms.CheckBox()
        Me.HardOnlyCheckDATab = New System.Windows.Forms.CheckBox()
        Me.SoftOnlyCheckDATab = New System.Windows.Forms.CheckBox()
        Me.NCardLabelDATab = New System.Windows.Forms.Label()
        Me.NCardsComboBoxDATab = New System.Windows.Forms.ComboBox()
        Me.OrMoreCheckDATab = New System.Windows.Forms.CheckBox()
        Me.OrLessCheckDATab = New System.Windows.Forms.CheckBox()
        Me.HandLabelDATab = New System.Windows.Forms.Label()
        Me.HandBoxDATab = New System.Windows.Forms.TextBox()
        Me.ExactMatchCheckDATab = New System.Windows.Forms.CheckBox()
        Me.UCLabelDATab = New System.Windows.Forms.Label()
        Me.UCComboBoxDATab = New System.Windows.Forms.ComboBox()
        Me.HandListLabelDATab = New System.Windows.Forms.Label()
        Me.HandListBoxDATab = New System.Windows.Forms.ListBox()
        Me.ListSizeLabelDATab = New System.Windows.Forms.Label()
        Me.ListSizeBoxDATab = New System.Windows.Forms.TextBox()
        Me.HandDetailsGroupDATab = New System.Windows.Forms.GroupBox()
        Me.HandNameLabelDATab = New System.Windows.Forms.Label()
        Me.HandNameBoxDATab = New System.Windows.Forms.TextBox()
        Me.TotalDetailsLabelDATab = New System.Windows.Forms.Label()
        Me.TotalDetailsBoxDATab = New System.Windows.Forms.TextBox()
        Me.NCardsDetailsLabelDATab = New System.Windows.Forms.Label()
        Me.NCardsDetailsBoxDATab = New System.Windows.Forms.TextBox()
        Me.UCDetailsLabelDATab = New System.Windows.Forms.Label()
        Me.UCDetailsBoxDATab = New System.Windows.Forms.TextBox()
        Me.SoftDetailsCheckDATab = New System.Windows.Forms.CheckBox()
        Me.DAllowedCheckDATab = New System.Windows.Forms.CheckBox()
        Me.StratLabelDATab = New System.Windows.Forms.Label()
        Me.StratBoxDATab = New System.Windows.Forms.TextBox()
        Me.DoubleLabel2DATab = New System.Windows.Forms.Label()
        Me.DoubleBox2DATab = New System.Windows.Forms.TextBox()
        Me.StandLabelDATab = New System.Windows.Forms.Label()
        Me.StandBoxDATab = New System.Windows.Forms.TextBox()
        Me.DoubleLabelDATab = New System.Windows.Forms.Label()
        Me.DoubleBoxDATab = New System.Windows.Forms.TextBox()
        Me.SurrenderLabelDATab = New System.Windows.Forms.Label()
        Me.SurrenderBoxDATab = New System.Windows.Forms.TextBox()
        Me.DrawnCardHeader0DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader1DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader2DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader3DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader4DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader5DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader6DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader7DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader8DATab = New System.Windows.Forms.Label()
        Me.DrawnCardHeader9DATab = New System.Windows.Forms.Label()
        Me.DARowLabel0DATab = New System.Windows.Forms.Label()
        Me.DARowLabel1DATab = New System.Windows.Forms.Label()
        Me.DARowLabel2DATab = New System.Windows.Forms.Label()
        Me.ResultsFormTabControl.SuspendLayout()
        Me.SummaryTab.SuspendLayout()
        Me.RulesTab.SuspendLayout()
        Me.StrategyTab.SuspendLayout()
        Me.SuitedHandsTab.SuspendLayout()
        Me.HandAnalyzerTab.SuspendLayout()
        Me.HandSizeAnalysisTab.SuspendLayout()
        Me.DoubleAnalysisTab.SuspendLayout()
        Me.ShoeGroupRTab.SuspendLayout()
        Me.StratTabControlSTab.SuspendLayout()
        Me.HardSoftTDTabSTab.SuspendLayout()
        Me.HardCDTabSTab.SuspendLayout()
        Me.SoftPairsCDTabSTab.SuspendLayout()
        Me.StratGroupTDHardSoftTab.SuspendLayout()
        Me.StratGroupCDHardTab.SuspendLayout()
        Me.StratGroupTDSoftPairsTab.SuspendLayout()
        Me.EVsBoxSTab.SuspendLayout()
        Me.HandDetailsGroupSTab.SuspendLayout()
        Me.StratGroupHSATab.SuspendLayout()
        Me.HandDetailsGroupDATab.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResultsFormTabControl
        '
        Me.ResultsFormTabControl.Controls.Add(Me.SummaryTab)
        Me.ResultsFormTabControl.Controls.Add(Me.RulesTab)
        Me.ResultsFormTabControl.Controls.Add(Me.StrategyTab)
        Me.ResultsFormTabControl.Controls.Add(Me.SplitsTab)
        Me.ResultsFormTabControl.Controls.Add(Me.SuitedHandsTab)
        Me.ResultsFormTabControl.Controls.Add(Me.HandAnalyzerTab)
        Me.ResultsFormTabControl.Controls.Add(Me.HandSizeAnalysisTab)
        Me.ResultsFormTabControl.Controls.Add(Me.DoubleAnalysisTab)
        Me.ResultsFormTabControl.Controls.Add(Me.ExceptionsTab)
        Me.ResultsFormTabControl.Controls.Add(Me.NCardExceptionsTab)
        Me.ResultsFormTabControl.Controls.Add(Me.ForcedStratTab)
        Me.ResultsFormTabControl.Controls.Add(Me.EORTab)
        Me.ResultsFormTabControl.Controls.Add(Me.ColorTableTab)
        Me.ResultsFormTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsFormTabControl.Location = New System.Drawing.Point(0, 0)
        Me.ResultsFormTabControl.Name = "ResultsFormTabControl"
        Me.ResultsFormTabControl.Size = New System.Drawing.Size(848, 720)
        Me.ResultsFormTabControl.Multiline = True
        Me.ResultsFormTabControl.SelectedIndex = 0
        '
        'SummaryTab
        '
        Me.SummaryTab.Controls.Add(Me.TDEVLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.TDEVBoxSummTab)
        Me.SummaryTab.Controls.Add(Me.TCEVLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.TCEVBoxSummTab)
        Me.SummaryTab.Controls.Add(Me.CDEVLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.CDEVBoxSummTab)
        Me.SummaryTab.Controls.Add(Me.ForcedEVLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.ForcedEVBoxSummTab)
        Me.SummaryTab.Controls.Add(Me.NetEVLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.TextButtonSummTab)
        Me.SummaryTab.Controls.Add(Me.PrintToExcelButtonSummTab)
        Me.SummaryTab.Controls.Add(Me.UpcardTitleLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.FirstCardTitleLabelSummTab)
        Me.SummaryTab.Controls.Add(Me.UCRowLabel0SummTab)
        Me.SummaryTab.Controls.Add(Me.PCardRowLabel0SummTab)
        Me.SummaryTab.Controls.Add(Me.UCRowLabel1SummTab)
        Me.SummaryTab.Controls.Add(Me.PCardRowLabel1SummTab)
        Me.SummaryTab.Controls.Add(Me.UCRowLabel2SummTab)
        Me.SummaryTab.Controls.Add(Me.PCardRowLabel2SummTab)
        Me.SummaryTab.Controls.Add(Me.UCRowLabel3SummTab)
        Me.SummaryTab.Controls.Add(Me.PCardRowLabel3SummTab)
        Me.SummaryTab.Controls.Add(Me.UCRowLabel4SummTab)
        Me.SummaryTab.Controls.Add(Me.PCardRowLabel4SummTab)
        Me.SummaryTab.Location = New System.Drawing.Point(4, 22)
        Me.SummaryTab.Name = "SummaryTab"
        Me.SummaryTab.Size = New System.Drawing.Size(840, 674)
        Me.SummaryTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SummaryTab.UseVisualStyleBackColor = True
        Me.SummaryTab.Text = "Summary"
        '
        'RulesTab
        '
        Me.RulesTab.Controls.Add(Me.NDecksLabelRTab)
        Me.RulesTab.Controls.Add(Me.NDecksBoxRTab)
        Me.RulesTab.Controls.Add(Me.StandsOnSoftLabelRTab)
        Me.RulesTab.Controls.Add(Me.StandsOnSoftBoxRTab)
        Me.RulesTab.Controls.Add(Me.BJRuleLabelRTab)
        Me.RulesTab.Controls.Add(Me.BJRuleBoxRTab)
        Me.RulesTab.Controls.Add(Me.CheckAceLabelRTab)
        Me.RulesTab.Controls.Add(Me.CheckAceBoxRTab)
        Me.RulesTab.Controls.Add(Me.CheckTenLabelRTab)
        Me.RulesTab.Controls.Add(Me.CheckTenBoxRTab)
        Me.RulesTab.Controls.Add(Me.BJPaysLabelRTab)
        Me.RulesTab.Controls.Add(Me.BJPaysBoxRTab)
        Me.RulesTab.Controls.Add(Me.P21AutowinLabelRTab)
        Me.RulesTab.Controls.Add(Me.P21AutowinBoxRTab)
        Me.RulesTab.Controls.Add(Me.DTypeLabelRTab)
        Me.RulesTab.Controls.Add(Me.DTypeBoxRTab)
        Me.RulesTab.Controls.Add(Me.DANLabelRTab)
        Me.RulesTab.Controls.Add(Me.DANBoxRTab)
        Me.RulesTab.Controls.Add(Me.DASLabelRTab)
        Me.RulesTab.Controls.Add(Me.DASBoxRTab)
        Me.RulesTab.Controls.Add(Me.DSoftHardLabelRTab)
        Me.RulesTab.Controls.Add(Me.DSoftHardBoxRTab)
        Me.RulesTab.Controls.Add(Me.RDALabelRTab)
        Me.RulesTab.Controls.Add(Me.RDABoxRTab)
        Me.RulesTab.Controls.Add(Me.DDRLabelRTab)
        Me.RulesTab.Controls.Add(Me.DDRBoxRTab)
        Me.RulesTab.Controls.Add(Me.DDRTypeLabelRTab)
        Me.RulesTab.Controls.Add(Me.DDRTypeBoxRTab)
        Me.RulesTab.Controls.Add(Me.SPLLabelRTab)
        Me.RulesTab.Controls.Add(Me.SPLBoxRTab)
        Me.RulesTab.Controls.Add(Me.SMALabelRTab)
        Me.RulesTab.Controls.Add(Me.SMABoxRTab)
        Me.RulesTab.Controls.Add(Me.HSALabelRTab)
        Me.RulesTab.Controls.Add(Me.HSABoxRTab)
        Me.RulesTab.Controls.Add(Me.DSALabelRTab)
        Me.RulesTab.Controls.Add(Me.DSABoxRTab)
        Me.RulesTab.Controls.Add(Me.SSALabelRTab)
        Me.RulesTab.Controls.Add(Me.SSABoxRTab)
        Me.RulesTab.Controls.Add(Me.BJSplitAcesLabelRTab)
        Me.RulesTab.Controls.Add(Me.BJSplitAcesBoxRTab)
        Me.RulesTab.Controls.Add(Me.BJSplitTensLabelRTab)
        Me.RulesTab.Controls.Add(Me.BJSplitTensBoxRTab)
        Me.RulesTab.Controls.Add(Me.SurrTypeLabelRTab)
        Me.RulesTab.Controls.Add(Me.SurrTypeBoxRTab)
        Me.RulesTab.Controls.Add(Me.SANLabelRTab)
        Me.RulesTab.Controls.Add(Me.SANBoxRTab)
        Me.RulesTab.Controls.Add(Me.SASLabelRTab)
        Me.RulesTab.Controls.Add(Me.SASBoxRTab)
        Me.RulesTab.Controls.Add(Me.SurrPaysLabelRTab)
        Me.RulesTab.Controls.Add(Me.SurrPaysBoxRTab)
        Me.RulesTab.Controls.Add(Me.SurrPaysDBJLabelRTab)
        Me.RulesTab.Controls.Add(Me.SurrPaysDBJBoxRTab)
        Me.RulesTab.Controls.Add(Me.MacauLabelRTab)
        Me.RulesTab.Controls.Add(Me.MacauBoxRTab)
        Me.RulesTab.Controls.Add(Me.CDTypeLabelRTab)
        Me.RulesTab.Controls.Add(Me.CDTypeBoxRTab)
        Me.RulesTab.Controls.Add(Me.PDTiesLabelRTab)
        Me.RulesTab.Controls.Add(Me.PDTiesHeader0RTab)
        Me.RulesTab.Controls.Add(Me.PDTiesHeader1RTab)
        Me.RulesTab.Controls.Add(Me.PDTiesHeader2RTab)
        Me.RulesTab.Controls.Add(Me.PDTiesHeader3RTab)
        Me.RulesTab.Controls.Add(Me.PDTiesHeader4RTab)
        Me.RulesTab.Controls.Add(Me.PDTiesHeader5RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedLabelRTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader0RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader1RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader2RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader3RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader4RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader5RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader6RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader7RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader8RTab)
        Me.RulesTab.Controls.Add(Me.SplitsAllowedHeader9RTab)
        Me.RulesTab.Controls.Add(Me.BonusRulesLabelRTab)
        Me.RulesTab.Controls.Add(Me.BonusRulesBoxRTab)
        Me.RulesTab.Controls.Add(Me.ForcedRulesLabelRTab)
        Me.RulesTab.Controls.Add(Me.ForcedRulesBoxRTab)
        Me.RulesTab.Controls.Add(Me.ShoeGroupRTab)
        Me.RulesTab.Location = New System.Drawing.Point(4, 22)
        Me.RulesTab.Name = "RulesTab"
        Me.RulesTab.Size = New System.Drawing.Size(840, 674)
        Me.RulesTab.Padding = New System.Windows.Forms.Padding(3)
        Me.RulesTab.UseVisualStyleBackColor = True
        Me.RulesTab.Text = "Rules"
        '
        'StrategyTab
        '
        Me.StrategyTab.Controls.Add(Me.StratTabControlSTab)
        Me.StrategyTab.Location = New System.Drawing.Point(4, 22)
        Me.StrategyTab.Name = "StrategyTab"
        Me.StrategyTab.Size = New System.Drawing.Size(840, 674)
        Me.StrategyTab.Padding = New System.Windows.Forms.Padding(3)
        Me.StrategyTab.UseVisualStyleBackColor = True
        Me.StrategyTab.Text = "Strategy Tables"
        '
        'SplitsTab
        '
        Me.SplitsTab.Location = New System.Drawing.Point(4, 22)
        Me.SplitsTab.Name = "SplitsTab"
        Me.SplitsTab.Size = New System.Drawing.Size(840, 674)
        Me.SplitsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitsTab.UseVisualStyleBackColor = True
        Me.SplitsTab.Text = "Splits"
        '
        'SuitedHandsTab
        '
        Me.SuitedHandsTab.Controls.Add(Me.UCLabelSTab)
        Me.SuitedHandsTab.Controls.Add(Me.UCComboBoxSTab)
        Me.SuitedHandsTab.Controls.Add(Me.HandListLabelSTab)
        Me.SuitedHandsTab.Controls.Add(Me.HandListBoxSTab)
        Me.SuitedHandsTab.Controls.Add(Me.ListSizeLabelSTab)
        Me.SuitedHandsTab.Controls.Add(Me.ListSizeBoxSTab)
        Me.SuitedHandsTab.Controls.Add(Me.HandDetailsGroupSTab)
        Me.SuitedHandsTab.Location = New System.Drawing.Point(4, 22)
        Me.SuitedHandsTab.Name = "SuitedHandsTab"
        Me.SuitedHandsTab.Size = New System.Drawing.Size(840, 674)
        Me.SuitedHandsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SuitedHandsTab.UseVisualStyleBackColor = True
        Me.SuitedHandsTab.Text = "Suited Hands"
        '
        'HandAnalyzerTab
        '
        Me.HandAnalyzerTab.Controls.Add(Me.TotalLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TotalComboBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.SoftLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.EitherCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HardOnlyCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.SoftOnlyCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.NCardLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.NCardsComboBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.OrMoreCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.OrLessCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HandLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HandBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ExactMatchCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.UCLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.UCComboBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HandListLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HandListBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ListSizeLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ListSizeBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HandNameLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.HandNameBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TotalDetailsLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TotalDetailsBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.NCardsDetailsLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.NCardsDetailsBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.UCDetailsLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.UCDetailsBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ProbLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ProbBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.SoftDetailsCheckHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.StandLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.StandBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.DoubleLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.DoubleBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.SurrenderLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.SurrenderBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.BJStandLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.BJStandBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.BonusLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.BonusBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.StratHeader0HATab)
        Me.HandAnalyzerTab.Controls.Add(Me.StratHeader1HATab)
        Me.HandAnalyzerTab.Controls.Add(Me.StratHeader2HATab)
        Me.HandAnalyzerTab.Controls.Add(Me.StratHeader3HATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TDRowLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TDStratBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TDMultiplierBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TDHitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TDSplitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TCRowLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TCStratBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TCMultiplierBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TCHitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.TCSplitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.CDRowLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.CDStratBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.CDMultiplierBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.CDHitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.CDSplitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedRowLabelHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedStratBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedMultiplierBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedHitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedSplitBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedPreCheckBoxHATab)
        Me.HandAnalyzerTab.Controls.Add(Me.ForcedPostCheckBoxHATab)
        Me.HandAnalyzerTab.Location = New System.Drawing.Point(4, 22)
        Me.HandAnalyzerTab.Name = "HandAnalyzerTab"
        Me.HandAnalyzerTab.Size = New System.Drawing.Size(840, 674)
        Me.HandAnalyzerTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HandAnalyzerTab.UseVisualStyleBackColor = True
        Me.HandAnalyzerTab.Text = "Hand Analyzer"
        '
        'HandSizeAnalysisTab
        '
        Me.HandSizeAnalysisTab.Controls.Add(Me.TotalLabelHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.TotalComboBoxHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.SoftCheckHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.UCLabelHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.UCComboBoxHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.OrMoreCheckHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.OrLessCheckHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.HandUsedCheckHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.StratGroupHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.SplitEVLabelHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.SplitEVBoxHSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.CardsHeader0HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.StratHeader0HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader00HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader01HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader02HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader03HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.CardsHeader1HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.StratHeader1HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader10HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader11HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader12HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.EVHeader13HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel0HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel1HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel2HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel3HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel4HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel5HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel6HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel7HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel8HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel9HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel10HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel11HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel12HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel13HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel14HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel15HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel16HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel17HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel18HSATab)
        Me.HandSizeAnalysisTab.Controls.Add(Me.RowLabel19HSATab)
        Me.HandSizeAnalysisTab.Location = New System.Drawing.Point(4, 22)
        Me.HandSizeAnalysisTab.Name = "HandSizeAnalysisTab"
        Me.HandSizeAnalysisTab.Size = New System.Drawing.Size(840, 674)
        Me.HandSizeAnalysisTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HandSizeAnalysisTab.UseVisualStyleBackColor = True
        Me.HandSizeAnalysisTab.Text = "Hand Size Analysis"
        '
        'DoubleAnalysisTab
        '
        Me.DoubleAnalysisTab.Controls.Add(Me.TotalLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.TotalComboBoxDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.SoftLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.EitherCheckDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.HardOnlyCheckDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.SoftOnlyCheckDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.NCardLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.NCardsComboBoxDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.OrMoreCheckDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.OrLessCheckDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.HandLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.HandBoxDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.ExactMatchCheckDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.UCLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.UCComboBoxDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.HandListLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.HandListBoxDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.ListSizeLabelDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.ListSizeBoxDATab)
        Me.DoubleAnalysisTab.Controls.Add(Me.HandDetailsGroupDATab)
        Me.DoubleAnalysisTab.Location = New System.Drawing.Point(4, 22)
        Me.DoubleAnalysisTab.Name = "DoubleAnalysisTab"
        Me.DoubleAnalysisTab.Size = New System.Drawing.Size(840, 674)
        Me.DoubleAnalysisTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DoubleAnalysisTab.UseVisualStyleBackColor = True
        Me.DoubleAnalysisTab.Text = "Double Analysis"
        '
        'ExceptionsTab
        '
        Me.ExceptionsTab.Location = New System.Drawing.Point(4, 22)
        Me.ExceptionsTab.Name = "ExceptionsTab"
        Me.ExceptionsTab.Size = New System.Drawing.Size(840, 674)
        Me.ExceptionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ExceptionsTab.UseVisualStyleBackColor = True
        Me.ExceptionsTab.Text = "Exceptions"
        '
        'NCardExceptionsTab
        '
        Me.NCardExceptionsTab.Location = New System.Drawing.Point(4, 22)
        Me.NCardExceptionsTab.Name = "NCardExceptionsTab"
        Me.NCardExceptionsTab.Size = New System.Drawing.Size(840, 674)
        Me.NCardExceptionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.NCardExceptionsTab.UseVisualStyleBackColor = True
        Me.NCardExceptionsTab.Text = "N-Card Exceptions"
        '
        'ForcedStratTab
        '
        Me.ForcedStratTab.Location = New System.Drawing.Point(4, 22)
        Me.ForcedStratTab.Name = "ForcedStratTab"
        Me.ForcedStratTab.Size = New System.Drawing.Size(840, 674)
        Me.ForcedStratTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ForcedStratTab.UseVisualStyleBackColor = True
        Me.ForcedStratTab.Text = "Forced Strategy"
        '
        'EORTab
        '
        Me.EORTab.Location = New System.Drawing.Point(4, 22)
        Me.EORTab.Name = "EORTab"
        Me.EORTab.Size = New System.Drawing.Size(840, 674)
        Me.EORTab.Padding = New System.Windows.Forms.Padding(3)
        Me.EORTab.UseVisualStyleBackColor = True
        Me.EORTab.Text = "EOR"
        '
        'ColorTableTab
        '
        Me.ColorTableTab.Location = New System.Drawing.Point(4, 22)
        Me.ColorTableTab.Name = "ColorTableTab"
        Me.ColorTableTab.Size = New System.Drawing.Size(840, 674)
        Me.ColorTableTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ColorTableTab.UseVisualStyleBackColor = True
        Me.ColorTableTab.Text = "Colors"
        '
        'TDEVLabelSummTab
        '
        Me.TDEVLabelSummTab.Location = New System.Drawing.Point(232, 19)
        Me.TDEVLabelSummTab.Name = "TDEVLabelSummTab"
        Me.TDEVLabelSummTab.Size = New System.Drawing.Size(80, 16)
        Me.TDEVLabelSummTab.Text = "TD EV:"
        '
        'TDEVBoxSummTab
        '
        Me.TDEVBoxSummTab.Location = New System.Drawing.Point(320, 16)
        Me.TDEVBoxSummTab.Name = "TDEVBoxSummTab"
        Me.TDEVBoxSummTab.Size = New System.Drawing.Size(200, 20)
        Me.TDEVBoxSummTab.ReadOnly = True
        Me.TDEVBoxSummTab.TabStop = False
        '
        'TCEVLabelSummTab
        '
        Me.TCEVLabelSummTab.Location = New System.Drawing.Point(232, 47)
        Me.TCEVLabelSummTab.Name = "TCEVLabelSummTab"
        Me.TCEVLabelSummTab.Size = New System.Drawing.Size(80, 16)
        Me.TCEVLabelSummTab.Text = "2C EV:"
        '
        'TCEVBoxSummTab
        '
        Me.TCEVBoxSummTab.Location = New System.Drawing.Point(320, 44)
        Me.TCEVBoxSummTab.Name = "TCEVBoxSummTab"
        Me.TCEVBoxSummTab.Size = New System.Drawing.Size(200, 20)
        Me.TCEVBoxSummTab.ReadOnly = True
        Me.TCEVBoxSummTab.TabStop = False
        '
        'CDEVLabelSummTab
        '
        Me.CDEVLabelSummTab.Location = New System.Drawing.Point(232, 75)
        Me.CDEVLabelSummTab.Name = "CDEVLabelSummTab"
        Me.CDEVLabelSummTab.Size = New System.Drawing.Size(80, 16)
        Me.CDEVLabelSummTab.Text = "CD EV:"
        '
        'CDEVBoxSummTab
        '
        Me.CDEVBoxSummTab.Location = New System.Drawing.Point(320, 72)
        Me.CDEVBoxSummTab.Name = "CDEVBoxSummTab"
        Me.CDEVBoxSummTab.Size = New System.Drawing.Size(200, 20)
        Me.CDEVBoxSummTab.ReadOnly = True
        Me.CDEVBoxSummTab.TabStop = False
        '
        'ForcedEVLabelSummTab
        '
        Me.ForcedEVLabelSummTab.Location = New System.Drawing.Point(232, 103)
        Me.ForcedEVLabelSummTab.Name = "ForcedEVLabelSummTab"
        Me.ForcedEVLabelSummTab.Size = New System.Drawing.Size(80, 16)
        Me.ForcedEVLabelSummTab.Text = "Forced EV:"
        '
        'ForcedEVBoxSummTab
        '
        Me.ForcedEVBoxSummTab.Location = New System.Drawing.Point(320, 100)
        Me.ForcedEVBoxSummTab.Name = "ForcedEVBoxSummTab"
        Me.ForcedEVBoxSummTab.Size = New System.Drawing.Size(200, 20)
        Me.ForcedEVBoxSummTab.ReadOnly = True
        Me.ForcedEVBoxSummTab.TabStop = False
        '
        'NetEVLabelSummTab
        '
        Me.NetEVLabelSummTab.Location = New System.Drawing.Point(64, 19)
        Me.NetEVLabelSummTab.Name = "NetEVLabelSummTab"
        Me.NetEVLabelSummTab.Size = New System.Drawing.Size(160, 16)
        Me.NetEVLabelSummTab.Text = "Net Game EVs"
        '
        'TextButtonSummTab
        '
        Me.TextButtonSummTab.Location = New System.Drawing.Point(560, 16)
        Me.TextButtonSummTab.Name = "TextButtonSummTab"
        Me.TextButtonSummTab.Size = New System.Drawing.Size(120, 24)
        Me.TextButtonSummTab.UseVisualStyleBackColor = True
        Me.TextButtonSummTab.Text = "Summary as Text"
        '
        'PrintToExcelButtonSummTab
        '
        Me.PrintToExcelButtonSummTab.Location = New System.Drawing.Point(560, 48)
        Me.PrintToExcelButtonSummTab.Name = "PrintToExcelButtonSummTab"
        Me.PrintToExcelButtonSummTab.Size = New System.Drawing.Size(120, 24)
        Me.PrintToExcelButtonSummTab.UseVisualStyleBackColor = True
        Me.PrintToExcelButtonSummTab.Text = "Print to Excel"
        '
        'UpcardTitleLabelSummTab
        '
        Me.UpcardTitleLabelSummTab.Location = New System.Drawing.Point(64, 160)
        Me.UpcardTitleLabelSummTab.Name = "UpcardTitleLabelSummTab"
        Me.UpcardTitleLabelSummTab.Size = New System.Drawing.Size(160, 16)
        Me.UpcardTitleLabelSummTab.Text = "Dealer Upcard EVs"
        '
        'FirstCardTitleLabelSummTab
        '
        Me.FirstCardTitleLabelSummTab.Location = New System.Drawing.Point(64, 343)
        Me.FirstCardTitleLabelSummTab.Name = "FirstCardTitleLabelSummTab"
        Me.FirstCardTitleLabelSummTab.Size = New System.Drawing.Size(160, 16)
        Me.FirstCardTitleLabelSummTab.Text = "Player First Card EVs"
        '
        'UCRowLabel0SummTab
        '
        Me.UCRowLabel0SummTab.Location = New System.Drawing.Point(160, 189)
        Me.UCRowLabel0SummTab.Name = "UCRowLabel0SummTab"
        Me.UCRowLabel0SummTab.Size = New System.Drawing.Size(64, 16)
        Me.UCRowLabel0SummTab.Text = "Prob:"
        '
        'PCardRowLabel0SummTab
        '
        Me.PCardRowLabel0SummTab.Location = New System.Drawing.Point(160, 372)
        Me.PCardRowLabel0SummTab.Name = "PCardRowLabel0SummTab"
        Me.PCardRowLabel0SummTab.Size = New System.Drawing.Size(64, 16)
        Me.PCardRowLabel0SummTab.Text = "Prob:"
        '
        'UCRowLabel1SummTab
        '
        Me.UCRowLabel1SummTab.Location = New System.Drawing.Point(160, 217)
        Me.UCRowLabel1SummTab.Name = "UCRowLabel1SummTab"
        Me.UCRowLabel1SummTab.Size = New System.Drawing.Size(64, 16)
        Me.UCRowLabel1SummTab.Text = "TD:"
        '
        'PCardRowLabel1SummTab
        '
        Me.PCardRowLabel1SummTab.Location = New System.Drawing.Point(160, 400)
        Me.PCardRowLabel1SummTab.Name = "PCardRowLabel1SummTab"
        Me.PCardRowLabel1SummTab.Size = New System.Drawing.Size(64, 16)
        Me.PCardRowLabel1SummTab.Text = "TD:"
        '
        'UCRowLabel2SummTab
        '
        Me.UCRowLabel2SummTab.Location = New System.Drawing.Point(160, 245)
        Me.UCRowLabel2SummTab.Name = "UCRowLabel2SummTab"
        Me.UCRowLabel2SummTab.Size = New System.Drawing.Size(64, 16)
        Me.UCRowLabel2SummTab.Text = "2C:"
        '
        'PCardRowLabel2SummTab
        '
        Me.PCardRowLabel2SummTab.Location = New System.Drawing.Point(160, 428)
        Me.PCardRowLabel2SummTab.Name = "PCardRowLabel2SummTab"
        Me.PCardRowLabel2SummTab.Size = New System.Drawing.Size(64, 16)
        Me.PCardRowLabel2SummTab.Text = "2C:"
        '
        'UCRowLabel3SummTab
        '
        Me.UCRowLabel3SummTab.Location = New System.Drawing.Point(160, 273)
        Me.UCRowLabel3SummTab.Name = "UCRowLabel3SummTab"
        Me.UCRowLabel3SummTab.Size = New System.Drawing.Size(64, 16)
        Me.UCRowLabel3SummTab.Text = "CD:"
        '
        'PCardRowLabel3SummTab
        '
        Me.PCardRowLabel3SummTab.Location = New System.Drawing.Point(160, 456)
        Me.PCardRowLabel3SummTab.Name = "PCardRowLabel3SummTab"
        Me.PCardRowLabel3SummTab.Size = New System.Drawing.Size(64, 16)
        Me.PCardRowLabel3SummTab.Text = "CD:"
        '
        'UCRowLabel4SummTab
        '
        Me.UCRowLabel4SummTab.Location = New System.Drawing.Point(160, 301)
        Me.UCRowLabel4SummTab.Name = "UCRowLabel4SummTab"
        Me.UCRowLabel4SummTab.Size = New System.Drawing.Size(64, 16)
        Me.UCRowLabel4SummTab.Text = "Forced:"
        '
        'PCardRowLabel4SummTab
        '
        Me.PCardRowLabel4SummTab.Location = New System.Drawing.Point(160, 484)
        Me.PCardRowLabel4SummTab.Name = "PCardRowLabel4SummTab"
        Me.PCardRowLabel4SummTab.Size = New System.Drawing.Size(64, 16)
        Me.PCardRowLabel4SummTab.Text = "Forced:"
        '
        'NDecksLabelRTab
        '
        Me.NDecksLabelRTab.Location = New System.Drawing.Point(8, 11)
        Me.NDecksLabelRTab.Name = "NDecksLabelRTab"
        Me.NDecksLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.NDecksLabelRTab.Text = "Decks:"
        '
        'NDecksBoxRTab
        '
        Me.NDecksBoxRTab.Location = New System.Drawing.Point(136, 8)
        Me.NDecksBoxRTab.Name = "NDecksBoxRTab"
        Me.NDecksBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.NDecksBoxRTab.ReadOnly = True
        Me.NDecksBoxRTab.TabStop = False
        '
        'StandsOnSoftLabelRTab
        '
        Me.StandsOnSoftLabelRTab.Location = New System.Drawing.Point(8, 37)
        Me.StandsOnSoftLabelRTab.Name = "StandsOnSoftLabelRTab"
        Me.StandsOnSoftLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.StandsOnSoftLabelRTab.Text = "Dealer soft 17:"
        '
        'StandsOnSoftBoxRTab
        '
        Me.StandsOnSoftBoxRTab.Location = New System.Drawing.Point(136, 34)
        Me.StandsOnSoftBoxRTab.Name = "StandsOnSoftBoxRTab"
        Me.StandsOnSoftBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.StandsOnSoftBoxRTab.ReadOnly = True
        Me.StandsOnSoftBoxRTab.TabStop = False
        '
        'BJRuleLabelRTab
        '
        Me.BJRuleLabelRTab.Location = New System.Drawing.Point(8, 63)
        Me.BJRuleLabelRTab.Name = "BJRuleLabelRTab"
        Me.BJRuleLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.BJRuleLabelRTab.Text = "Dealer peek:"
        '
        'BJRuleBoxRTab
        '
        Me.BJRuleBoxRTab.Location = New System.Drawing.Point(136, 60)
        Me.BJRuleBoxRTab.Name = "BJRuleBoxRTab"
        Me.BJRuleBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.BJRuleBoxRTab.ReadOnly = True
        Me.BJRuleBoxRTab.TabStop = False
        '
        'CheckAceLabelRTab
        '
        Me.CheckAceLabelRTab.Location = New System.Drawing.Point(8, 89)
        Me.CheckAceLabelRTab.Name = "CheckAceLabelRTab"
        Me.CheckAceLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.CheckAceLabelRTab.Text = "Check ace:"
        '
        'CheckAceBoxRTab
        '
        Me.CheckAceBoxRTab.Location = New System.Drawing.Point(136, 86)
        Me.CheckAceBoxRTab.Name = "CheckAceBoxRTab"
        Me.CheckAceBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.CheckAceBoxRTab.ReadOnly = True
        Me.CheckAceBoxRTab.TabStop = False
        '
        'CheckTenLabelRTab
        '
        Me.CheckTenLabelRTab.Location = New System.Drawing.Point(8, 115)
        Me.CheckTenLabelRTab.Name = "CheckTenLabelRTab"
        Me.CheckTenLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.CheckTenLabelRTab.Text = "Check ten:"
        '
        'CheckTenBoxRTab
        '
        Me.CheckTenBoxRTab.Location = New System.Drawing.Point(136, 112)
        Me.CheckTenBoxRTab.Name = "CheckTenBoxRTab"
        Me.CheckTenBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.CheckTenBoxRTab.ReadOnly = True
        Me.CheckTenBoxRTab.TabStop = False
        '
        'BJPaysLabelRTab
        '
        Me.BJPaysLabelRTab.Location = New System.Drawing.Point(8, 141)
        Me.BJPaysLabelRTab.Name = "BJPaysLabelRTab"
        Me.BJPaysLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.BJPaysLabelRTab.Text = "BJ pays:"
        '
        'BJPaysBoxRTab
        '
        Me.BJPaysBoxRTab.Location = New System.Drawing.Point(136, 138)
        Me.BJPaysBoxRTab.Name = "BJPaysBoxRTab"
        Me.BJPaysBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.BJPaysBoxRTab.ReadOnly = True
        Me.BJPaysBoxRTab.TabStop = False
        '
        'P21AutowinLabelRTab
        '
        Me.P21AutowinLabelRTab.Location = New System.Drawing.Point(8, 167)
        Me.P21AutowinLabelRTab.Name = "P21AutowinLabelRTab"
        Me.P21AutowinLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.P21AutowinLabelRTab.Text = "Player 21 wins:"
        '
        'P21AutowinBoxRTab
        '
        Me.P21AutowinBoxRTab.Location = New System.Drawing.Point(136, 164)
        Me.P21AutowinBoxRTab.Name = "P21AutowinBoxRTab"
        Me.P21AutowinBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.P21AutowinBoxRTab.ReadOnly = True
        Me.P21AutowinBoxRTab.TabStop = False
        '
        'DTypeLabelRTab
        '
        Me.DTypeLabelRTab.Location = New System.Drawing.Point(216, 11)
        Me.DTypeLabelRTab.Name = "DTypeLabelRTab"
        Me.DTypeLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DTypeLabelRTab.Text = "Double on:"
        '
        'DTypeBoxRTab
        '
        Me.DTypeBoxRTab.Location = New System.Drawing.Point(344, 8)
        Me.DTypeBoxRTab.Name = "DTypeBoxRTab"
        Me.DTypeBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DTypeBoxRTab.ReadOnly = True
        Me.DTypeBoxRTab.TabStop = False
        '
        'DANLabelRTab
        '
        Me.DANLabelRTab.Location = New System.Drawing.Point(216, 37)
        Me.DANLabelRTab.Name = "DANLabelRTab"
        Me.DANLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DANLabelRTab.Text = "Double any number:"
        '
        'DANBoxRTab
        '
        Me.DANBoxRTab.Location = New System.Drawing.Point(344, 34)
        Me.DANBoxRTab.Name = "DANBoxRTab"
        Me.DANBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DANBoxRTab.ReadOnly = True
        Me.DANBoxRTab.TabStop = False
        '
        'DASLabelRTab
        '
        Me.DASLabelRTab.Location = New System.Drawing.Point(216, 63)
        Me.DASLabelRTab.Name = "DASLabelRTab"
        Me.DASLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DASLabelRTab.Text = "Double after split:"
        '
        'DASBoxRTab
        '
        Me.DASBoxRTab.Location = New System.Drawing.Point(344, 60)
        Me.DASBoxRTab.Name = "DASBoxRTab"
        Me.DASBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DASBoxRTab.ReadOnly = True
        Me.DASBoxRTab.TabStop = False
        '
        'DSoftHardLabelRTab
        '
        Me.DSoftHardLabelRTab.Location = New System.Drawing.Point(216, 89)
        Me.DSoftHardLabelRTab.Name = "DSoftHardLabelRTab"
        Me.DSoftHardLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DSoftHardLabelRTab.Text = "Double soft as hard:"
        '
        'DSoftHardBoxRTab
        '
        Me.DSoftHardBoxRTab.Location = New System.Drawing.Point(344, 86)
        Me.DSoftHardBoxRTab.Name = "DSoftHardBoxRTab"
        Me.DSoftHardBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DSoftHardBoxRTab.ReadOnly = True
        Me.DSoftHardBoxRTab.TabStop = False
        '
        'RDALabelRTab
        '
        Me.RDALabelRTab.Location = New System.Drawing.Point(216, 115)
        Me.RDALabelRTab.Name = "RDALabelRTab"
        Me.RDALabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.RDALabelRTab.Text = "Redouble:"
        '
        'RDABoxRTab
        '
        Me.RDABoxRTab.Location = New System.Drawing.Point(344, 112)
        Me.RDABoxRTab.Name = "RDABoxRTab"
        Me.RDABoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.RDABoxRTab.ReadOnly = True
        Me.RDABoxRTab.TabStop = False
        '
        'DDRLabelRTab
        '
        Me.DDRLabelRTab.Location = New System.Drawing.Point(216, 141)
        Me.DDRLabelRTab.Name = "DDRLabelRTab"
        Me.DDRLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DDRLabelRTab.Text = "Double rescue:"
        '
        'DDRBoxRTab
        '
        Me.DDRBoxRTab.Location = New System.Drawing.Point(344, 138)
        Me.DDRBoxRTab.Name = "DDRBoxRTab"
        Me.DDRBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DDRBoxRTab.ReadOnly = True
        Me.DDRBoxRTab.TabStop = False
        '
        'DDRTypeLabelRTab
        '
        Me.DDRTypeLabelRTab.Location = New System.Drawing.Point(216, 167)
        Me.DDRTypeLabelRTab.Name = "DDRTypeLabelRTab"
        Me.DDRTypeLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DDRTypeLabelRTab.Text = "Rescue type:"
        '
        'DDRTypeBoxRTab
        '
        Me.DDRTypeBoxRTab.Location = New System.Drawing.Point(344, 164)
        Me.DDRTypeBoxRTab.Name = "DDRTypeBoxRTab"
        Me.DDRTypeBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DDRTypeBoxRTab.ReadOnly = True
        Me.DDRTypeBoxRTab.TabStop = False
        '
        'SPLLabelRTab
        '
        Me.SPLLabelRTab.Location = New System.Drawing.Point(424, 11)
        Me.SPLLabelRTab.Name = "SPLLabelRTab"
        Me.SPLLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SPLLabelRTab.Text = "Splits:"
        '
        'SPLBoxRTab
        '
        Me.SPLBoxRTab.Location = New System.Drawing.Point(552, 8)
        Me.SPLBoxRTab.Name = "SPLBoxRTab"
        Me.SPLBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SPLBoxRTab.ReadOnly = True
        Me.SPLBoxRTab.TabStop = False
        '
        'SMALabelRTab
        '
        Me.SMALabelRTab.Location = New System.Drawing.Point(424, 37)
        Me.SMALabelRTab.Name = "SMALabelRTab"
        Me.SMALabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SMALabelRTab.Text = "Split more aces:"
        '
        'SMABoxRTab
        '
        Me.SMABoxRTab.Location = New System.Drawing.Point(552, 34)
        Me.SMABoxRTab.Name = "SMABoxRTab"
        Me.SMABoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SMABoxRTab.ReadOnly = True
        Me.SMABoxRTab.TabStop = False
        '
        'HSALabelRTab
        '
        Me.HSALabelRTab.Location = New System.Drawing.Point(424, 63)
        Me.HSALabelRTab.Name = "HSALabelRTab"
        Me.HSALabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.HSALabelRTab.Text = "Hit split aces:"
        '
        'HSABoxRTab
        '
        Me.HSABoxRTab.Location = New System.Drawing.Point(552, 60)
        Me.HSABoxRTab.Name = "HSABoxRTab"
        Me.HSABoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.HSABoxRTab.ReadOnly = True
        Me.HSABoxRTab.TabStop = False
        '
        'DSALabelRTab
        '
        Me.DSALabelRTab.Location = New System.Drawing.Point(424, 89)
        Me.DSALabelRTab.Name = "DSALabelRTab"
        Me.DSALabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.DSALabelRTab.Text = "Double split aces:"
        '
        'DSABoxRTab
        '
        Me.DSABoxRTab.Location = New System.Drawing.Point(552, 86)
        Me.DSABoxRTab.Name = "DSABoxRTab"
        Me.DSABoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.DSABoxRTab.ReadOnly = True
        Me.DSABoxRTab.TabStop = False
        '
        'SSALabelRTab
        '
        Me.SSALabelRTab.Location = New System.Drawing.Point(424, 115)
        Me.SSALabelRTab.Name = "SSALabelRTab"
        Me.SSALabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SSALabelRTab.Text = "Surrender split aces:"
        '
        'SSABoxRTab
        '
        Me.SSABoxRTab.Location = New System.Drawing.Point(552, 112)
        Me.SSABoxRTab.Name = "SSABoxRTab"
        Me.SSABoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SSABoxRTab.ReadOnly = True
        Me.SSABoxRTab.TabStop = False
        '
        'BJSplitAcesLabelRTab
        '
        Me.BJSplitAcesLabelRTab.Location = New System.Drawing.Point(424, 141)
        Me.BJSplitAcesLabelRTab.Name = "BJSplitAcesLabelRTab"
        Me.BJSplitAcesLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.BJSplitAcesLabelRTab.Text = "BJ on split aces:"
        '
        'BJSplitAcesBoxRTab
        '
        Me.BJSplitAcesBoxRTab.Location = New System.Drawing.Point(552, 138)
        Me.BJSplitAcesBoxRTab.Name = "BJSplitAcesBoxRTab"
        Me.BJSplitAcesBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.BJSplitAcesBoxRTab.ReadOnly = True
        Me.BJSplitAcesBoxRTab.TabStop = False
        '
        'BJSplitTensLabelRTab
        '
        Me.BJSplitTensLabelRTab.Location = New System.Drawing.Point(424, 167)
        Me.BJSplitTensLabelRTab.Name = "BJSplitTensLabelRTab"
        Me.BJSplitTensLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.BJSplitTensLabelRTab.Text = "BJ on split tens:"
        '
        'BJSplitTensBoxRTab
        '
        Me.BJSplitTensBoxRTab.Location = New System.Drawing.Point(552, 164)
        Me.BJSplitTensBoxRTab.Name = "BJSplitTensBoxRTab"
        Me.BJSplitTensBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.BJSplitTensBoxRTab.ReadOnly = True
        Me.BJSplitTensBoxRTab.TabStop = False
        '
        'SurrTypeLabelRTab
        '
        Me.SurrTypeLabelRTab.Location = New System.Drawing.Point(632, 11)
        Me.SurrTypeLabelRTab.Name = "SurrTypeLabelRTab"
        Me.SurrTypeLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SurrTypeLabelRTab.Text = "Surrender:"
        '
        'SurrTypeBoxRTab
        '
        Me.SurrTypeBoxRTab.Location = New System.Drawing.Point(760, 8)
        Me.SurrTypeBoxRTab.Name = "SurrTypeBoxRTab"
        Me.SurrTypeBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SurrTypeBoxRTab.ReadOnly = True
        Me.SurrTypeBoxRTab.TabStop = False
        '
        'SANLabelRTab
        '
        Me.SANLabelRTab.Location = New System.Drawing.Point(632, 37)
        Me.SANLabelRTab.Name = "SANLabelRTab"
        Me.SANLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SANLabelRTab.Text = "Surrender any no.:"
        '
        'SANBoxRTab
        '
        Me.SANBoxRTab.Location = New System.Drawing.Point(760, 34)
        Me.SANBoxRTab.Name = "SANBoxRTab"
        Me.SANBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SANBoxRTab.ReadOnly = True
        Me.SANBoxRTab.TabStop = False
        '
        'SASLabelRTab
        '
        Me.SASLabelRTab.Location = New System.Drawing.Point(632, 63)
        Me.SASLabelRTab.Name = "SASLabelRTab"
        Me.SASLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SASLabelRTab.Text = "Surrender after split:"
        '
        'SASBoxRTab
        '
        Me.SASBoxRTab.Location = New System.Drawing.Point(760, 60)
        Me.SASBoxRTab.Name = "SASBoxRTab"
        Me.SASBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SASBoxRTab.ReadOnly = True
        Me.SASBoxRTab.TabStop = False
        '
        'SurrPaysLabelRTab
        '
        Me.SurrPaysLabelRTab.Location = New System.Drawing.Point(632, 89)
        Me.SurrPaysLabelRTab.Name = "SurrPaysLabelRTab"
        Me.SurrPaysLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SurrPaysLabelRTab.Text = "Surrender pays:"
        '
        'SurrPaysBoxRTab
        '
        Me.SurrPaysBoxRTab.Location = New System.Drawing.Point(760, 86)
        Me.SurrPaysBoxRTab.Name = "SurrPaysBoxRTab"
        Me.SurrPaysBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SurrPaysBoxRTab.ReadOnly = True
        Me.SurrPaysBoxRTab.TabStop = False
        '
        'SurrPaysDBJLabelRTab
        '
        Me.SurrPaysDBJLabelRTab.Location = New System.Drawing.Point(632, 115)
        Me.SurrPaysDBJLabelRTab.Name = "SurrPaysDBJLabelRTab"
        Me.SurrPaysDBJLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.SurrPaysDBJLabelRTab.Text = "Surrender vs BJ pays:"
        '
        'SurrPaysDBJBoxRTab
        '
        Me.SurrPaysDBJBoxRTab.Location = New System.Drawing.Point(760, 112)
        Me.SurrPaysDBJBoxRTab.Name = "SurrPaysDBJBoxRTab"
        Me.SurrPaysDBJBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.SurrPaysDBJBoxRTab.ReadOnly = True
        Me.SurrPaysDBJBoxRTab.TabStop = False
        '
        'MacauLabelRTab
        '
        Me.MacauLabelRTab.Location = New System.Drawing.Point(632, 141)
        Me.MacauLabelRTab.Name = "MacauLabelRTab"
        Me.MacauLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.MacauLabelRTab.Text = "Macau surrender:"
        '
        'MacauBoxRTab
        '
        Me.MacauBoxRTab.Location = New System.Drawing.Point(760, 138)
        Me.MacauBoxRTab.Name = "MacauBoxRTab"
        Me.MacauBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.MacauBoxRTab.ReadOnly = True
        Me.MacauBoxRTab.TabStop = False
        '
        'CDTypeLabelRTab
        '
        Me.CDTypeLabelRTab.Location = New System.Drawing.Point(632, 167)
        Me.CDTypeLabelRTab.Name = "CDTypeLabelRTab"
        Me.CDTypeLabelRTab.Size = New System.Drawing.Size(124, 16)
        Me.CDTypeLabelRTab.Text = "Split EVs:"
        '
        'CDTypeBoxRTab
        '
        Me.CDTypeBoxRTab.Location = New System.Drawing.Point(760, 164)
        Me.CDTypeBoxRTab.Name = "CDTypeBoxRTab"
        Me.CDTypeBoxRTab.Size = New System.Drawing.Size(72, 20)
        Me.CDTypeBoxRTab.ReadOnly = True
        Me.CDTypeBoxRTab.TabStop = False
        '
        'PDTiesLabelRTab
        '
        Me.PDTiesLabelRTab.Location = New System.Drawing.Point(8, 315)
        Me.PDTiesLabelRTab.Name = "PDTiesLabelRTab"
        Me.PDTiesLabelRTab.Size = New System.Drawing.Size(150, 16)
        Me.PDTiesLabelRTab.Text = "Dealer ties pay (17-22):"
        '
        'PDTiesHeader0RTab
        '
        Me.PDTiesHeader0RTab.Location = New System.Drawing.Point(162, 294)
        Me.PDTiesHeader0RTab.Name = "PDTiesHeader0RTab"
        Me.PDTiesHeader0RTab.Size = New System.Drawing.Size(56, 16)
        Me.PDTiesHeader0RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PDTiesHeader0RTab.Text = "17"
        '
        'PDTiesHeader1RTab
        '
        Me.PDTiesHeader1RTab.Location = New System.Drawing.Point(218, 294)
        Me.PDTiesHeader1RTab.Name = "PDTiesHeader1RTab"
        Me.PDTiesHeader1RTab.Size = New System.Drawing.Size(56, 16)
        Me.PDTiesHeader1RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PDTiesHeader1RTab.Text = "18"
        '
        'PDTiesHeader2RTab
        '
        Me.PDTiesHeader2RTab.Location = New System.Drawing.Point(274, 294)
        Me.PDTiesHeader2RTab.Name = "PDTiesHeader2RTab"
        Me.PDTiesHeader2RTab.Size = New System.Drawing.Size(56, 16)
        Me.PDTiesHeader2RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PDTiesHeader2RTab.Text = "19"
        '
        'PDTiesHeader3RTab
        '
        Me.PDTiesHeader3RTab.Location = New System.Drawing.Point(330, 294)
        Me.PDTiesHeader3RTab.Name = "PDTiesHeader3RTab"
        Me.PDTiesHeader3RTab.Size = New System.Drawing.Size(56, 16)
        Me.PDTiesHeader3RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PDTiesHeader3RTab.Text = "20"
        '
        'PDTiesHeader4RTab
        '
        Me.PDTiesHeader4RTab.Location = New System.Drawing.Point(386, 294)
        Me.PDTiesHeader4RTab.Name = "PDTiesHeader4RTab"
        Me.PDTiesHeader4RTab.Size = New System.Drawing.Size(56, 16)
        Me.PDTiesHeader4RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PDTiesHeader4RTab.Text = "21"
        '
        'PDTiesHeader5RTab
        '
        Me.PDTiesHeader5RTab.Location = New System.Drawing.Point(442, 294)
        Me.PDTiesHeader5RTab.Name = "PDTiesHeader5RTab"
        Me.PDTiesHeader5RTab.Size = New System.Drawing.Size(56, 16)
        Me.PDTiesHeader5RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PDTiesHeader5RTab.Text = "22"
        '
        'SplitsAllowedLabelRTab
        '
        Me.SplitsAllowedLabelRTab.Location = New System.Drawing.Point(8, 381)
        Me.SplitsAllowedLabelRTab.Name = "SplitsAllowedLabelRTab"
        Me.SplitsAllowedLabelRTab.Size = New System.Drawing.Size(92, 16)
        Me.SplitsAllowedLabelRTab.Text = "Splits allowed:"
        '
        'SplitsAllowedHeader0RTab
        '
        Me.SplitsAllowedHeader0RTab.Location = New System.Drawing.Point(101, 360)
        Me.SplitsAllowedHeader0RTab.Name = "SplitsAllowedHeader0RTab"
        Me.SplitsAllowedHeader0RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader0RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader0RTab.Text = "A"
        '
        'SplitsAllowedHeader1RTab
        '
        Me.SplitsAllowedHeader1RTab.Location = New System.Drawing.Point(149, 360)
        Me.SplitsAllowedHeader1RTab.Name = "SplitsAllowedHeader1RTab"
        Me.SplitsAllowedHeader1RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader1RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader1RTab.Text = "2"
        '
        'SplitsAllowedHeader2RTab
        '
        Me.SplitsAllowedHeader2RTab.Location = New System.Drawing.Point(197, 360)
        Me.SplitsAllowedHeader2RTab.Name = "SplitsAllowedHeader2RTab"
        Me.SplitsAllowedHeader2RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader2RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader2RTab.Text = "3"
        '
        'SplitsAllowedHeader3RTab
        '
        Me.SplitsAllowedHeader3RTab.Location = New System.Drawing.Point(245, 360)
        Me.SplitsAllowedHeader3RTab.Name = "SplitsAllowedHeader3RTab"
        Me.SplitsAllowedHeader3RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader3RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader3RTab.Text = "4"
        '
        'SplitsAllowedHeader4RTab
        '
        Me.SplitsAllowedHeader4RTab.Location = New System.Drawing.Point(293, 360)
        Me.SplitsAllowedHeader4RTab.Name = "SplitsAllowedHeader4RTab"
        Me.SplitsAllowedHeader4RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader4RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader4RTab.Text = "5"
        '
        'SplitsAllowedHeader5RTab
        '
        Me.SplitsAllowedHeader5RTab.Location = New System.Drawing.Point(341, 360)
        Me.SplitsAllowedHeader5RTab.Name = "SplitsAllowedHeader5RTab"
        Me.SplitsAllowedHeader5RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader5RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader5RTab.Text = "6"
        '
        'SplitsAllowedHeader6RTab
        '
        Me.SplitsAllowedHeader6RTab.Location = New System.Drawing.Point(389, 360)
        Me.SplitsAllowedHeader6RTab.Name = "SplitsAllowedHeader6RTab"
        Me.SplitsAllowedHeader6RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader6RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader6RTab.Text = "7"
        '
        'SplitsAllowedHeader7RTab
        '
        Me.SplitsAllowedHeader7RTab.Location = New System.Drawing.Point(437, 360)
        Me.SplitsAllowedHeader7RTab.Name = "SplitsAllowedHeader7RTab"
        Me.SplitsAllowedHeader7RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader7RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader7RTab.Text = "8"
        '
        'SplitsAllowedHeader8RTab
        '
        Me.SplitsAllowedHeader8RTab.Location = New System.Drawing.Point(485, 360)
        Me.SplitsAllowedHeader8RTab.Name = "SplitsAllowedHeader8RTab"
        Me.SplitsAllowedHeader8RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader8RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader8RTab.Text = "9"
        '
        'SplitsAllowedHeader9RTab
        '
        Me.SplitsAllowedHeader9RTab.Location = New System.Drawing.Point(533, 360)
        Me.SplitsAllowedHeader9RTab.Name = "SplitsAllowedHeader9RTab"
        Me.SplitsAllowedHeader9RTab.Size = New System.Drawing.Size(48, 16)
        Me.SplitsAllowedHeader9RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SplitsAllowedHeader9RTab.Text = "T"
        '
        'BonusRulesLabelRTab
        '
        Me.BonusRulesLabelRTab.Location = New System.Drawing.Point(600, 198)
        Me.BonusRulesLabelRTab.Name = "BonusRulesLabelRTab"
        Me.BonusRulesLabelRTab.Size = New System.Drawing.Size(200, 16)
        Me.BonusRulesLabelRTab.Text = "Bonus rules:"
        '
        'BonusRulesBoxRTab
        '
        Me.BonusRulesBoxRTab.Location = New System.Drawing.Point(600, 216)
        Me.BonusRulesBoxRTab.Name = "BonusRulesBoxRTab"
        Me.BonusRulesBoxRTab.Size = New System.Drawing.Size(224, 84)
        '
        'ForcedRulesLabelRTab
        '
        Me.ForcedRulesLabelRTab.Location = New System.Drawing.Point(600, 306)
        Me.ForcedRulesLabelRTab.Name = "ForcedRulesLabelRTab"
        Me.ForcedRulesLabelRTab.Size = New System.Drawing.Size(200, 16)
        Me.ForcedRulesLabelRTab.Text = "Forced rules:"
        '
        'ForcedRulesBoxRTab
        '
        Me.ForcedRulesBoxRTab.Location = New System.Drawing.Point(600, 324)
        Me.ForcedRulesBoxRTab.Name = "ForcedRulesBoxRTab"
        Me.ForcedRulesBoxRTab.Size = New System.Drawing.Size(224, 84)
        '
        'ShoeGroupRTab
        '
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader0RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader1RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader2RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader3RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader4RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader5RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader6RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader7RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader8RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader9RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeHeader10RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeRowLabel0RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeRowLabel1RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeRowLabel2RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeRowLabel3RTab)
        Me.ShoeGroupRTab.Controls.Add(Me.ShoeRowLabel4RTab)
        Me.ShoeGroupRTab.Location = New System.Drawing.Point(8, 414)
        Me.ShoeGroupRTab.Name = "ShoeGroupRTab"
        Me.ShoeGroupRTab.Size = New System.Drawing.Size(816, 190)
        Me.ShoeGroupRTab.Text = "Shoe"
        '
        'ShoeHeader0RTab
        '
        Me.ShoeHeader0RTab.Location = New System.Drawing.Point(140, 26)
        Me.ShoeHeader0RTab.Name = "ShoeHeader0RTab"
        Me.ShoeHeader0RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader0RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader0RTab.Text = "A"
        '
        'ShoeHeader1RTab
        '
        Me.ShoeHeader1RTab.Location = New System.Drawing.Point(196, 26)
        Me.ShoeHeader1RTab.Name = "ShoeHeader1RTab"
        Me.ShoeHeader1RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader1RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader1RTab.Text = "2"
        '
        'ShoeHeader2RTab
        '
        Me.ShoeHeader2RTab.Location = New System.Drawing.Point(252, 26)
        Me.ShoeHeader2RTab.Name = "ShoeHeader2RTab"
        Me.ShoeHeader2RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader2RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader2RTab.Text = "3"
        '
        'ShoeHeader3RTab
        '
        Me.ShoeHeader3RTab.Location = New System.Drawing.Point(308, 26)
        Me.ShoeHeader3RTab.Name = "ShoeHeader3RTab"
        Me.ShoeHeader3RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader3RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader3RTab.Text = "4"
        '
        'ShoeHeader4RTab
        '
        Me.ShoeHeader4RTab.Location = New System.Drawing.Point(364, 26)
        Me.ShoeHeader4RTab.Name = "ShoeHeader4RTab"
        Me.ShoeHeader4RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader4RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader4RTab.Text = "5"
        '
        'ShoeHeader5RTab
        '
        Me.ShoeHeader5RTab.Location = New System.Drawing.Point(420, 26)
        Me.ShoeHeader5RTab.Name = "ShoeHeader5RTab"
        Me.ShoeHeader5RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader5RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader5RTab.Text = "6"
        '
        'ShoeHeader6RTab
        '
        Me.ShoeHeader6RTab.Location = New System.Drawing.Point(476, 26)
        Me.ShoeHeader6RTab.Name = "ShoeHeader6RTab"
        Me.ShoeHeader6RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader6RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader6RTab.Text = "7"
        '
        'ShoeHeader7RTab
        '
        Me.ShoeHeader7RTab.Location = New System.Drawing.Point(532, 26)
        Me.ShoeHeader7RTab.Name = "ShoeHeader7RTab"
        Me.ShoeHeader7RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader7RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader7RTab.Text = "8"
        '
        'ShoeHeader8RTab
        '
        Me.ShoeHeader8RTab.Location = New System.Drawing.Point(588, 26)
        Me.ShoeHeader8RTab.Name = "ShoeHeader8RTab"
        Me.ShoeHeader8RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader8RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader8RTab.Text = "9"
        '
        'ShoeHeader9RTab
        '
        Me.ShoeHeader9RTab.Location = New System.Drawing.Point(644, 26)
        Me.ShoeHeader9RTab.Name = "ShoeHeader9RTab"
        Me.ShoeHeader9RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader9RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader9RTab.Text = "T"
        '
        'ShoeHeader10RTab
        '
        Me.ShoeHeader10RTab.Location = New System.Drawing.Point(736, 26)
        Me.ShoeHeader10RTab.Name = "ShoeHeader10RTab"
        Me.ShoeHeader10RTab.Size = New System.Drawing.Size(56, 16)
        Me.ShoeHeader10RTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ShoeHeader10RTab.Text = "Total"
        '
        'ShoeRowLabel0RTab
        '
        Me.ShoeRowLabel0RTab.Location = New System.Drawing.Point(16, 49)
        Me.ShoeRowLabel0RTab.Name = "ShoeRowLabel0RTab"
        Me.ShoeRowLabel0RTab.Size = New System.Drawing.Size(100, 16)
        Me.ShoeRowLabel0RTab.Text = "Cards:"
        '
        'ShoeRowLabel1RTab
        '
        Me.ShoeRowLabel1RTab.Location = New System.Drawing.Point(16, 77)
        Me.ShoeRowLabel1RTab.Name = "ShoeRowLabel1RTab"
        Me.ShoeRowLabel1RTab.Size = New System.Drawing.Size(100, 16)
        Me.ShoeRowLabel1RTab.Text = "Spades:"
        '
        'ShoeRowLabel2RTab
        '
        Me.ShoeRowLabel2RTab.Location = New System.Drawing.Point(16, 105)
        Me.ShoeRowLabel2RTab.Name = "ShoeRowLabel2RTab"
        Me.ShoeRowLabel2RTab.Size = New System.Drawing.Size(100, 16)
        Me.ShoeRowLabel2RTab.Text = "Hearts:"
        '
        'ShoeRowLabel3RTab
        '
        Me.ShoeRowLabel3RTab.Location = New System.Drawing.Point(16, 133)
        Me.ShoeRowLabel3RTab.Name = "ShoeRowLabel3RTab"
        Me.ShoeRowLabel3RTab.Size = New System.Drawing.Size(100, 16)
        Me.ShoeRowLabel3RTab.Text = "Diamonds:"
        '
        'ShoeRowLabel4RTab
        '
        Me.ShoeRowLabel4RTab.Location = New System.Drawing.Point(16, 161)
        Me.ShoeRowLabel4RTab.Name = "ShoeRowLabel4RTab"
        Me.ShoeRowLabel4RTab.Size = New System.Drawing.Size(100, 16)
        Me.ShoeRowLabel4RTab.Text = "Clubs:"
        '
        'StratTabControlSTab
        '
        Me.StratTabControlSTab.Controls.Add(Me.HardSoftTDTabSTab)
        Me.StratTabControlSTab.Controls.Add(Me.HardCDTabSTab)
        Me.StratTabControlSTab.Controls.Add(Me.SoftPairsCDTabSTab)
        Me.StratTabControlSTab.Location = New System.Drawing.Point(4, 4)
        Me.StratTabControlSTab.Name = "StratTabControlSTab"
        Me.StratTabControlSTab.Size = New System.Drawing.Size(832, 640)
        Me.StratTabControlSTab.SelectedIndex = 0
        '
        'HardSoftTDTabSTab
        '
        Me.HardSoftTDTabSTab.Controls.Add(Me.HardTDGroupSTab)
        Me.HardSoftTDTabSTab.Controls.Add(Me.SoftTDGroupSTab)
        Me.HardSoftTDTabSTab.Controls.Add(Me.StratGroupTDHardSoftTab)
        Me.HardSoftTDTabSTab.Controls.Add(Me.TextButton1SummTab)
        Me.HardSoftTDTabSTab.Controls.Add(Me.EVsBoxSTab)
        Me.HardSoftTDTabSTab.Location = New System.Drawing.Point(4, 22)
        Me.HardSoftTDTabSTab.Name = "HardSoftTDTabSTab"
        Me.HardSoftTDTabSTab.Size = New System.Drawing.Size(824, 614)
        Me.HardSoftTDTabSTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HardSoftTDTabSTab.UseVisualStyleBackColor = True
        Me.HardSoftTDTabSTab.Text = "TD Hard/Soft"
        '
        'HardCDTabSTab
        '
        Me.HardCDTabSTab.Controls.Add(Me.StratGroupCDHardTab)
        Me.HardCDTabSTab.Controls.Add(Me.TextButton2SummTab)
        Me.HardCDTabSTab.Location = New System.Drawing.Point(4, 22)
        Me.HardCDTabSTab.Name = "HardCDTabSTab"
        Me.HardCDTabSTab.Size = New System.Drawing.Size(824, 614)
        Me.HardCDTabSTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HardCDTabSTab.UseVisualStyleBackColor = True
        Me.HardCDTabSTab.Text = "CD Hard"
        '
        'SoftPairsCDTabSTab
        '
        Me.SoftPairsCDTabSTab.Controls.Add(Me.SoftCDGroupSTab)
        Me.SoftPairsCDTabSTab.Controls.Add(Me.PairCDGroupSTab)
        Me.SoftPairsCDTabSTab.Controls.Add(Me.StratGroupTDSoftPairsTab)
        Me.SoftPairsCDTabSTab.Controls.Add(Me.TextButton3STab)
        Me.SoftPairsCDTabSTab.Location = New System.Drawing.Point(4, 22)
        Me.SoftPairsCDTabSTab.Name = "SoftPairsCDTabSTab"
        Me.SoftPairsCDTabSTab.Size = New System.Drawing.Size(824, 614)
        Me.SoftPairsCDTabSTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SoftPairsCDTabSTab.UseVisualStyleBackColor = True
        Me.SoftPairsCDTabSTab.Text = "CD Soft/Pairs"
        '
        'HardTDGroupSTab
        '
        Me.HardTDGroupSTab.Location = New System.Drawing.Point(8, 4)
        Me.HardTDGroupSTab.Name = "HardTDGroupSTab"
        Me.HardTDGroupSTab.Size = New System.Drawing.Size(344, 488)
        Me.HardTDGroupSTab.Text = "Hard Totals"
        '
        'SoftTDGroupSTab
        '
        Me.SoftTDGroupSTab.Location = New System.Drawing.Point(368, 4)
        Me.SoftTDGroupSTab.Name = "SoftTDGroupSTab"
        Me.SoftTDGroupSTab.Size = New System.Drawing.Size(344, 292)
        Me.SoftTDGroupSTab.Text = "Soft Totals"
        '
        'StratGroupTDHardSoftTab
        '
        Me.StratGroupTDHardSoftTab.Controls.Add(Me.TDButtonTDHardSoftTab)
        Me.StratGroupTDHardSoftTab.Controls.Add(Me.TCButtonTDHardSoftTab)
        Me.StratGroupTDHardSoftTab.Controls.Add(Me.CDButtonTDHardSoftTab)
        Me.StratGroupTDHardSoftTab.Controls.Add(Me.ForcedButtonTDHardSoftTab)
        Me.StratGroupTDHardSoftTab.Location = New System.Drawing.Point(368, 312)
        Me.StratGroupTDHardSoftTab.Name = "StratGroupTDHardSoftTab"
        Me.StratGroupTDHardSoftTab.Size = New System.Drawing.Size(200, 120)
        Me.StratGroupTDHardSoftTab.Text = "Strategy"
        '
        'TextButton1SummTab
        '
        Me.TextButton1SummTab.Location = New System.Drawing.Point(584, 320)
        Me.TextButton1SummTab.Name = "TextButton1SummTab"
        Me.TextButton1SummTab.Size = New System.Drawing.Size(120, 24)
        Me.TextButton1SummTab.UseVisualStyleBackColor = True
        Me.TextButton1SummTab.Text = "Strategy as Text"
        '
        'StratGroupCDHardTab
        '
        Me.StratGroupCDHardTab.Controls.Add(Me.TDButtonCDHardTab)
        Me.StratGroupCDHardTab.Controls.Add(Me.TCButtonCDHardTab)
        Me.StratGroupCDHardTab.Controls.Add(Me.CDButtonCDHardTab)
        Me.StratGroupCDHardTab.Controls.Add(Me.ForcedButtonCDHardTab)
        Me.StratGroupCDHardTab.Location = New System.Drawing.Point(8, 492)
        Me.StratGroupCDHardTab.Name = "StratGroupCDHardTab"
        Me.StratGroupCDHardTab.Size = New System.Drawing.Size(440, 48)
        Me.StratGroupCDHardTab.Text = "Strategy"
        '
        'TextButton2SummTab
        '
        Me.TextButton2SummTab.Location = New System.Drawing.Point(464, 506)
        Me.TextButton2SummTab.Name = "TextButton2SummTab"
        Me.TextButton2SummTab.Size = New System.Drawing.Size(120, 24)
        Me.TextButton2SummTab.UseVisualStyleBackColor = True
        Me.TextButton2SummTab.Text = "Strategy as Text"
        '
        'SoftCDGroupSTab
        '
        Me.SoftCDGroupSTab.Location = New System.Drawing.Point(8, 4)
        Me.SoftCDGroupSTab.Name = "SoftCDGroupSTab"
        Me.SoftCDGroupSTab.Size = New System.Drawing.Size(344, 268)
        Me.SoftCDGroupSTab.Text = "Soft 2-Card Hands"
        '
        'PairCDGroupSTab
        '
        Me.PairCDGroupSTab.Location = New System.Drawing.Point(368, 4)
        Me.PairCDGroupSTab.Name = "PairCDGroupSTab"
        Me.PairCDGroupSTab.Size = New System.Drawing.Size(344, 292)
        Me.PairCDGroupSTab.Text = "Pairs"
        '
        'StratGroupTDSoftPairsTab
        '
        Me.StratGroupTDSoftPairsTab.Controls.Add(Me.TDButtonCDSoftPairsTab)
        Me.StratGroupTDSoftPairsTab.Controls.Add(Me.TCButtonCDSoftPairsTab)
        Me.StratGroupTDSoftPairsTab.Controls.Add(Me.CDButtonCDSoftPairsTab)
        Me.StratGroupTDSoftPairsTab.Controls.Add(Me.ForcedButtonCDSoftPairsTab)
        Me.StratGroupTDSoftPairsTab.Location = New System.Drawing.Point(8, 312)
        Me.StratGroupTDSoftPairsTab.Name = "StratGroupTDSoftPairsTab"
        Me.StratGroupTDSoftPairsTab.Size = New System.Drawing.Size(200, 120)
        Me.StratGroupTDSoftPairsTab.Text = "Strategy"
        '
        'TextButton3STab
        '
        Me.TextButton3STab.Location = New System.Drawing.Point(224, 320)
        Me.TextButton3STab.Name = "TextButton3STab"
        Me.TextButton3STab.Size = New System.Drawing.Size(120, 24)
        Me.TextButton3STab.UseVisualStyleBackColor = True
        Me.TextButton3STab.Text = "Strategy as Text"
        '
        'TDButtonTDHardSoftTab
        '
        Me.TDButtonTDHardSoftTab.Location = New System.Drawing.Point(12, 18)
        Me.TDButtonTDHardSoftTab.Name = "TDButtonTDHardSoftTab"
        Me.TDButtonTDHardSoftTab.Size = New System.Drawing.Size(180, 24)
        Me.TDButtonTDHardSoftTab.UseVisualStyleBackColor = True
        Me.TDButtonTDHardSoftTab.Text = "Total dependent"
        '
        'TCButtonTDHardSoftTab
        '
        Me.TCButtonTDHardSoftTab.Location = New System.Drawing.Point(12, 42)
        Me.TCButtonTDHardSoftTab.Name = "TCButtonTDHardSoftTab"
        Me.TCButtonTDHardSoftTab.Size = New System.Drawing.Size(180, 24)
        Me.TCButtonTDHardSoftTab.UseVisualStyleBackColor = True
        Me.TCButtonTDHardSoftTab.Text = "2-card"
        '
        'CDButtonTDHardSoftTab
        '
        Me.CDButtonTDHardSoftTab.Location = New System.Drawing.Point(12, 66)
        Me.CDButtonTDHardSoftTab.Name = "CDButtonTDHardSoftTab"
        Me.CDButtonTDHardSoftTab.Size = New System.Drawing.Size(180, 24)
        Me.CDButtonTDHardSoftTab.UseVisualStyleBackColor = True
        Me.CDButtonTDHardSoftTab.Text = "Composition dependent"
        '
        'ForcedButtonTDHardSoftTab
        '
        Me.ForcedButtonTDHardSoftTab.Location = New System.Drawing.Point(12, 90)
        Me.ForcedButtonTDHardSoftTab.Name = "ForcedButtonTDHardSoftTab"
        Me.ForcedButtonTDHardSoftTab.Size = New System.Drawing.Size(180, 24)
        Me.ForcedButtonTDHardSoftTab.UseVisualStyleBackColor = True
        Me.ForcedButtonTDHardSoftTab.Text = "Forced"
        '
        'TDButtonCDHardTab
        '
        Me.TDButtonCDHardTab.Location = New System.Drawing.Point(8, 18)
        Me.TDButtonCDHardTab.Name = "TDButtonCDHardTab"
        Me.TDButtonCDHardTab.Size = New System.Drawing.Size(104, 24)
        Me.TDButtonCDHardTab.UseVisualStyleBackColor = True
        Me.TDButtonCDHardTab.Text = "Total dep."
        '
        'TCButtonCDHardTab
        '
        Me.TCButtonCDHardTab.Location = New System.Drawing.Point(116, 18)
        Me.TCButtonCDHardTab.Name = "TCButtonCDHardTab"
        Me.TCButtonCDHardTab.Size = New System.Drawing.Size(104, 24)
        Me.TCButtonCDHardTab.UseVisualStyleBackColor = True
        Me.TCButtonCDHardTab.Text = "2-card"
        '
        'CDButtonCDHardTab
        '
        Me.CDButtonCDHardTab.Location = New System.Drawing.Point(224, 18)
        Me.CDButtonCDHardTab.Name = "CDButtonCDHardTab"
        Me.CDButtonCDHardTab.Size = New System.Drawing.Size(104, 24)
        Me.CDButtonCDHardTab.UseVisualStyleBackColor = True
        Me.CDButtonCDHardTab.Text = "Comp. dep."
        '
        'ForcedButtonCDHardTab
        '
        Me.ForcedButtonCDHardTab.Location = New System.Drawing.Point(332, 18)
        Me.ForcedButtonCDHardTab.Name = "ForcedButtonCDHardTab"
        Me.ForcedButtonCDHardTab.Size = New System.Drawing.Size(104, 24)
        Me.ForcedButtonCDHardTab.UseVisualStyleBackColor = True
        Me.ForcedButtonCDHardTab.Text = "Forced"
        '
        'TDButtonCDSoftPairsTab
        '
        Me.TDButtonCDSoftPairsTab.Location = New System.Drawing.Point(12, 18)
        Me.TDButtonCDSoftPairsTab.Name = "TDButtonCDSoftPairsTab"
        Me.TDButtonCDSoftPairsTab.Size = New System.Drawing.Size(180, 24)
        Me.TDButtonCDSoftPairsTab.UseVisualStyleBackColor = True
        Me.TDButtonCDSoftPairsTab.Text = "Total dependent"
        '
        'TCButtonCDSoftPairsTab
        '
        Me.TCButtonCDSoftPairsTab.Location = New System.Drawing.Point(12, 42)
        Me.TCButtonCDSoftPairsTab.Name = "TCButtonCDSoftPairsTab"
        Me.TCButtonCDSoftPairsTab.Size = New System.Drawing.Size(180, 24)
        Me.TCButtonCDSoftPairsTab.UseVisualStyleBackColor = True
        Me.TCButtonCDSoftPairsTab.Text = "2-card"
        '
        'CDButtonCDSoftPairsTab
        '
        Me.CDButtonCDSoftPairsTab.Location = New System.Drawing.Point(12, 66)
        Me.CDButtonCDSoftPairsTab.Name = "CDButtonCDSoftPairsTab"
        Me.CDButtonCDSoftPairsTab.Size = New System.Drawing.Size(180, 24)
        Me.CDButtonCDSoftPairsTab.UseVisualStyleBackColor = True
        Me.CDButtonCDSoftPairsTab.Text = "Composition dependent"
        '
        'ForcedButtonCDSoftPairsTab
        '
        Me.ForcedButtonCDSoftPairsTab.Location = New System.Drawing.Point(12, 90)
        Me.ForcedButtonCDSoftPairsTab.Name = "ForcedButtonCDSoftPairsTab"
        Me.ForcedButtonCDSoftPairsTab.Size = New System.Drawing.Size(180, 24)
        Me.ForcedButtonCDSoftPairsTab.UseVisualStyleBackColor = True
        Me.ForcedButtonCDSoftPairsTab.Text = "Forced"
        '
        'EVsBoxSTab
        '
        Me.EVsBoxSTab.Controls.Add(Me.ProbLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.ProbBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.StandLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.StandEVBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.BJStandLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.BJStandEVBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.HitLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.HitEVBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.DoubleLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.DoubleEVBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.SurrLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.SurrEVBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.SplitLabelBoxSTab)
        Me.EVsBoxSTab.Controls.Add(Me.SplitEVBoxSTab)
        Me.EVsBoxSTab.Location = New System.Drawing.Point(400, 40)
        Me.EVsBoxSTab.Name = "EVsBoxSTab"
        Me.EVsBoxSTab.Size = New System.Drawing.Size(248, 208)
        Me.EVsBoxSTab.Text = "Hand EVs"
        Me.EVsBoxSTab.Visible = False
        '
        'ProbLabelBoxSTab
        '
        Me.ProbLabelBoxSTab.Location = New System.Drawing.Point(8, 23)
        Me.ProbLabelBoxSTab.Name = "ProbLabelBoxSTab"
        Me.ProbLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.ProbLabelBoxSTab.Text = ""
        '
        'ProbBoxSTab
        '
        Me.ProbBoxSTab.Location = New System.Drawing.Point(104, 20)
        Me.ProbBoxSTab.Name = "ProbBoxSTab"
        Me.ProbBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.ProbBoxSTab.ReadOnly = True
        Me.ProbBoxSTab.TabStop = False
        '
        'StandLabelBoxSTab
        '
        Me.StandLabelBoxSTab.Location = New System.Drawing.Point(8, 49)
        Me.StandLabelBoxSTab.Name = "StandLabelBoxSTab"
        Me.StandLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.StandLabelBoxSTab.Text = ""
        '
        'StandEVBoxSTab
        '
        Me.StandEVBoxSTab.Location = New System.Drawing.Point(104, 46)
        Me.StandEVBoxSTab.Name = "StandEVBoxSTab"
        Me.StandEVBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.StandEVBoxSTab.ReadOnly = True
        Me.StandEVBoxSTab.TabStop = False
        '
        'BJStandLabelBoxSTab
        '
        Me.BJStandLabelBoxSTab.Location = New System.Drawing.Point(8, 75)
        Me.BJStandLabelBoxSTab.Name = "BJStandLabelBoxSTab"
        Me.BJStandLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.BJStandLabelBoxSTab.Text = ""
        '
        'BJStandEVBoxSTab
        '
        Me.BJStandEVBoxSTab.Location = New System.Drawing.Point(104, 72)
        Me.BJStandEVBoxSTab.Name = "BJStandEVBoxSTab"
        Me.BJStandEVBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.BJStandEVBoxSTab.ReadOnly = True
        Me.BJStandEVBoxSTab.TabStop = False
        '
        'HitLabelBoxSTab
        '
        Me.HitLabelBoxSTab.Location = New System.Drawing.Point(8, 101)
        Me.HitLabelBoxSTab.Name = "HitLabelBoxSTab"
        Me.HitLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.HitLabelBoxSTab.Text = ""
        '
        'HitEVBoxSTab
        '
        Me.HitEVBoxSTab.Location = New System.Drawing.Point(104, 98)
        Me.HitEVBoxSTab.Name = "HitEVBoxSTab"
        Me.HitEVBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.HitEVBoxSTab.ReadOnly = True
        Me.HitEVBoxSTab.TabStop = False
        '
        'DoubleLabelBoxSTab
        '
        Me.DoubleLabelBoxSTab.Location = New System.Drawing.Point(8, 127)
        Me.DoubleLabelBoxSTab.Name = "DoubleLabelBoxSTab"
        Me.DoubleLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.DoubleLabelBoxSTab.Text = ""
        '
        'DoubleEVBoxSTab
        '
        Me.DoubleEVBoxSTab.Location = New System.Drawing.Point(104, 124)
        Me.DoubleEVBoxSTab.Name = "DoubleEVBoxSTab"
        Me.DoubleEVBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.DoubleEVBoxSTab.ReadOnly = True
        Me.DoubleEVBoxSTab.TabStop = False
        '
        'SurrLabelBoxSTab
        '
        Me.SurrLabelBoxSTab.Location = New System.Drawing.Point(8, 153)
        Me.SurrLabelBoxSTab.Name = "SurrLabelBoxSTab"
        Me.SurrLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.SurrLabelBoxSTab.Text = ""
        '
        'SurrEVBoxSTab
        '
        Me.SurrEVBoxSTab.Location = New System.Drawing.Point(104, 150)
        Me.SurrEVBoxSTab.Name = "SurrEVBoxSTab"
        Me.SurrEVBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.SurrEVBoxSTab.ReadOnly = True
        Me.SurrEVBoxSTab.TabStop = False
        '
        'SplitLabelBoxSTab
        '
        Me.SplitLabelBoxSTab.Location = New System.Drawing.Point(8, 179)
        Me.SplitLabelBoxSTab.Name = "SplitLabelBoxSTab"
        Me.SplitLabelBoxSTab.Size = New System.Drawing.Size(92, 18)
        Me.SplitLabelBoxSTab.Text = ""
        '
        'SplitEVBoxSTab
        '
        Me.SplitEVBoxSTab.Location = New System.Drawing.Point(104, 176)
        Me.SplitEVBoxSTab.Name = "SplitEVBoxSTab"
        Me.SplitEVBoxSTab.Size = New System.Drawing.Size(136, 20)
        Me.SplitEVBoxSTab.ReadOnly = True
        Me.SplitEVBoxSTab.TabStop = False
        '
        'UCLabelSTab
        '
        Me.UCLabelSTab.Location = New System.Drawing.Point(8, 11)
        Me.UCLabelSTab.Name = "UCLabelSTab"
        Me.UCLabelSTab.Size = New System.Drawing.Size(56, 16)
        Me.UCLabelSTab.Text = "Upcard:"
        '
        'UCComboBoxSTab
        '
        Me.UCComboBoxSTab.Location = New System.Drawing.Point(68, 8)
        Me.UCComboBoxSTab.Name = "UCComboBoxSTab"
        Me.UCComboBoxSTab.Size = New System.Drawing.Size(56, 21)
        Me.UCComboBoxSTab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UCComboBoxSTab.Items.AddRange(New Object() {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"})
        '
        'HandListLabelSTab
        '
        Me.HandListLabelSTab.Location = New System.Drawing.Point(8, 39)
        Me.HandListLabelSTab.Name = "HandListLabelSTab"
        Me.HandListLabelSTab.Size = New System.Drawing.Size(120, 16)
        Me.HandListLabelSTab.Text = "Suited hands:"
        '
        'HandListBoxSTab
        '
        Me.HandListBoxSTab.Location = New System.Drawing.Point(8, 56)
        Me.HandListBoxSTab.Name = "HandListBoxSTab"
        Me.HandListBoxSTab.Size = New System.Drawing.Size(200, 160)
        '
        'ListSizeLabelSTab
        '
        Me.ListSizeLabelSTab.Location = New System.Drawing.Point(216, 59)
        Me.ListSizeLabelSTab.Name = "ListSizeLabelSTab"
        Me.ListSizeLabelSTab.Size = New System.Drawing.Size(48, 16)
        Me.ListSizeLabelSTab.Text = "Count:"
        '
        'ListSizeBoxSTab
        '
        Me.ListSizeBoxSTab.Location = New System.Drawing.Point(268, 56)
        Me.ListSizeBoxSTab.Name = "ListSizeBoxSTab"
        Me.ListSizeBoxSTab.Size = New System.Drawing.Size(48, 20)
        Me.ListSizeBoxSTab.ReadOnly = True
        Me.ListSizeBoxSTab.TabStop = False
        '
        'HandDetailsGroupSTab
        '
        Me.HandDetailsGroupSTab.Controls.Add(Me.HandNameLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.HandNameBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.TotalDetailsLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.TotalDetailsBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NCardsDetailsLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NCardsDetailsBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.UCDetailsLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.UCDetailsBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SoftDetailsCheckSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NetEVLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NetEVBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NetBJEVLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NetBJEVBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.AllHandsHeaderSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedHeader0STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedHeader1STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedHeader2STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedHeader3STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedRowLabel0STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedRowLabel1STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedRowLabel2STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedRowLabel3STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedRowLabel4STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SuitedRowLabel5STab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.CDStratBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.ProbDetailsBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.StandBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.CDHitBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.BJStandBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.BonusBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NonSuitedProbDetailsLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.NonSuitedProbDetailsBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.DoubleLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.DoubleBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SurrenderLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.SurrenderBoxSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.CDSplitLabelSTab)
        Me.HandDetailsGroupSTab.Controls.Add(Me.CDSplitBoxSTab)
        Me.HandDetailsGroupSTab.Location = New System.Drawing.Point(8, 232)
        Me.HandDetailsGroupSTab.Name = "HandDetailsGroupSTab"
        Me.HandDetailsGroupSTab.Size = New System.Drawing.Size(816, 372)
        Me.HandDetailsGroupSTab.Text = "Hand Details"
        '
        'HandNameLabelSTab
        '
        Me.HandNameLabelSTab.Location = New System.Drawing.Point(8, 27)
        Me.HandNameLabelSTab.Name = "HandNameLabelSTab"
        Me.HandNameLabelSTab.Size = New System.Drawing.Size(52, 16)
        Me.HandNameLabelSTab.Text = "Hand:"
        '
        'HandNameBoxSTab
        '
        Me.HandNameBoxSTab.Location = New System.Drawing.Point(64, 24)
        Me.HandNameBoxSTab.Name = "HandNameBoxSTab"
        Me.HandNameBoxSTab.Size = New System.Drawing.Size(120, 20)
        Me.HandNameBoxSTab.ReadOnly = True
        Me.HandNameBoxSTab.TabStop = False
        '
        'TotalDetailsLabelSTab
        '
        Me.TotalDetailsLabelSTab.Location = New System.Drawing.Point(208, 27)
        Me.TotalDetailsLabelSTab.Name = "TotalDetailsLabelSTab"
        Me.TotalDetailsLabelSTab.Size = New System.Drawing.Size(52, 16)
        Me.TotalDetailsLabelSTab.Text = "Total:"
        '
        'TotalDetailsBoxSTab
        '
        Me.TotalDetailsBoxSTab.Location = New System.Drawing.Point(264, 24)
        Me.TotalDetailsBoxSTab.Name = "TotalDetailsBoxSTab"
        Me.TotalDetailsBoxSTab.Size = New System.Drawing.Size(40, 20)
        Me.TotalDetailsBoxSTab.ReadOnly = True
        Me.TotalDetailsBoxSTab.TabStop = False
        '
        'NCardsDetailsLabelSTab
        '
        Me.NCardsDetailsLabelSTab.Location = New System.Drawing.Point(328, 27)
        Me.NCardsDetailsLabelSTab.Name = "NCardsDetailsLabelSTab"
        Me.NCardsDetailsLabelSTab.Size = New System.Drawing.Size(52, 16)
        Me.NCardsDetailsLabelSTab.Text = "Cards:"
        '
        'NCardsDetailsBoxSTab
        '
        Me.NCardsDetailsBoxSTab.Location = New System.Drawing.Point(384, 24)
        Me.NCardsDetailsBoxSTab.Name = "NCardsDetailsBoxSTab"
        Me.NCardsDetailsBoxSTab.Size = New System.Drawing.Size(40, 20)
        Me.NCardsDetailsBoxSTab.ReadOnly = True
        Me.NCardsDetailsBoxSTab.TabStop = False
        '
        'UCDetailsLabelSTab
        '
        Me.UCDetailsLabelSTab.Location = New System.Drawing.Point(448, 27)
        Me.UCDetailsLabelSTab.Name = "UCDetailsLabelSTab"
        Me.UCDetailsLabelSTab.Size = New System.Drawing.Size(52, 16)
        Me.UCDetailsLabelSTab.Text = "Upcard:"
        '
        'UCDetailsBoxSTab
        '
        Me.UCDetailsBoxSTab.Location = New System.Drawing.Point(504, 24)
        Me.UCDetailsBoxSTab.Name = "UCDetailsBoxSTab"
        Me.UCDetailsBoxSTab.Size = New System.Drawing.Size(40, 20)
        Me.UCDetailsBoxSTab.ReadOnly = True
        Me.UCDetailsBoxSTab.TabStop = False
        '
        'SoftDetailsCheckSTab
        '
        Me.SoftDetailsCheckSTab.Location = New System.Drawing.Point(568, 24)
        Me.SoftDetailsCheckSTab.Name = "SoftDetailsCheckSTab"
        Me.SoftDetailsCheckSTab.Size = New System.Drawing.Size(64, 20)
        Me.SoftDetailsCheckSTab.UseVisualStyleBackColor = True
        Me.SoftDetailsCheckSTab.TabStop = False
        Me.SoftDetailsCheckSTab.AutoCheck = False
        Me.SoftDetailsCheckSTab.Text = "Soft"
        '
        'NetEVLabelSTab
        '
        Me.NetEVLabelSTab.Location = New System.Drawing.Point(8, 59)
        Me.NetEVLabelSTab.Name = "NetEVLabelSTab"
        Me.NetEVLabelSTab.Size = New System.Drawing.Size(80, 16)
        Me.NetEVLabelSTab.Text = "Net EV:"
        '
        'NetEVBoxSTab
        '
        Me.NetEVBoxSTab.Location = New System.Drawing.Point(92, 56)
        Me.NetEVBoxSTab.Name = "NetEVBoxSTab"
        Me.NetEVBoxSTab.Size = New System.Drawing.Size(120, 20)
        Me.NetEVBoxSTab.ReadOnly = True
        Me.NetEVBoxSTab.TabStop = False
        '
        'NetBJEVLabelSTab
        '
        Me.NetBJEVLabelSTab.Location = New System.Drawing.Point(224, 59)
        Me.NetBJEVLabelSTab.Name = "NetBJEVLabelSTab"
        Me.NetBJEVLabelSTab.Size = New System.Drawing.Size(80, 16)
        Me.NetBJEVLabelSTab.Text = "Net BJ EV:"
        '
        'NetBJEVBoxSTab
        '
        Me.NetBJEVBoxSTab.Location = New System.Drawing.Point(308, 56)
        Me.NetBJEVBoxSTab.Name = "NetBJEVBoxSTab"
        Me.NetBJEVBoxSTab.Size = New System.Drawing.Size(120, 20)
        Me.NetBJEVBoxSTab.ReadOnly = True
        Me.NetBJEVBoxSTab.TabStop = False
        '
        'AllHandsHeaderSTab
        '
        Me.AllHandsHeaderSTab.Location = New System.Drawing.Point(144, 96)
        Me.AllHandsHeaderSTab.Name = "AllHandsHeaderSTab"
        Me.AllHandsHeaderSTab.Size = New System.Drawing.Size(96, 16)
        Me.AllHandsHeaderSTab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.AllHandsHeaderSTab.Text = "All suits"
        '
        'SuitedHeader0STab
        '
        Me.SuitedHeader0STab.Location = New System.Drawing.Point(272, 96)
        Me.SuitedHeader0STab.Name = "SuitedHeader0STab"
        Me.SuitedHeader0STab.Size = New System.Drawing.Size(96, 16)
        Me.SuitedHeader0STab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SuitedHeader0STab.Text = "Spades"
        '
        'SuitedHeader1STab
        '
        Me.SuitedHeader1STab.Location = New System.Drawing.Point(400, 96)
        Me.SuitedHeader1STab.Name = "SuitedHeader1STab"
        Me.SuitedHeader1STab.Size = New System.Drawing.Size(96, 16)
        Me.SuitedHeader1STab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SuitedHeader1STab.Text = "Hearts"
        '
        'SuitedHeader2STab
        '
        Me.SuitedHeader2STab.Location = New System.Drawing.Point(528, 96)
        Me.SuitedHeader2STab.Name = "SuitedHeader2STab"
        Me.SuitedHeader2STab.Size = New System.Drawing.Size(96, 16)
        Me.SuitedHeader2STab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SuitedHeader2STab.Text = "Diamonds"
        '
        'SuitedHeader3STab
        '
        Me.SuitedHeader3STab.Location = New System.Drawing.Point(656, 96)
        Me.SuitedHeader3STab.Name = "SuitedHeader3STab"
        Me.SuitedHeader3STab.Size = New System.Drawing.Size(96, 16)
        Me.SuitedHeader3STab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SuitedHeader3STab.Text = "Clubs"
        '
        'SuitedRowLabel0STab
        '
        Me.SuitedRowLabel0STab.Location = New System.Drawing.Point(8, 123)
        Me.SuitedRowLabel0STab.Name = "SuitedRowLabel0STab"
        Me.SuitedRowLabel0STab.Size = New System.Drawing.Size(120, 16)
        Me.SuitedRowLabel0STab.Text = "Strategy:"
        '
        'SuitedRowLabel1STab
        '
        Me.SuitedRowLabel1STab.Location = New System.Drawing.Point(8, 151)
        Me.SuitedRowLabel1STab.Name = "SuitedRowLabel1STab"
        Me.SuitedRowLabel1STab.Size = New System.Drawing.Size(120, 16)
        Me.SuitedRowLabel1STab.Text = "Probability:"
        '
        'SuitedRowLabel2STab
        '
        Me.SuitedRowLabel2STab.Location = New System.Drawing.Point(8, 179)
        Me.SuitedRowLabel2STab.Name = "SuitedRowLabel2STab"
        Me.SuitedRowLabel2STab.Size = New System.Drawing.Size(120, 16)
        Me.SuitedRowLabel2STab.Text = "Stand EV:"
        '
        'SuitedRowLabel3STab
        '
        Me.SuitedRowLabel3STab.Location = New System.Drawing.Point(8, 207)
        Me.SuitedRowLabel3STab.Name = "SuitedRowLabel3STab"
        Me.SuitedRowLabel3STab.Size = New System.Drawing.Size(120, 16)
        Me.SuitedRowLabel3STab.Text = "Hit EV:"
        '
        'SuitedRowLabel4STab
        '
        Me.SuitedRowLabel4STab.Location = New System.Drawing.Point(8, 235)
        Me.SuitedRowLabel4STab.Name = "SuitedRowLabel4STab"
        Me.SuitedRowLabel4STab.Size = New System.Drawing.Size(120, 16)
        Me.SuitedRowLabel4STab.Text = "BJ EV:"
        '
        'SuitedRowLabel5STab
        '
        Me.SuitedRowLabel5STab.Location = New System.Drawing.Point(8, 263)
        Me.SuitedRowLabel5STab.Name = "SuitedRowLabel5STab"
        Me.SuitedRowLabel5STab.Size = New System.Drawing.Size(120, 16)
        Me.SuitedRowLabel5STab.Text = "Bonus EV:"
        '
        'CDStratBoxSTab
        '
        Me.CDStratBoxSTab.Location = New System.Drawing.Point(172, 120)
        Me.CDStratBoxSTab.Name = "CDStratBoxSTab"
        Me.CDStratBoxSTab.Size = New System.Drawing.Size(40, 20)
        Me.CDStratBoxSTab.ReadOnly = True
        Me.CDStratBoxSTab.TabStop = False
        '
        'ProbDetailsBoxSTab
        '
        Me.ProbDetailsBoxSTab.Location = New System.Drawing.Point(144, 148)
        Me.ProbDetailsBoxSTab.Name = "ProbDetailsBoxSTab"
        Me.ProbDetailsBoxSTab.Size = New System.Drawing.Size(96, 20)
        Me.ProbDetailsBoxSTab.ReadOnly = True
        Me.ProbDetailsBoxSTab.TabStop = False
        '
        'StandBoxSTab
        '
        Me.StandBoxSTab.Location = New System.Drawing.Point(144, 176)
        Me.StandBoxSTab.Name = "StandBoxSTab"
        Me.StandBoxSTab.Size = New System.Drawing.Size(96, 20)
        Me.StandBoxSTab.ReadOnly = True
        Me.StandBoxSTab.TabStop = False
        '
        'CDHitBoxSTab
        '
        Me.CDHitBoxSTab.Location = New System.Drawing.Point(144, 204)
        Me.CDHitBoxSTab.Name = "CDHitBoxSTab"
        Me.CDHitBoxSTab.Size = New System.Drawing.Size(96, 20)
        Me.CDHitBoxSTab.ReadOnly = True
        Me.CDHitBoxSTab.TabStop = False
        '
        'BJStandBoxSTab
        '
        Me.BJStandBoxSTab.Location = New System.Drawing.Point(144, 232)
        Me.BJStandBoxSTab.Name = "BJStandBoxSTab"
        Me.BJStandBoxSTab.Size = New System.Drawing.Size(96, 20)
        Me.BJStandBoxSTab.ReadOnly = True
        Me.BJStandBoxSTab.TabStop = False
        '
        'BonusBoxSTab
        '
        Me.BonusBoxSTab.Location = New System.Drawing.Point(144, 260)
        Me.BonusBoxSTab.Name = "BonusBoxSTab"
        Me.BonusBoxSTab.Size = New System.Drawing.Size(96, 20)
        Me.BonusBoxSTab.ReadOnly = True
        Me.BonusBoxSTab.TabStop = False
        '
        'NonSuitedProbDetailsLabelSTab
        '
        Me.NonSuitedProbDetailsLabelSTab.Location = New System.Drawing.Point(8, 303)
        Me.NonSuitedProbDetailsLabelSTab.Name = "NonSuitedProbDetailsLabelSTab"
        Me.NonSuitedProbDetailsLabelSTab.Size = New System.Drawing.Size(100, 16)
        Me.NonSuitedProbDetailsLabelSTab.Text = "Non-suited prob:"
        '
        'NonSuitedProbDetailsBoxSTab
        '
        Me.NonSuitedProbDetailsBoxSTab.Location = New System.Drawing.Point(112, 300)
        Me.NonSuitedProbDetailsBoxSTab.Name = "NonSuitedProbDetailsBoxSTab"
        Me.NonSuitedProbDetailsBoxSTab.Size = New System.Drawing.Size(88, 20)
        Me.NonSuitedProbDetailsBoxSTab.ReadOnly = True
        Me.NonSuitedProbDetailsBoxSTab.TabStop = False
        '
        'DoubleLabelSTab
        '
        Me.DoubleLabelSTab.Location = New System.Drawing.Point(208, 303)
        Me.DoubleLabelSTab.Name = "DoubleLabelSTab"
        Me.DoubleLabelSTab.Size = New System.Drawing.Size(100, 16)
        Me.DoubleLabelSTab.Text = "Double EV:"
        '
        'DoubleBoxSTab
        '
        Me.DoubleBoxSTab.Location = New System.Drawing.Point(312, 300)
        Me.DoubleBoxSTab.Name = "DoubleBoxSTab"
        Me.DoubleBoxSTab.Size = New System.Drawing.Size(88, 20)
        Me.DoubleBoxSTab.ReadOnly = True
        Me.DoubleBoxSTab.TabStop = False
        '
        'SurrenderLabelSTab
        '
        Me.SurrenderLabelSTab.Location = New System.Drawing.Point(408, 303)
        Me.SurrenderLabelSTab.Name = "SurrenderLabelSTab"
        Me.SurrenderLabelSTab.Size = New System.Drawing.Size(100, 16)
        Me.SurrenderLabelSTab.Text = "Surrender EV:"
        '
        'SurrenderBoxSTab
        '
        Me.SurrenderBoxSTab.Location = New System.Drawing.Point(512, 300)
        Me.SurrenderBoxSTab.Name = "SurrenderBoxSTab"
        Me.SurrenderBoxSTab.Size = New System.Drawing.Size(88, 20)
        Me.SurrenderBoxSTab.ReadOnly = True
        Me.SurrenderBoxSTab.TabStop = False
        '
        'CDSplitLabelSTab
        '
        Me.CDSplitLabelSTab.Location = New System.Drawing.Point(608, 303)
        Me.CDSplitLabelSTab.Name = "CDSplitLabelSTab"
        Me.CDSplitLabelSTab.Size = New System.Drawing.Size(100, 16)
        Me.CDSplitLabelSTab.Text = "Split EV:"
        '
        'CDSplitBoxSTab
        '
        Me.CDSplitBoxSTab.Location = New System.Drawing.Point(712, 300)
        Me.CDSplitBoxSTab.Name = "CDSplitBoxSTab"
        Me.CDSplitBoxSTab.Size = New System.Drawing.Size(88, 20)
        Me.CDSplitBoxSTab.ReadOnly = True
        Me.CDSplitBoxSTab.TabStop = False
        '
        'TotalLabelHATab
        '
        Me.TotalLabelHATab.Location = New System.Drawing.Point(8, 11)
        Me.TotalLabelHATab.Name = "TotalLabelHATab"
        Me.TotalLabelHATab.Size = New System.Drawing.Size(64, 16)
        Me.TotalLabelHATab.Text = "Total:"
        '
        'TotalComboBoxHATab
        '
        Me.TotalComboBoxHATab.Location = New System.Drawing.Point(76, 8)
        Me.TotalComboBoxHATab.Name = "TotalComboBoxHATab"
        Me.TotalComboBoxHATab.Size = New System.Drawing.Size(64, 21)
        Me.TotalComboBoxHATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TotalComboBoxHATab.Items.AddRange(New Object() {"All", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        '
        'SoftLabelHATab
        '
        Me.SoftLabelHATab.Location = New System.Drawing.Point(8, 39)
        Me.SoftLabelHATab.Name = "SoftLabelHATab"
        Me.SoftLabelHATab.Size = New System.Drawing.Size(64, 16)
        Me.SoftLabelHATab.Text = "Type:"
        '
        'EitherCheckHATab
        '
        Me.EitherCheckHATab.Location = New System.Drawing.Point(76, 36)
        Me.EitherCheckHATab.Name = "EitherCheckHATab"
        Me.EitherCheckHATab.Size = New System.Drawing.Size(64, 20)
        Me.EitherCheckHATab.UseVisualStyleBackColor = True
        Me.EitherCheckHATab.Text = "Either"
        '
        'HardOnlyCheckHATab
        '
        Me.HardOnlyCheckHATab.Location = New System.Drawing.Point(144, 36)
        Me.HardOnlyCheckHATab.Name = "HardOnlyCheckHATab"
        Me.HardOnlyCheckHATab.Size = New System.Drawing.Size(64, 20)
        Me.HardOnlyCheckHATab.UseVisualStyleBackColor = True
        Me.HardOnlyCheckHATab.Text = "Hard"
        '
        'SoftOnlyCheckHATab
        '
        Me.SoftOnlyCheckHATab.Location = New System.Drawing.Point(212, 36)
        Me.SoftOnlyCheckHATab.Name = "SoftOnlyCheckHATab"
        Me.SoftOnlyCheckHATab.Size = New System.Drawing.Size(64, 20)
        Me.SoftOnlyCheckHATab.UseVisualStyleBackColor = True
        Me.SoftOnlyCheckHATab.Text = "Soft"
        '
        'NCardLabelHATab
        '
        Me.NCardLabelHATab.Location = New System.Drawing.Point(8, 67)
        Me.NCardLabelHATab.Name = "NCardLabelHATab"
        Me.NCardLabelHATab.Size = New System.Drawing.Size(64, 16)
        Me.NCardLabelHATab.Text = "Cards:"
        '
        'NCardsComboBoxHATab
        '
        Me.NCardsComboBoxHATab.Location = New System.Drawing.Point(76, 64)
        Me.NCardsComboBoxHATab.Name = "NCardsComboBoxHATab"
        Me.NCardsComboBoxHATab.Size = New System.Drawing.Size(64, 21)
        Me.NCardsComboBoxHATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NCardsComboBoxHATab.Items.AddRange(New Object() {"All", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        '
        'OrMoreCheckHATab
        '
        Me.OrMoreCheckHATab.Location = New System.Drawing.Point(144, 64)
        Me.OrMoreCheckHATab.Name = "OrMoreCheckHATab"
        Me.OrMoreCheckHATab.Size = New System.Drawing.Size(72, 20)
        Me.OrMoreCheckHATab.UseVisualStyleBackColor = True
        Me.OrMoreCheckHATab.Text = "or more"
        '
        'OrLessCheckHATab
        '
        Me.OrLessCheckHATab.Location = New System.Drawing.Point(216, 64)
        Me.OrLessCheckHATab.Name = "OrLessCheckHATab"
        Me.OrLessCheckHATab.Size = New System.Drawing.Size(72, 20)
        Me.OrLessCheckHATab.UseVisualStyleBackColor = True
        Me.OrLessCheckHATab.Text = "or less"
        '
        'HandLabelHATab
        '
        Me.HandLabelHATab.Location = New System.Drawing.Point(8, 95)
        Me.HandLabelHATab.Name = "HandLabelHATab"
        Me.HandLabelHATab.Size = New System.Drawing.Size(64, 16)
        Me.HandLabelHATab.Text = "Hand:"
        '
        'HandBoxHATab
        '
        Me.HandBoxHATab.Location = New System.Drawing.Point(76, 92)
        Me.HandBoxHATab.Name = "HandBoxHATab"
        Me.HandBoxHATab.Size = New System.Drawing.Size(100, 20)
        '
        'ExactMatchCheckHATab
        '
        Me.ExactMatchCheckHATab.Location = New System.Drawing.Point(184, 92)
        Me.ExactMatchCheckHATab.Name = "ExactMatchCheckHATab"
        Me.ExactMatchCheckHATab.Size = New System.Drawing.Size(100, 20)
        Me.ExactMatchCheckHATab.UseVisualStyleBackColor = True
        Me.ExactMatchCheckHATab.Text = "Exact match"
        '
        'UCLabelHATab
        '
        Me.UCLabelHATab.Location = New System.Drawing.Point(8, 123)
        Me.UCLabelHATab.Name = "UCLabelHATab"
        Me.UCLabelHATab.Size = New System.Drawing.Size(64, 16)
        Me.UCLabelHATab.Text = "Upcard:"
        '
        'UCComboBoxHATab
        '
        Me.UCComboBoxHATab.Location = New System.Drawing.Point(76, 120)
        Me.UCComboBoxHATab.Name = "UCComboBoxHATab"
        Me.UCComboBoxHATab.Size = New System.Drawing.Size(64, 21)
        Me.UCComboBoxHATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UCComboBoxHATab.Items.AddRange(New Object() {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"})
        '
        'HandListLabelHATab
        '
        Me.HandListLabelHATab.Location = New System.Drawing.Point(8, 155)
        Me.HandListLabelHATab.Name = "HandListLabelHATab"
        Me.HandListLabelHATab.Size = New System.Drawing.Size(120, 16)
        Me.HandListLabelHATab.Text = "Hands:"
        '
        'HandListBoxHATab
        '
        Me.HandListBoxHATab.Location = New System.Drawing.Point(8, 172)
        Me.HandListBoxHATab.Name = "HandListBoxHATab"
        Me.HandListBoxHATab.Size = New System.Drawing.Size(200, 420)
        '
        'ListSizeLabelHATab
        '
        Me.ListSizeLabelHATab.Location = New System.Drawing.Point(216, 175)
        Me.ListSizeLabelHATab.Name = "ListSizeLabelHATab"
        Me.ListSizeLabelHATab.Size = New System.Drawing.Size(48, 16)
        Me.ListSizeLabelHATab.Text = "Count:"
        '
        'ListSizeBoxHATab
        '
        Me.ListSizeBoxHATab.Location = New System.Drawing.Point(268, 172)
        Me.ListSizeBoxHATab.Name = "ListSizeBoxHATab"
        Me.ListSizeBoxHATab.Size = New System.Drawing.Size(48, 20)
        Me.ListSizeBoxHATab.ReadOnly = True
        Me.ListSizeBoxHATab.TabStop = False
        '
        'HandNameLabelHATab
        '
        Me.HandNameLabelHATab.Location = New System.Drawing.Point(336, 11)
        Me.HandNameLabelHATab.Name = "HandNameLabelHATab"
        Me.HandNameLabelHATab.Size = New System.Drawing.Size(80, 16)
        Me.HandNameLabelHATab.Text = "Hand:"
        '
        'HandNameBoxHATab
        '
        Me.HandNameBoxHATab.Location = New System.Drawing.Point(420, 8)
        Me.HandNameBoxHATab.Name = "HandNameBoxHATab"
        Me.HandNameBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.HandNameBoxHATab.ReadOnly = True
        Me.HandNameBoxHATab.TabStop = False
        '
        'TotalDetailsLabelHATab
        '
        Me.TotalDetailsLabelHATab.Location = New System.Drawing.Point(336, 39)
        Me.TotalDetailsLabelHATab.Name = "TotalDetailsLabelHATab"
        Me.TotalDetailsLabelHATab.Size = New System.Drawing.Size(80, 16)
        Me.TotalDetailsLabelHATab.Text = "Total:"
        '
        'TotalDetailsBoxHATab
        '
        Me.TotalDetailsBoxHATab.Location = New System.Drawing.Point(420, 36)
        Me.TotalDetailsBoxHATab.Name = "TotalDetailsBoxHATab"
        Me.TotalDetailsBoxHATab.Size = New System.Drawing.Size(48, 20)
        Me.TotalDetailsBoxHATab.ReadOnly = True
        Me.TotalDetailsBoxHATab.TabStop = False
        '
        'NCardsDetailsLabelHATab
        '
        Me.NCardsDetailsLabelHATab.Location = New System.Drawing.Point(336, 67)
        Me.NCardsDetailsLabelHATab.Name = "NCardsDetailsLabelHATab"
        Me.NCardsDetailsLabelHATab.Size = New System.Drawing.Size(80, 16)
        Me.NCardsDetailsLabelHATab.Text = "Cards:"
        '
        'NCardsDetailsBoxHATab
        '
        Me.NCardsDetailsBoxHATab.Location = New System.Drawing.Point(420, 64)
        Me.NCardsDetailsBoxHATab.Name = "NCardsDetailsBoxHATab"
        Me.NCardsDetailsBoxHATab.Size = New System.Drawing.Size(48, 20)
        Me.NCardsDetailsBoxHATab.ReadOnly = True
        Me.NCardsDetailsBoxHATab.TabStop = False
        '
        'UCDetailsLabelHATab
        '
        Me.UCDetailsLabelHATab.Location = New System.Drawing.Point(336, 95)
        Me.UCDetailsLabelHATab.Name = "UCDetailsLabelHATab"
        Me.UCDetailsLabelHATab.Size = New System.Drawing.Size(80, 16)
        Me.UCDetailsLabelHATab.Text = "Upcard:"
        '
        'UCDetailsBoxHATab
        '
        Me.UCDetailsBoxHATab.Location = New System.Drawing.Point(420, 92)
        Me.UCDetailsBoxHATab.Name = "UCDetailsBoxHATab"
        Me.UCDetailsBoxHATab.Size = New System.Drawing.Size(48, 20)
        Me.UCDetailsBoxHATab.ReadOnly = True
        Me.UCDetailsBoxHATab.TabStop = False
        '
        'ProbLabelHATab
        '
        Me.ProbLabelHATab.Location = New System.Drawing.Point(336, 123)
        Me.ProbLabelHATab.Name = "ProbLabelHATab"
        Me.ProbLabelHATab.Size = New System.Drawing.Size(80, 16)
        Me.ProbLabelHATab.Text = "Probability:"
        '
        'ProbBoxHATab
        '
        Me.ProbBoxHATab.Location = New System.Drawing.Point(420, 120)
        Me.ProbBoxHATab.Name = "ProbBoxHATab"
        Me.ProbBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.ProbBoxHATab.ReadOnly = True
        Me.ProbBoxHATab.TabStop = False
        '
        'SoftDetailsCheckHATab
        '
        Me.SoftDetailsCheckHATab.Location = New System.Drawing.Point(480, 36)
        Me.SoftDetailsCheckHATab.Name = "SoftDetailsCheckHATab"
        Me.SoftDetailsCheckHATab.Size = New System.Drawing.Size(64, 20)
        Me.SoftDetailsCheckHATab.UseVisualStyleBackColor = True
        Me.SoftDetailsCheckHATab.TabStop = False
        Me.SoftDetailsCheckHATab.AutoCheck = False
        Me.SoftDetailsCheckHATab.Text = "Soft"
        '
        'StandLabelHATab
        '
        Me.StandLabelHATab.Location = New System.Drawing.Point(336, 163)
        Me.StandLabelHATab.Name = "StandLabelHATab"
        Me.StandLabelHATab.Size = New System.Drawing.Size(84, 16)
        Me.StandLabelHATab.Text = "Stand EV:"
        '
        'StandBoxHATab
        '
        Me.StandBoxHATab.Location = New System.Drawing.Point(420, 160)
        Me.StandBoxHATab.Name = "StandBoxHATab"
        Me.StandBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.StandBoxHATab.ReadOnly = True
        Me.StandBoxHATab.TabStop = False
        '
        'DoubleLabelHATab
        '
        Me.DoubleLabelHATab.Location = New System.Drawing.Point(336, 191)
        Me.DoubleLabelHATab.Name = "DoubleLabelHATab"
        Me.DoubleLabelHATab.Size = New System.Drawing.Size(84, 16)
        Me.DoubleLabelHATab.Text = "Double EV:"
        '
        'DoubleBoxHATab
        '
        Me.DoubleBoxHATab.Location = New System.Drawing.Point(420, 188)
        Me.DoubleBoxHATab.Name = "DoubleBoxHATab"
        Me.DoubleBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.DoubleBoxHATab.ReadOnly = True
        Me.DoubleBoxHATab.TabStop = False
        '
        'SurrenderLabelHATab
        '
        Me.SurrenderLabelHATab.Location = New System.Drawing.Point(336, 219)
        Me.SurrenderLabelHATab.Name = "SurrenderLabelHATab"
        Me.SurrenderLabelHATab.Size = New System.Drawing.Size(84, 16)
        Me.SurrenderLabelHATab.Text = "Surrender EV:"
        '
        'SurrenderBoxHATab
        '
        Me.SurrenderBoxHATab.Location = New System.Drawing.Point(420, 216)
        Me.SurrenderBoxHATab.Name = "SurrenderBoxHATab"
        Me.SurrenderBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.SurrenderBoxHATab.ReadOnly = True
        Me.SurrenderBoxHATab.TabStop = False
        '
        'BJStandLabelHATab
        '
        Me.BJStandLabelHATab.Location = New System.Drawing.Point(336, 247)
        Me.BJStandLabelHATab.Name = "BJStandLabelHATab"
        Me.BJStandLabelHATab.Size = New System.Drawing.Size(84, 16)
        Me.BJStandLabelHATab.Text = "BJ Stand EV:"
        '
        'BJStandBoxHATab
        '
        Me.BJStandBoxHATab.Location = New System.Drawing.Point(420, 244)
        Me.BJStandBoxHATab.Name = "BJStandBoxHATab"
        Me.BJStandBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.BJStandBoxHATab.ReadOnly = True
        Me.BJStandBoxHATab.TabStop = False
        '
        'BonusLabelHATab
        '
        Me.BonusLabelHATab.Location = New System.Drawing.Point(336, 275)
        Me.BonusLabelHATab.Name = "BonusLabelHATab"
        Me.BonusLabelHATab.Size = New System.Drawing.Size(84, 16)
        Me.BonusLabelHATab.Text = "Bonus EV:"
        '
        'BonusBoxHATab
        '
        Me.BonusBoxHATab.Location = New System.Drawing.Point(420, 272)
        Me.BonusBoxHATab.Name = "BonusBoxHATab"
        Me.BonusBoxHATab.Size = New System.Drawing.Size(160, 20)
        Me.BonusBoxHATab.ReadOnly = True
        Me.BonusBoxHATab.TabStop = False
        '
        'StratHeader0HATab
        '
        Me.StratHeader0HATab.Location = New System.Drawing.Point(400, 312)
        Me.StratHeader0HATab.Name = "StratHeader0HATab"
        Me.StratHeader0HATab.Size = New System.Drawing.Size(48, 16)
        Me.StratHeader0HATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.StratHeader0HATab.Text = "Strategy"
        '
        'StratHeader1HATab
        '
        Me.StratHeader1HATab.Location = New System.Drawing.Point(448, 312)
        Me.StratHeader1HATab.Name = "StratHeader1HATab"
        Me.StratHeader1HATab.Size = New System.Drawing.Size(96, 16)
        Me.StratHeader1HATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.StratHeader1HATab.Text = "Multiplier"
        '
        'StratHeader2HATab
        '
        Me.StratHeader2HATab.Location = New System.Drawing.Point(552, 312)
        Me.StratHeader2HATab.Name = "StratHeader2HATab"
        Me.StratHeader2HATab.Size = New System.Drawing.Size(120, 16)
        Me.StratHeader2HATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.StratHeader2HATab.Text = "Hit EV"
        '
        'StratHeader3HATab
        '
        Me.StratHeader3HATab.Location = New System.Drawing.Point(680, 312)
        Me.StratHeader3HATab.Name = "StratHeader3HATab"
        Me.StratHeader3HATab.Size = New System.Drawing.Size(120, 16)
        Me.StratHeader3HATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.StratHeader3HATab.Text = "Split EV"
        '
        'TDRowLabelHATab
        '
        Me.TDRowLabelHATab.Location = New System.Drawing.Point(336, 335)
        Me.TDRowLabelHATab.Name = "TDRowLabelHATab"
        Me.TDRowLabelHATab.Size = New System.Drawing.Size(60, 16)
        Me.TDRowLabelHATab.Text = "TD:"
        '
        'TDStratBoxHATab
        '
        Me.TDStratBoxHATab.Location = New System.Drawing.Point(404, 332)
        Me.TDStratBoxHATab.Name = "TDStratBoxHATab"
        Me.TDStratBoxHATab.Size = New System.Drawing.Size(40, 20)
        Me.TDStratBoxHATab.ReadOnly = True
        Me.TDStratBoxHATab.TabStop = False
        '
        'TDMultiplierBoxHATab
        '
        Me.TDMultiplierBoxHATab.Location = New System.Drawing.Point(448, 332)
        Me.TDMultiplierBoxHATab.Name = "TDMultiplierBoxHATab"
        Me.TDMultiplierBoxHATab.Size = New System.Drawing.Size(96, 20)
        Me.TDMultiplierBoxHATab.ReadOnly = True
        Me.TDMultiplierBoxHATab.TabStop = False
        '
        'TDHitBoxHATab
        '
        Me.TDHitBoxHATab.Location = New System.Drawing.Point(552, 332)
        Me.TDHitBoxHATab.Name = "TDHitBoxHATab"
        Me.TDHitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.TDHitBoxHATab.ReadOnly = True
        Me.TDHitBoxHATab.TabStop = False
        '
        'TDSplitBoxHATab
        '
        Me.TDSplitBoxHATab.Location = New System.Drawing.Point(680, 332)
        Me.TDSplitBoxHATab.Name = "TDSplitBoxHATab"
        Me.TDSplitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.TDSplitBoxHATab.ReadOnly = True
        Me.TDSplitBoxHATab.TabStop = False
        '
        'TCRowLabelHATab
        '
        Me.TCRowLabelHATab.Location = New System.Drawing.Point(336, 363)
        Me.TCRowLabelHATab.Name = "TCRowLabelHATab"
        Me.TCRowLabelHATab.Size = New System.Drawing.Size(60, 16)
        Me.TCRowLabelHATab.Text = "2C:"
        '
        'TCStratBoxHATab
        '
        Me.TCStratBoxHATab.Location = New System.Drawing.Point(404, 360)
        Me.TCStratBoxHATab.Name = "TCStratBoxHATab"
        Me.TCStratBoxHATab.Size = New System.Drawing.Size(40, 20)
        Me.TCStratBoxHATab.ReadOnly = True
        Me.TCStratBoxHATab.TabStop = False
        '
        'TCMultiplierBoxHATab
        '
        Me.TCMultiplierBoxHATab.Location = New System.Drawing.Point(448, 360)
        Me.TCMultiplierBoxHATab.Name = "TCMultiplierBoxHATab"
        Me.TCMultiplierBoxHATab.Size = New System.Drawing.Size(96, 20)
        Me.TCMultiplierBoxHATab.ReadOnly = True
        Me.TCMultiplierBoxHATab.TabStop = False
        '
        'TCHitBoxHATab
        '
        Me.TCHitBoxHATab.Location = New System.Drawing.Point(552, 360)
        Me.TCHitBoxHATab.Name = "TCHitBoxHATab"
        Me.TCHitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.TCHitBoxHATab.ReadOnly = True
        Me.TCHitBoxHATab.TabStop = False
        '
        'TCSplitBoxHATab
        '
        Me.TCSplitBoxHATab.Location = New System.Drawing.Point(680, 360)
        Me.TCSplitBoxHATab.Name = "TCSplitBoxHATab"
        Me.TCSplitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.TCSplitBoxHATab.ReadOnly = True
        Me.TCSplitBoxHATab.TabStop = False
        '
        'CDRowLabelHATab
        '
        Me.CDRowLabelHATab.Location = New System.Drawing.Point(336, 391)
        Me.CDRowLabelHATab.Name = "CDRowLabelHATab"
        Me.CDRowLabelHATab.Size = New System.Drawing.Size(60, 16)
        Me.CDRowLabelHATab.Text = "CD:"
        '
        'CDStratBoxHATab
        '
        Me.CDStratBoxHATab.Location = New System.Drawing.Point(404, 388)
        Me.CDStratBoxHATab.Name = "CDStratBoxHATab"
        Me.CDStratBoxHATab.Size = New System.Drawing.Size(40, 20)
        Me.CDStratBoxHATab.ReadOnly = True
        Me.CDStratBoxHATab.TabStop = False
        '
        'CDMultiplierBoxHATab
        '
        Me.CDMultiplierBoxHATab.Location = New System.Drawing.Point(448, 388)
        Me.CDMultiplierBoxHATab.Name = "CDMultiplierBoxHATab"
        Me.CDMultiplierBoxHATab.Size = New System.Drawing.Size(96, 20)
        Me.CDMultiplierBoxHATab.ReadOnly = True
        Me.CDMultiplierBoxHATab.TabStop = False
        '
        'CDHitBoxHATab
        '
        Me.CDHitBoxHATab.Location = New System.Drawing.Point(552, 388)
        Me.CDHitBoxHATab.Name = "CDHitBoxHATab"
        Me.CDHitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.CDHitBoxHATab.ReadOnly = True
        Me.CDHitBoxHATab.TabStop = False
        '
        'CDSplitBoxHATab
        '
        Me.CDSplitBoxHATab.Location = New System.Drawing.Point(680, 388)
        Me.CDSplitBoxHATab.Name = "CDSplitBoxHATab"
        Me.CDSplitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.CDSplitBoxHATab.ReadOnly = True
        Me.CDSplitBoxHATab.TabStop = False
        '
        'ForcedRowLabelHATab
        '
        Me.ForcedRowLabelHATab.Location = New System.Drawing.Point(336, 419)
        Me.ForcedRowLabelHATab.Name = "ForcedRowLabelHATab"
        Me.ForcedRowLabelHATab.Size = New System.Drawing.Size(60, 16)
        Me.ForcedRowLabelHATab.Text = "Forced:"
        '
        'ForcedStratBoxHATab
        '
        Me.ForcedStratBoxHATab.Location = New System.Drawing.Point(404, 416)
        Me.ForcedStratBoxHATab.Name = "ForcedStratBoxHATab"
        Me.ForcedStratBoxHATab.Size = New System.Drawing.Size(40, 20)
        Me.ForcedStratBoxHATab.ReadOnly = True
        Me.ForcedStratBoxHATab.TabStop = False
        '
        'ForcedMultiplierBoxHATab
        '
        Me.ForcedMultiplierBoxHATab.Location = New System.Drawing.Point(448, 416)
        Me.ForcedMultiplierBoxHATab.Name = "ForcedMultiplierBoxHATab"
        Me.ForcedMultiplierBoxHATab.Size = New System.Drawing.Size(96, 20)
        Me.ForcedMultiplierBoxHATab.ReadOnly = True
        Me.ForcedMultiplierBoxHATab.TabStop = False
        '
        'ForcedHitBoxHATab
        '
        Me.ForcedHitBoxHATab.Location = New System.Drawing.Point(552, 416)
        Me.ForcedHitBoxHATab.Name = "ForcedHitBoxHATab"
        Me.ForcedHitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.ForcedHitBoxHATab.ReadOnly = True
        Me.ForcedHitBoxHATab.TabStop = False
        '
        'ForcedSplitBoxHATab
        '
        Me.ForcedSplitBoxHATab.Location = New System.Drawing.Point(680, 416)
        Me.ForcedSplitBoxHATab.Name = "ForcedSplitBoxHATab"
        Me.ForcedSplitBoxHATab.Size = New System.Drawing.Size(120, 20)
        Me.ForcedSplitBoxHATab.ReadOnly = True
        Me.ForcedSplitBoxHATab.TabStop = False
        '
        'ForcedPreCheckBoxHATab
        '
        Me.ForcedPreCheckBoxHATab.Location = New System.Drawing.Point(404, 448)
        Me.ForcedPreCheckBoxHATab.Name = "ForcedPreCheckBoxHATab"
        Me.ForcedPreCheckBoxHATab.Size = New System.Drawing.Size(140, 20)
        Me.ForcedPreCheckBoxHATab.UseVisualStyleBackColor = True
        Me.ForcedPreCheckBoxHATab.TabStop = False
        Me.ForcedPreCheckBoxHATab.AutoCheck = False
        Me.ForcedPreCheckBoxHATab.Text = "Forced pre-split"
        '
        'ForcedPostCheckBoxHATab
        '
        Me.ForcedPostCheckBoxHATab.Location = New System.Drawing.Point(552, 448)
        Me.ForcedPostCheckBoxHATab.Name = "ForcedPostCheckBoxHATab"
        Me.ForcedPostCheckBoxHATab.Size = New System.Drawing.Size(140, 20)
        Me.ForcedPostCheckBoxHATab.UseVisualStyleBackColor = True
        Me.ForcedPostCheckBoxHATab.TabStop = False
        Me.ForcedPostCheckBoxHATab.AutoCheck = False
        Me.ForcedPostCheckBoxHATab.Text = "Forced post-split"
        '
        'TotalLabelHSATab
        '
        Me.TotalLabelHSATab.Location = New System.Drawing.Point(8, 11)
        Me.TotalLabelHSATab.Name = "TotalLabelHSATab"
        Me.TotalLabelHSATab.Size = New System.Drawing.Size(64, 16)
        Me.TotalLabelHSATab.Text = "Total:"
        '
        'TotalComboBoxHSATab
        '
        Me.TotalComboBoxHSATab.Location = New System.Drawing.Point(76, 8)
        Me.TotalComboBoxHSATab.Name = "TotalComboBoxHSATab"
        Me.TotalComboBoxHSATab.Size = New System.Drawing.Size(64, 21)
        Me.TotalComboBoxHSATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TotalComboBoxHSATab.Items.AddRange(New Object() {"4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        '
        'SoftCheckHSATab
        '
        Me.SoftCheckHSATab.Location = New System.Drawing.Point(152, 8)
        Me.SoftCheckHSATab.Name = "SoftCheckHSATab"
        Me.SoftCheckHSATab.Size = New System.Drawing.Size(64, 20)
        Me.SoftCheckHSATab.UseVisualStyleBackColor = True
        Me.SoftCheckHSATab.Text = "Soft"
        '
        'UCLabelHSATab
        '
        Me.UCLabelHSATab.Location = New System.Drawing.Point(8, 39)
        Me.UCLabelHSATab.Name = "UCLabelHSATab"
        Me.UCLabelHSATab.Size = New System.Drawing.Size(64, 16)
        Me.UCLabelHSATab.Text = "Upcard:"
        '
        'UCComboBoxHSATab
        '
        Me.UCComboBoxHSATab.Location = New System.Drawing.Point(76, 36)
        Me.UCComboBoxHSATab.Name = "UCComboBoxHSATab"
        Me.UCComboBoxHSATab.Size = New System.Drawing.Size(64, 21)
        Me.UCComboBoxHSATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UCComboBoxHSATab.Items.AddRange(New Object() {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"})
        '
        'OrMoreCheckHSATab
        '
        Me.OrMoreCheckHSATab.Location = New System.Drawing.Point(8, 64)
        Me.OrMoreCheckHSATab.Name = "OrMoreCheckHSATab"
        Me.OrMoreCheckHSATab.Size = New System.Drawing.Size(80, 20)
        Me.OrMoreCheckHSATab.UseVisualStyleBackColor = True
        Me.OrMoreCheckHSATab.Text = "or more"
        '
        'OrLessCheckHSATab
        '
        Me.OrLessCheckHSATab.Location = New System.Drawing.Point(96, 64)
        Me.OrLessCheckHSATab.Name = "OrLessCheckHSATab"
        Me.OrLessCheckHSATab.Size = New System.Drawing.Size(80, 20)
        Me.OrLessCheckHSATab.UseVisualStyleBackColor = True
        Me.OrLessCheckHSATab.Text = "or less"
        '
        'HandUsedCheckHSATab
        '
        Me.HandUsedCheckHSATab.Location = New System.Drawing.Point(8, 92)
        Me.HandUsedCheckHSATab.Name = "HandUsedCheckHSATab"
        Me.HandUsedCheckHSATab.Size = New System.Drawing.Size(200, 20)
        Me.HandUsedCheckHSATab.UseVisualStyleBackColor = True
        Me.HandUsedCheckHSATab.Text = "Only hands the strategy uses"
        '
        'StratGroupHSATab
        '
        Me.StratGroupHSATab.Controls.Add(Me.TDButtonHSATab)
        Me.StratGroupHSATab.Controls.Add(Me.TCButtonHSATab)
        Me.StratGroupHSATab.Controls.Add(Me.CDButtonHSATab)
        Me.StratGroupHSATab.Controls.Add(Me.ForcedButtonHSATab)
        Me.StratGroupHSATab.Location = New System.Drawing.Point(320, 8)
        Me.StratGroupHSATab.Name = "StratGroupHSATab"
        Me.StratGroupHSATab.Size = New System.Drawing.Size(200, 120)
        Me.StratGroupHSATab.Text = "Strategy"
        '
        'TDButtonHSATab
        '
        Me.TDButtonHSATab.Location = New System.Drawing.Point(12, 18)
        Me.TDButtonHSATab.Name = "TDButtonHSATab"
        Me.TDButtonHSATab.Size = New System.Drawing.Size(180, 24)
        Me.TDButtonHSATab.UseVisualStyleBackColor = True
        Me.TDButtonHSATab.Text = "Total dependent"
        '
        'TCButtonHSATab
        '
        Me.TCButtonHSATab.Location = New System.Drawing.Point(12, 42)
        Me.TCButtonHSATab.Name = "TCButtonHSATab"
        Me.TCButtonHSATab.Size = New System.Drawing.Size(180, 24)
        Me.TCButtonHSATab.UseVisualStyleBackColor = True
        Me.TCButtonHSATab.Text = "2-card"
        '
        'CDButtonHSATab
        '
        Me.CDButtonHSATab.Location = New System.Drawing.Point(12, 66)
        Me.CDButtonHSATab.Name = "CDButtonHSATab"
        Me.CDButtonHSATab.Size = New System.Drawing.Size(180, 24)
        Me.CDButtonHSATab.UseVisualStyleBackColor = True
        Me.CDButtonHSATab.Text = "Composition dependent"
        '
        'ForcedButtonHSATab
        '
        Me.ForcedButtonHSATab.Location = New System.Drawing.Point(12, 90)
        Me.ForcedButtonHSATab.Name = "ForcedButtonHSATab"
        Me.ForcedButtonHSATab.Size = New System.Drawing.Size(180, 24)
        Me.ForcedButtonHSATab.UseVisualStyleBackColor = True
        Me.ForcedButtonHSATab.Text = "Forced"
        '
        'SplitEVLabelHSATab
        '
        Me.SplitEVLabelHSATab.Location = New System.Drawing.Point(544, 19)
        Me.SplitEVLabelHSATab.Name = "SplitEVLabelHSATab"
        Me.SplitEVLabelHSATab.Size = New System.Drawing.Size(64, 16)
        Me.SplitEVLabelHSATab.Text = "Split EV:"
        '
        'SplitEVBoxHSATab
        '
        Me.SplitEVBoxHSATab.Location = New System.Drawing.Point(612, 16)
        Me.SplitEVBoxHSATab.Name = "SplitEVBoxHSATab"
        Me.SplitEVBoxHSATab.Size = New System.Drawing.Size(96, 20)
        Me.SplitEVBoxHSATab.ReadOnly = True
        Me.SplitEVBoxHSATab.TabStop = False
        '
        'CardsHeader0HSATab
        '
        Me.CardsHeader0HSATab.Location = New System.Drawing.Point(16, 212)
        Me.CardsHeader0HSATab.Name = "CardsHeader0HSATab"
        Me.CardsHeader0HSATab.Size = New System.Drawing.Size(56, 16)
        Me.CardsHeader0HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CardsHeader0HSATab.Text = "Cards"
        '
        'StratHeader0HSATab
        '
        Me.StratHeader0HSATab.Location = New System.Drawing.Point(80, 212)
        Me.StratHeader0HSATab.Name = "StratHeader0HSATab"
        Me.StratHeader0HSATab.Size = New System.Drawing.Size(48, 16)
        Me.StratHeader0HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.StratHeader0HSATab.Text = "Strat"
        '
        'EVHeader00HSATab
        '
        Me.EVHeader00HSATab.Location = New System.Drawing.Point(134, 212)
        Me.EVHeader00HSATab.Name = "EVHeader00HSATab"
        Me.EVHeader00HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader00HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader00HSATab.Text = "Stand"
        '
        'EVHeader01HSATab
        '
        Me.EVHeader01HSATab.Location = New System.Drawing.Point(198, 212)
        Me.EVHeader01HSATab.Name = "EVHeader01HSATab"
        Me.EVHeader01HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader01HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader01HSATab.Text = "Hit"
        '
        'EVHeader02HSATab
        '
        Me.EVHeader02HSATab.Location = New System.Drawing.Point(262, 212)
        Me.EVHeader02HSATab.Name = "EVHeader02HSATab"
        Me.EVHeader02HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader02HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader02HSATab.Text = "Double"
        '
        'EVHeader03HSATab
        '
        Me.EVHeader03HSATab.Location = New System.Drawing.Point(326, 212)
        Me.EVHeader03HSATab.Name = "EVHeader03HSATab"
        Me.EVHeader03HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader03HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader03HSATab.Text = "Surrender"
        '
        'CardsHeader1HSATab
        '
        Me.CardsHeader1HSATab.Location = New System.Drawing.Point(424, 212)
        Me.CardsHeader1HSATab.Name = "CardsHeader1HSATab"
        Me.CardsHeader1HSATab.Size = New System.Drawing.Size(56, 16)
        Me.CardsHeader1HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CardsHeader1HSATab.Text = "Cards"
        '
        'StratHeader1HSATab
        '
        Me.StratHeader1HSATab.Location = New System.Drawing.Point(488, 212)
        Me.StratHeader1HSATab.Name = "StratHeader1HSATab"
        Me.StratHeader1HSATab.Size = New System.Drawing.Size(48, 16)
        Me.StratHeader1HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.StratHeader1HSATab.Text = "Strat"
        '
        'EVHeader10HSATab
        '
        Me.EVHeader10HSATab.Location = New System.Drawing.Point(544, 212)
        Me.EVHeader10HSATab.Name = "EVHeader10HSATab"
        Me.EVHeader10HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader10HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader10HSATab.Text = "Stand"
        '
        'EVHeader11HSATab
        '
        Me.EVHeader11HSATab.Location = New System.Drawing.Point(608, 212)
        Me.EVHeader11HSATab.Name = "EVHeader11HSATab"
        Me.EVHeader11HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader11HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader11HSATab.Text = "Hit"
        '
        'EVHeader12HSATab
        '
        Me.EVHeader12HSATab.Location = New System.Drawing.Point(672, 212)
        Me.EVHeader12HSATab.Name = "EVHeader12HSATab"
        Me.EVHeader12HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader12HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader12HSATab.Text = "Double"
        '
        'EVHeader13HSATab
        '
        Me.EVHeader13HSATab.Location = New System.Drawing.Point(736, 212)
        Me.EVHeader13HSATab.Name = "EVHeader13HSATab"
        Me.EVHeader13HSATab.Size = New System.Drawing.Size(64, 16)
        Me.EVHeader13HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EVHeader13HSATab.Text = "Surrender"
        '
        'RowLabel0HSATab
        '
        Me.RowLabel0HSATab.Location = New System.Drawing.Point(16, 235)
        Me.RowLabel0HSATab.Name = "RowLabel0HSATab"
        Me.RowLabel0HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel0HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel0HSATab.Text = "2+"
        '
        'RowLabel1HSATab
        '
        Me.RowLabel1HSATab.Location = New System.Drawing.Point(16, 263)
        Me.RowLabel1HSATab.Name = "RowLabel1HSATab"
        Me.RowLabel1HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel1HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel1HSATab.Text = "2"
        '
        'RowLabel2HSATab
        '
        Me.RowLabel2HSATab.Location = New System.Drawing.Point(16, 291)
        Me.RowLabel2HSATab.Name = "RowLabel2HSATab"
        Me.RowLabel2HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel2HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel2HSATab.Text = "3"
        '
        'RowLabel3HSATab
        '
        Me.RowLabel3HSATab.Location = New System.Drawing.Point(16, 319)
        Me.RowLabel3HSATab.Name = "RowLabel3HSATab"
        Me.RowLabel3HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel3HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel3HSATab.Text = "4"
        '
        'RowLabel4HSATab
        '
        Me.RowLabel4HSATab.Location = New System.Drawing.Point(16, 347)
        Me.RowLabel4HSATab.Name = "RowLabel4HSATab"
        Me.RowLabel4HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel4HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel4HSATab.Text = "5"
        '
        'RowLabel5HSATab
        '
        Me.RowLabel5HSATab.Location = New System.Drawing.Point(16, 375)
        Me.RowLabel5HSATab.Name = "RowLabel5HSATab"
        Me.RowLabel5HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel5HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel5HSATab.Text = "6"
        '
        'RowLabel6HSATab
        '
        Me.RowLabel6HSATab.Location = New System.Drawing.Point(16, 403)
        Me.RowLabel6HSATab.Name = "RowLabel6HSATab"
        Me.RowLabel6HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel6HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel6HSATab.Text = "7"
        '
        'RowLabel7HSATab
        '
        Me.RowLabel7HSATab.Location = New System.Drawing.Point(16, 431)
        Me.RowLabel7HSATab.Name = "RowLabel7HSATab"
        Me.RowLabel7HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel7HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel7HSATab.Text = "8"
        '
        'RowLabel8HSATab
        '
        Me.RowLabel8HSATab.Location = New System.Drawing.Point(16, 459)
        Me.RowLabel8HSATab.Name = "RowLabel8HSATab"
        Me.RowLabel8HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel8HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel8HSATab.Text = "9"
        '
        'RowLabel9HSATab
        '
        Me.RowLabel9HSATab.Location = New System.Drawing.Point(16, 487)
        Me.RowLabel9HSATab.Name = "RowLabel9HSATab"
        Me.RowLabel9HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel9HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel9HSATab.Text = "10"
        '
        'RowLabel10HSATab
        '
        Me.RowLabel10HSATab.Location = New System.Drawing.Point(424, 235)
        Me.RowLabel10HSATab.Name = "RowLabel10HSATab"
        Me.RowLabel10HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel10HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel10HSATab.Text = "11"
        '
        'RowLabel11HSATab
        '
        Me.RowLabel11HSATab.Location = New System.Drawing.Point(424, 263)
        Me.RowLabel11HSATab.Name = "RowLabel11HSATab"
        Me.RowLabel11HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel11HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel11HSATab.Text = "12"
        '
        'RowLabel12HSATab
        '
        Me.RowLabel12HSATab.Location = New System.Drawing.Point(424, 291)
        Me.RowLabel12HSATab.Name = "RowLabel12HSATab"
        Me.RowLabel12HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel12HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel12HSATab.Text = "13"
        '
        'RowLabel13HSATab
        '
        Me.RowLabel13HSATab.Location = New System.Drawing.Point(424, 319)
        Me.RowLabel13HSATab.Name = "RowLabel13HSATab"
        Me.RowLabel13HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel13HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel13HSATab.Text = "14"
        '
        'RowLabel14HSATab
        '
        Me.RowLabel14HSATab.Location = New System.Drawing.Point(424, 347)
        Me.RowLabel14HSATab.Name = "RowLabel14HSATab"
        Me.RowLabel14HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel14HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel14HSATab.Text = "15"
        '
        'RowLabel15HSATab
        '
        Me.RowLabel15HSATab.Location = New System.Drawing.Point(424, 375)
        Me.RowLabel15HSATab.Name = "RowLabel15HSATab"
        Me.RowLabel15HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel15HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel15HSATab.Text = "16"
        '
        'RowLabel16HSATab
        '
        Me.RowLabel16HSATab.Location = New System.Drawing.Point(424, 403)
        Me.RowLabel16HSATab.Name = "RowLabel16HSATab"
        Me.RowLabel16HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel16HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel16HSATab.Text = "17"
        '
        'RowLabel17HSATab
        '
        Me.RowLabel17HSATab.Location = New System.Drawing.Point(424, 431)
        Me.RowLabel17HSATab.Name = "RowLabel17HSATab"
        Me.RowLabel17HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel17HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel17HSATab.Text = "18"
        '
        'RowLabel18HSATab
        '
        Me.RowLabel18HSATab.Location = New System.Drawing.Point(424, 459)
        Me.RowLabel18HSATab.Name = "RowLabel18HSATab"
        Me.RowLabel18HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel18HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel18HSATab.Text = "19"
        '
        'RowLabel19HSATab
        '
        Me.RowLabel19HSATab.Location = New System.Drawing.Point(424, 487)
        Me.RowLabel19HSATab.Name = "RowLabel19HSATab"
        Me.RowLabel19HSATab.Size = New System.Drawing.Size(56, 16)
        Me.RowLabel19HSATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RowLabel19HSATab.Text = "20"
        '
        'TotalLabelDATab
        '
        Me.TotalLabelDATab.Location = New System.Drawing.Point(8, 11)
        Me.TotalLabelDATab.Name = "TotalLabelDATab"
        Me.TotalLabelDATab.Size = New System.Drawing.Size(64, 16)
        Me.TotalLabelDATab.Text = "Total:"
        '
        'TotalComboBoxDATab
        '
        Me.TotalComboBoxDATab.Location = New System.Drawing.Point(76, 8)
        Me.TotalComboBoxDATab.Name = "TotalComboBoxDATab"
        Me.TotalComboBoxDATab.Size = New System.Drawing.Size(64, 21)
        Me.TotalComboBoxDATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TotalComboBoxDATab.Items.AddRange(New Object() {"All", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        '
        'SoftLabelDATab
        '
        Me.SoftLabelDATab.Location = New System.Drawing.Point(8, 39)
        Me.SoftLabelDATab.Name = "SoftLabelDATab"
        Me.SoftLabelDATab.Size = New System.Drawing.Size(64, 16)
        Me.SoftLabelDATab.Text = "Type:"
        '
        'EitherCheckDATab
        '
        Me.EitherCheckDATab.Location = New System.Drawing.Point(76, 36)
        Me.EitherCheckDATab.Name = "EitherCheckDATab"
        Me.EitherCheckDATab.Size = New System.Drawing.Size(64, 20)
        Me.EitherCheckDATab.UseVisualStyleBackColor = True
        Me.EitherCheckDATab.Text = "Either"
        '
        'HardOnlyCheckDATab
        '
        Me.HardOnlyCheckDATab.Location = New System.Drawing.Point(144, 36)
        Me.HardOnlyCheckDATab.Name = "HardOnlyCheckDATab"
        Me.HardOnlyCheckDATab.Size = New System.Drawing.Size(64, 20)
        Me.HardOnlyCheckDATab.UseVisualStyleBackColor = True
        Me.HardOnlyCheckDATab.Text = "Hard"
        '
        'SoftOnlyCheckDATab
        '
        Me.SoftOnlyCheckDATab.Location = New System.Drawing.Point(212, 36)
        Me.SoftOnlyCheckDATab.Name = "SoftOnlyCheckDATab"
        Me.SoftOnlyCheckDATab.Size = New System.Drawing.Size(64, 20)
        Me.SoftOnlyCheckDATab.UseVisualStyleBackColor = True
        Me.SoftOnlyCheckDATab.Text = "Soft"
        '
        'NCardLabelDATab
        '
        Me.NCardLabelDATab.Location = New System.Drawing.Point(8, 67)
        Me.NCardLabelDATab.Name = "NCardLabelDATab"
        Me.NCardLabelDATab.Size = New System.Drawing.Size(64, 16)
        Me.NCardLabelDATab.Text = "Cards:"
        '
        'NCardsComboBoxDATab
        '
        Me.NCardsComboBoxDATab.Location = New System.Drawing.Point(76, 64)
        Me.NCardsComboBoxDATab.Name = "NCardsComboBoxDATab"
        Me.NCardsComboBoxDATab.Size = New System.Drawing.Size(64, 21)
        Me.NCardsComboBoxDATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NCardsComboBoxDATab.Items.AddRange(New Object() {"All", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        '
        'OrMoreCheckDATab
        '
        Me.OrMoreCheckDATab.Location = New System.Drawing.Point(144, 64)
        Me.OrMoreCheckDATab.Name = "OrMoreCheckDATab"
        Me.OrMoreCheckDATab.Size = New System.Drawing.Size(72, 20)
        Me.OrMoreCheckDATab.UseVisualStyleBackColor = True
        Me.OrMoreCheckDATab.Text = "or more"
        '
        'OrLessCheckDATab
        '
        Me.OrLessCheckDATab.Location = New System.Drawing.Point(216, 64)
        Me.OrLessCheckDATab.Name = "OrLessCheckDATab"
        Me.OrLessCheckDATab.Size = New System.Drawing.Size(72, 20)
        Me.OrLessCheckDATab.UseVisualStyleBackColor = True
        Me.OrLessCheckDATab.Text = "or less"
        '
        'HandLabelDATab
        '
        Me.HandLabelDATab.Location = New System.Drawing.Point(8, 95)
        Me.HandLabelDATab.Name = "HandLabelDATab"
        Me.HandLabelDATab.Size = New System.Drawing.Size(64, 16)
        Me.HandLabelDATab.Text = "Hand:"
        '
        'HandBoxDATab
        '
        Me.HandBoxDATab.Location = New System.Drawing.Point(76, 92)
        Me.HandBoxDATab.Name = "HandBoxDATab"
        Me.HandBoxDATab.Size = New System.Drawing.Size(100, 20)
        '
        'ExactMatchCheckDATab
        '
        Me.ExactMatchCheckDATab.Location = New System.Drawing.Point(184, 92)
        Me.ExactMatchCheckDATab.Name = "ExactMatchCheckDATab"
        Me.ExactMatchCheckDATab.Size = New System.Drawing.Size(100, 20)
        Me.ExactMatchCheckDATab.UseVisualStyleBackColor = True
        Me.ExactMatchCheckDATab.Text = "Exact match"
        '
        'UCLabelDATab
        '
        Me.UCLabelDATab.Location = New System.Drawing.Point(8, 123)
        Me.UCLabelDATab.Name = "UCLabelDATab"
        Me.UCLabelDATab.Size = New System.Drawing.Size(64, 16)
        Me.UCLabelDATab.Text = "Upcard:"
        '
        'UCComboBoxDATab
        '
        Me.UCComboBoxDATab.Location = New System.Drawing.Point(76, 120)
        Me.UCComboBoxDATab.Name = "UCComboBoxDATab"
        Me.UCComboBoxDATab.Size = New System.Drawing.Size(64, 21)
        Me.UCComboBoxDATab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UCComboBoxDATab.Items.AddRange(New Object() {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"})
        '
        'HandListLabelDATab
        '
        Me.HandListLabelDATab.Location = New System.Drawing.Point(336, 11)
        Me.HandListLabelDATab.Name = "HandListLabelDATab"
        Me.HandListLabelDATab.Size = New System.Drawing.Size(120, 16)
        Me.HandListLabelDATab.Text = "Hands:"
        '
        'HandListBoxDATab
        '
        Me.HandListBoxDATab.Location = New System.Drawing.Point(336, 28)
        Me.HandListBoxDATab.Name = "HandListBoxDATab"
        Me.HandListBoxDATab.Size = New System.Drawing.Size(200, 212)
        '
        'ListSizeLabelDATab
        '
        Me.ListSizeLabelDATab.Location = New System.Drawing.Point(544, 31)
        Me.ListSizeLabelDATab.Name = "ListSizeLabelDATab"
        Me.ListSizeLabelDATab.Size = New System.Drawing.Size(48, 16)
        Me.ListSizeLabelDATab.Text = "Count:"
        '
        'ListSizeBoxDATab
        '
        Me.ListSizeBoxDATab.Location = New System.Drawing.Point(596, 28)
        Me.ListSizeBoxDATab.Name = "ListSizeBoxDATab"
        Me.ListSizeBoxDATab.Size = New System.Drawing.Size(48, 20)
        Me.ListSizeBoxDATab.ReadOnly = True
        Me.ListSizeBoxDATab.TabStop = False
        '
        'HandDetailsGroupDATab
        '
        Me.HandDetailsGroupDATab.Controls.Add(Me.HandNameLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.HandNameBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.TotalDetailsLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.TotalDetailsBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.NCardsDetailsLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.NCardsDetailsBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.UCDetailsLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.UCDetailsBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.SoftDetailsCheckDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DAllowedCheckDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.StratLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.StratBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DoubleLabel2DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DoubleBox2DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.StandLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.StandBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DoubleLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DoubleBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.SurrenderLabelDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.SurrenderBoxDATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader0DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader1DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader2DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader3DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader4DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader5DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader6DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader7DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader8DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DrawnCardHeader9DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DARowLabel0DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DARowLabel1DATab)
        Me.HandDetailsGroupDATab.Controls.Add(Me.DARowLabel2DATab)
        Me.HandDetailsGroupDATab.Location = New System.Drawing.Point(8, 256)
        Me.HandDetailsGroupDATab.Name = "HandDetailsGroupDATab"
        Me.HandDetailsGroupDATab.Size = New System.Drawing.Size(816, 300)
        Me.HandDetailsGroupDATab.Text = "Hand Details"
        '
        'HandNameLabelDATab
        '
        Me.HandNameLabelDATab.Location = New System.Drawing.Point(8, 27)
        Me.HandNameLabelDATab.Name = "HandNameLabelDATab"
        Me.HandNameLabelDATab.Size = New System.Drawing.Size(52, 16)
        Me.HandNameLabelDATab.Text = "Hand:"
        '
        'HandNameBoxDATab
        '
        Me.HandNameBoxDATab.Location = New System.Drawing.Point(64, 24)
        Me.HandNameBoxDATab.Name = "HandNameBoxDATab"
        Me.HandNameBoxDATab.Size = New System.Drawing.Size(120, 20)
        Me.HandNameBoxDATab.ReadOnly = True
        Me.HandNameBoxDATab.TabStop = False
        '
        'TotalDetailsLabelDATab
        '
        Me.TotalDetailsLabelDATab.Location = New System.Drawing.Point(208, 27)
        Me.TotalDetailsLabelDATab.Name = "TotalDetailsLabelDATab"
        Me.TotalDetailsLabelDATab.Size = New System.Drawing.Size(52, 16)
        Me.TotalDetailsLabelDATab.Text = "Total:"
        '
        'TotalDetailsBoxDATab
        '
        Me.TotalDetailsBoxDATab.Location = New System.Drawing.Point(264, 24)
        Me.TotalDetailsBoxDATab.Name = "TotalDetailsBoxDATab"
        Me.TotalDetailsBoxDATab.Size = New System.Drawing.Size(40, 20)
        Me.TotalDetailsBoxDATab.ReadOnly = True
        Me.TotalDetailsBoxDATab.TabStop = False
        '
        'NCardsDetailsLabelDATab
        '
        Me.NCardsDetailsLabelDATab.Location = New System.Drawing.Point(328, 27)
        Me.NCardsDetailsLabelDATab.Name = "NCardsDetailsLabelDATab"
        Me.NCardsDetailsLabelDATab.Size = New System.Drawing.Size(52, 16)
        Me.NCardsDetailsLabelDATab.Text = "Cards:"
        '
        'NCardsDetailsBoxDATab
        '
        Me.NCardsDetailsBoxDATab.Location = New System.Drawing.Point(384, 24)
        Me.NCardsDetailsBoxDATab.Name = "NCardsDetailsBoxDATab"
        Me.NCardsDetailsBoxDATab.Size = New System.Drawing.Size(40, 20)
        Me.NCardsDetailsBoxDATab.ReadOnly = True
        Me.NCardsDetailsBoxDATab.TabStop = False
        '
        'UCDetailsLabelDATab
        '
        Me.UCDetailsLabelDATab.Location = New System.Drawing.Point(448, 27)
        Me.UCDetailsLabelDATab.Name = "UCDetailsLabelDATab"
        Me.UCDetailsLabelDATab.Size = New System.Drawing.Size(52, 16)
        Me.UCDetailsLabelDATab.Text = "Upcard:"
        '
        'UCDetailsBoxDATab
        '
        Me.UCDetailsBoxDATab.Location = New System.Drawing.Point(504, 24)
        Me.UCDetailsBoxDATab.Name = "UCDetailsBoxDATab"
        Me.UCDetailsBoxDATab.Size = New System.Drawing.Size(40, 20)
        Me.UCDetailsBoxDATab.ReadOnly = True
        Me.UCDetailsBoxDATab.TabStop = False
        '
        'SoftDetailsCheckDATab
        '
        Me.SoftDetailsCheckDATab.Location = New System.Drawing.Point(568, 24)
        Me.SoftDetailsCheckDATab.Name = "SoftDetailsCheckDATab"
        Me.SoftDetailsCheckDATab.Size = New System.Drawing.Size(64, 20)
        Me.SoftDetailsCheckDATab.UseVisualStyleBackColor = True
        Me.SoftDetailsCheckDATab.TabStop = False
        Me.SoftDetailsCheckDATab.AutoCheck = False
        Me.SoftDetailsCheckDATab.Text = "Soft"
        '
        'DAllowedCheckDATab
        '
        Me.DAllowedCheckDATab.Location = New System.Drawing.Point(640, 24)
        Me.DAllowedCheckDATab.Name = "DAllowedCheckDATab"
        Me.DAllowedCheckDATab.Size = New System.Drawing.Size(140, 20)
        Me.DAllowedCheckDATab.UseVisualStyleBackColor = True
        Me.DAllowedCheckDATab.TabStop = False
        Me.DAllowedCheckDATab.AutoCheck = False
        Me.DAllowedCheckDATab.Text = "Double allowed"
        '
        'StratLabelDATab
        '
        Me.StratLabelDATab.Location = New System.Drawing.Point(8, 67)
        Me.StratLabelDATab.Name = "StratLabelDATab"
        Me.StratLabelDATab.Size = New System.Drawing.Size(96, 16)
        Me.StratLabelDATab.Text = "Strategy:"
        '
        'StratBoxDATab
        '
        Me.StratBoxDATab.Location = New System.Drawing.Point(108, 64)
        Me.StratBoxDATab.Name = "StratBoxDATab"
        Me.StratBoxDATab.Size = New System.Drawing.Size(40, 20)
        Me.StratBoxDATab.ReadOnly = True
        Me.StratBoxDATab.TabStop = False
        '
        'DoubleLabel2DATab
        '
        Me.DoubleLabel2DATab.Location = New System.Drawing.Point(8, 99)
        Me.DoubleLabel2DATab.Name = "DoubleLabel2DATab"
        Me.DoubleLabel2DATab.Size = New System.Drawing.Size(96, 16)
        Me.DoubleLabel2DATab.Text = "Double EV:"
        '
        'DoubleBox2DATab
        '
        Me.DoubleBox2DATab.Location = New System.Drawing.Point(108, 96)
        Me.DoubleBox2DATab.Name = "DoubleBox2DATab"
        Me.DoubleBox2DATab.Size = New System.Drawing.Size(160, 20)
        Me.DoubleBox2DATab.ReadOnly = True
        Me.DoubleBox2DATab.TabStop = False
        '
        'StandLabelDATab
        '
        Me.StandLabelDATab.Location = New System.Drawing.Point(8, 127)
        Me.StandLabelDATab.Name = "StandLabelDATab"
        Me.StandLabelDATab.Size = New System.Drawing.Size(96, 16)
        Me.StandLabelDATab.Text = "Stand EV:"
        '
        'StandBoxDATab
        '
        Me.StandBoxDATab.Location = New System.Drawing.Point(108, 124)
        Me.StandBoxDATab.Name = "StandBoxDATab"
        Me.StandBoxDATab.Size = New System.Drawing.Size(160, 20)
        Me.StandBoxDATab.ReadOnly = True
        Me.StandBoxDATab.TabStop = False
        '
        'DoubleLabelDATab
        '
        Me.DoubleLabelDATab.Location = New System.Drawing.Point(312, 99)
        Me.DoubleLabelDATab.Name = "DoubleLabelDATab"
        Me.DoubleLabelDATab.Size = New System.Drawing.Size(96, 16)
        Me.DoubleLabelDATab.Text = "Redouble EV:"
        '
        'DoubleBoxDATab
        '
        Me.DoubleBoxDATab.Location = New System.Drawing.Point(412, 96)
        Me.DoubleBoxDATab.Name = "DoubleBoxDATab"
        Me.DoubleBoxDATab.Size = New System.Drawing.Size(160, 20)
        Me.DoubleBoxDATab.ReadOnly = True
        Me.DoubleBoxDATab.TabStop = False
        '
        'SurrenderLabelDATab
        '
        Me.SurrenderLabelDATab.Location = New System.Drawing.Point(312, 127)
        Me.SurrenderLabelDATab.Name = "SurrenderLabelDATab"
        Me.SurrenderLabelDATab.Size = New System.Drawing.Size(96, 16)
        Me.SurrenderLabelDATab.Text = "Rescue EV:"
        '
        'SurrenderBoxDATab
        '
        Me.SurrenderBoxDATab.Location = New System.Drawing.Point(412, 124)
        Me.SurrenderBoxDATab.Name = "SurrenderBoxDATab"
        Me.SurrenderBoxDATab.Size = New System.Drawing.Size(160, 20)
        Me.SurrenderBoxDATab.ReadOnly = True
        Me.SurrenderBoxDATab.TabStop = False
        '
        'DrawnCardHeader0DATab
        '
        Me.DrawnCardHeader0DATab.Location = New System.Drawing.Point(296, 176)
        Me.DrawnCardHeader0DATab.Name = "DrawnCardHeader0DATab"
        Me.DrawnCardHeader0DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader0DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader0DATab.Text = "A"
        '
        'DrawnCardHeader1DATab
        '
        Me.DrawnCardHeader1DATab.Location = New System.Drawing.Point(344, 176)
        Me.DrawnCardHeader1DATab.Name = "DrawnCardHeader1DATab"
        Me.DrawnCardHeader1DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader1DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader1DATab.Text = "2"
        '
        'DrawnCardHeader2DATab
        '
        Me.DrawnCardHeader2DATab.Location = New System.Drawing.Point(392, 176)
        Me.DrawnCardHeader2DATab.Name = "DrawnCardHeader2DATab"
        Me.DrawnCardHeader2DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader2DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader2DATab.Text = "3"
        '
        'DrawnCardHeader3DATab
        '
        Me.DrawnCardHeader3DATab.Location = New System.Drawing.Point(440, 176)
        Me.DrawnCardHeader3DATab.Name = "DrawnCardHeader3DATab"
        Me.DrawnCardHeader3DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader3DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader3DATab.Text = "4"
        '
        'DrawnCardHeader4DATab
        '
        Me.DrawnCardHeader4DATab.Location = New System.Drawing.Point(488, 176)
        Me.DrawnCardHeader4DATab.Name = "DrawnCardHeader4DATab"
        Me.DrawnCardHeader4DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader4DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader4DATab.Text = "5"
        '
        'DrawnCardHeader5DATab
        '
        Me.DrawnCardHeader5DATab.Location = New System.Drawing.Point(536, 176)
        Me.DrawnCardHeader5DATab.Name = "DrawnCardHeader5DATab"
        Me.DrawnCardHeader5DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader5DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader5DATab.Text = "6"
        '
        'DrawnCardHeader6DATab
        '
        Me.DrawnCardHeader6DATab.Location = New System.Drawing.Point(584, 176)
        Me.DrawnCardHeader6DATab.Name = "DrawnCardHeader6DATab"
        Me.DrawnCardHeader6DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader6DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader6DATab.Text = "7"
        '
        'DrawnCardHeader7DATab
        '
        Me.DrawnCardHeader7DATab.Location = New System.Drawing.Point(632, 176)
        Me.DrawnCardHeader7DATab.Name = "DrawnCardHeader7DATab"
        Me.DrawnCardHeader7DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader7DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader7DATab.Text = "8"
        '
        'DrawnCardHeader8DATab
        '
        Me.DrawnCardHeader8DATab.Location = New System.Drawing.Point(680, 176)
        Me.DrawnCardHeader8DATab.Name = "DrawnCardHeader8DATab"
        Me.DrawnCardHeader8DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader8DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader8DATab.Text = "9"
        '
        'DrawnCardHeader9DATab
        '
        Me.DrawnCardHeader9DATab.Location = New System.Drawing.Point(728, 176)
        Me.DrawnCardHeader9DATab.Name = "DrawnCardHeader9DATab"
        Me.DrawnCardHeader9DATab.Size = New System.Drawing.Size(48, 16)
        Me.DrawnCardHeader9DATab.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DrawnCardHeader9DATab.Text = "T"
        '
        'DARowLabel0DATab
        '
        Me.DARowLabel0DATab.Location = New System.Drawing.Point(200, 197)
        Me.DARowLabel0DATab.Name = "DARowLabel0DATab"
        Me.DARowLabel0DATab.Size = New System.Drawing.Size(92, 16)
        Me.DARowLabel0DATab.Text = "Strategy:"
        '
        'DARowLabel1DATab
        '
        Me.DARowLabel1DATab.Location = New System.Drawing.Point(200, 225)
        Me.DARowLabel1DATab.Name = "DARowLabel1DATab"
        Me.DARowLabel1DATab.Size = New System.Drawing.Size(92, 16)
        Me.DARowLabel1DATab.Text = "Card prob:"
        '
        'DARowLabel2DATab
        '
        Me.DARowLabel2DATab.Location = New System.Drawing.Point(200, 253)
        Me.DARowLabel2DATab.Name = "DARowLabel2DATab"
        Me.DARowLabel2DATab.Size = New System.Drawing.Size(92, 16)
        Me.DARowLabel2DATab.Text = "EV:"
        '
        'BJCAResultsForm
        '
        Me.ClientSize = New System.Drawing.Size(848, 720)
        Me.Controls.Add(Me.ResultsFormTabControl)
        Me.Name = "BJCAResultsForm"
        Me.Text = "BJCA Results"
        Me.HandDetailsGroupDATab.ResumeLayout(False)
        Me.StratGroupHSATab.ResumeLayout(False)
        Me.HandDetailsGroupSTab.ResumeLayout(False)
        Me.EVsBoxSTab.ResumeLayout(False)
        Me.StratGroupTDSoftPairsTab.ResumeLayout(False)
        Me.StratGroupCDHardTab.ResumeLayout(False)
        Me.StratGroupTDHardSoftTab.ResumeLayout(False)
        Me.SoftPairsCDTabSTab.ResumeLayout(False)
        Me.HardCDTabSTab.ResumeLayout(False)
        Me.HardSoftTDTabSTab.ResumeLayout(False)
        Me.StratTabControlSTab.ResumeLayout(False)
        Me.ShoeGroupRTab.ResumeLayout(False)
        Me.DoubleAnalysisTab.ResumeLayout(False)
        Me.HandSizeAnalysisTab.ResumeLayout(False)
        Me.HandAnalyzerTab.ResumeLayout(False)
        Me.SuitedHandsTab.ResumeLayout(False)
        Me.StrategyTab.ResumeLayout(False)
        Me.RulesTab.ResumeLayout(False)
        Me.SummaryTab.ResumeLayout(False)
        Me.ResultsFormTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

        'The exceptions, n-card exceptions, forced strategy, EOR, splits and colour pages are filled in the second designer part.
        InitializeComponentResults2()

    End Sub

End Class
