' Designer part of the main window: the form, its menu, its tabs and the controls on them.
Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        ' Each grid cell reads Constants and FormRules.ColorTable when it is built, and the rule
        ' editor works on ForcedRule, so these come before the controls.
        FormRules = New BJCAFormRulesClass
        Constants = New BJCAGlobalsClass
        ForcedRule = New BJCAForcedRulesClass

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The control arrays hold the cells the Populate routines build, by the indexes they use.
        ReDim ReferenceShoeArray(9)
        ReDim ForcedShoeArray(9)
        ReDim NetSuitsArray(9)
        ReDim SpadesArray(9)
        ReDim HeartsArray(9)
        ReDim DiamondsArray(9)
        ReDim ClubsArray(9)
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

        PopulateForcedShoeTables()
        PopulateForcedTableUpcardLabels()
        PopulateHardTDLabels()
        PopulateSoftTDLabels()
        PopulateHardCDLabels()
        PopulateSoftCDLabels()
        PopulatePairCDLabels()
        PopulateHardTDTable()
        PopulateSoftTDTable()
        PopulateHardCDTable()
        PopulateSoftPairCDTables()
        PopulateForcedRulesHandRulesTable()
        LoadStrategyComboBoxFSTab()

        ' Puts the start-up rule set (the saved defaults, if any) on the controls.
        LoadStartRules()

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

    ' Row labels of the five forced-strategy tables and the card boxes of the rule editor.
    Private HardTDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private SoftTDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private HardCDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private SoftCDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private PairCDForcedTableLabelArray() As BJCAShared.IndexedLabel
    Private ForcedRulesHandArray() As BJCAShared.IndexedTextBox

    ' Targets of the Handles clauses of the cell handlers. Each cell is joined by AddHandler, so
    ' these stay Nothing.
    Friend WithEvents ForcedShoeArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SuitsArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents HardTDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents SoftTDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents HardCDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents SoftCDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents PairCDForcedTableLabelArrayHandler As BJCAShared.IndexedLabel
    Friend WithEvents HardTDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SoftTDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents HardCDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents SoftCDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents PairCDForcedTableArrayHandler As BJCAShared.IndexedTextBox
    Friend WithEvents ForcedRulesHandArrayHandler As BJCAShared.IndexedTextBox

    ' Tabs
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents MainTab As System.Windows.Forms.TabPage
    Friend WithEvents DoubleTab As System.Windows.Forms.TabPage
    Friend WithEvents SplitTab As System.Windows.Forms.TabPage
    Friend WithEvents SurrenderTab As System.Windows.Forms.TabPage
    Friend WithEvents BJBonusTab As System.Windows.Forms.TabPage
    Friend WithEvents ForcedStratTab As System.Windows.Forms.TabPage

    ' Main tab
    Friend WithEvents DecksGroupMTab As System.Windows.Forms.GroupBox
    Friend WithEvents NDecksLabelMTab As System.Windows.Forms.Label
    Friend WithEvents DealerGroupMTab As System.Windows.Forms.GroupBox
    Friend WithEvents S17ButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents H17ButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents HoleCardGroupMTab As System.Windows.Forms.GroupBox
    Friend WithEvents ENHCButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents BBOButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents OBBOButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents OBOButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents CheckAceCheckMTab As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTenCheckMTab As System.Windows.Forms.CheckBox
    Friend WithEvents BJPaysLabelMTab As System.Windows.Forms.Label
    Friend WithEvents BJPaysBoxMTab As System.Windows.Forms.TextBox
    Friend WithEvents UpcardsLabelMTab As System.Windows.Forms.Label
    Friend WithEvents UpcardsCheckListBoxMTab As System.Windows.Forms.CheckedListBox

    ' Shoe tab
    Friend WithEvents RefDecksLabelShTab As System.Windows.Forms.Label
    Friend WithEvents CopyRefShoeButtonShTab As System.Windows.Forms.Button
    Friend WithEvents RestoreSuitsButtonShTab As System.Windows.Forms.Button
    Friend WithEvents LoadForcedShoeButtonShTab As System.Windows.Forms.Button
    Friend WithEvents SaveForcedShoeButtonShTab As System.Windows.Forms.Button

    ' Doubling tab
    Friend WithEvents DoubleTypeLabelDTab As System.Windows.Forms.Label
    Friend WithEvents DoubleTypeComboBoxDTab As System.Windows.Forms.ComboBox
    Friend WithEvents DoubleHardLabelDTab As System.Windows.Forms.Label
    Friend WithEvents DoubleHardCheckListBoxDTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents DoubleSoftLabelDTab As System.Windows.Forms.Label
    Friend WithEvents DoubleSoftCheckListBoxDTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents LoadDoubleTableButtonDTab As System.Windows.Forms.Button
    Friend WithEvents SaveDoubleTableButtonDTab As System.Windows.Forms.Button
    Friend WithEvents DANCheckDTab As System.Windows.Forms.CheckBox
    Friend WithEvents DASCheckDTab As System.Windows.Forms.CheckBox
    Friend WithEvents DSoftHardLabelDTab As System.Windows.Forms.Label
    Friend WithEvents DSoftHardComboBoxDTab As System.Windows.Forms.ComboBox
    Friend WithEvents RDACheckDTab As System.Windows.Forms.CheckBox
    Friend WithEvents RDDepthLabelDTab As System.Windows.Forms.Label
    Friend WithEvents RDDepthBoxDTab As System.Windows.Forms.TextBox
    Friend WithEvents DDRGroupDTab As System.Windows.Forms.GroupBox
    Friend WithEvents DDRCheckDTab As System.Windows.Forms.CheckBox

    ' Splitting tab
    Friend WithEvents SPLLabelSTab As System.Windows.Forms.Label
    Friend WithEvents SPLComboBoxSTab As System.Windows.Forms.ComboBox
    Friend WithEvents SplitAllowedLabelSTab As System.Windows.Forms.Label
    Friend WithEvents SplitAllowedCheckListBoxSTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents SMACheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents HSACheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents DSACheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents SSACheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents CDGroupSTab As System.Windows.Forms.GroupBox
    Friend WithEvents CDZButtonSTab As System.Windows.Forms.RadioButton
    Friend WithEvents CDPButtonSTab As System.Windows.Forms.RadioButton
    Friend WithEvents CDPNButtonSTab As System.Windows.Forms.RadioButton
    Friend WithEvents BJSplitAcesCheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents BJSplitTensCheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents DDRGroupSTab As System.Windows.Forms.GroupBox
    Friend WithEvents DDRPSCheckSTab As System.Windows.Forms.CheckBox
    Friend WithEvents RDAPSCheckSTab As System.Windows.Forms.CheckBox

    ' Surrender and special rules tab
    Friend WithEvents SurrTypeLabelSRTab As System.Windows.Forms.Label
    Friend WithEvents SurrTypeComboBoxSRTab As System.Windows.Forms.ComboBox
    Friend WithEvents SANCheckSRTab As System.Windows.Forms.CheckBox
    Friend WithEvents SASCheckSRTab As System.Windows.Forms.CheckBox
    Friend WithEvents SurrPaysLabelSRTab As System.Windows.Forms.Label
    Friend WithEvents SurrPaysBoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents SurrDBJPaysLabelSRTab As System.Windows.Forms.Label
    Friend WithEvents SurrDBJPaysBoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents MacauLabelSRTab As System.Windows.Forms.Label
    Friend WithEvents MacauComboBoxSRTab As System.Windows.Forms.ComboBox
    Friend WithEvents PDTiesLabelSRTab As System.Windows.Forms.Label
    Friend WithEvents PDTies17BoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents PDTies18BoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents PDTies19BoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents PDTies20BoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents PDTies21BoxSRTab As System.Windows.Forms.TextBox
    Friend WithEvents PDTies22BoxSRTab As System.Windows.Forms.TextBox

    ' Blackjack bonus tab
    Friend WithEvents BJSuitedLabelBJTab As System.Windows.Forms.Label
    Friend WithEvents BJSuitedBoxBJTab As System.Windows.Forms.TextBox
    Friend WithEvents BJSpecSuitLabelBJTab As System.Windows.Forms.Label
    Friend WithEvents BJSpecSuitBoxBJTab As System.Windows.Forms.TextBox
    Friend WithEvents BJSuitGroupBJTab As System.Windows.Forms.GroupBox
    Friend WithEvents BJSpadesButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents BJHeartsButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents BJDiamondsButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents BJClubsButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents MustWinCheckBJTab As System.Windows.Forms.CheckBox
    Friend WithEvents Spec10GroupBJTab As System.Windows.Forms.GroupBox
    Friend WithEvents Spec10LabelBJTab As System.Windows.Forms.Label
    Friend WithEvents Spec10BoxBJTab As System.Windows.Forms.TextBox
    Friend WithEvents Spec10SuitedLabelBJTab As System.Windows.Forms.Label
    Friend WithEvents Spec10SuitedBoxBJTab As System.Windows.Forms.TextBox
    Friend WithEvents Spec10SpecSuitLabelBJTab As System.Windows.Forms.Label
    Friend WithEvents Spec10SpecSuitBoxBJTab As System.Windows.Forms.TextBox
    Friend WithEvents Spec10SpadesButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents Spec10HeartsButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents Spec10DiamondsButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents Spec10ClubsButtonBJTab As System.Windows.Forms.RadioButton
    Friend WithEvents Spec10FractionLabelBJTab As System.Windows.Forms.Label
    Friend WithEvents Spec10FractionBoxBJTab As System.Windows.Forms.TextBox
    Friend WithEvents BonusRulesLabelBJTab As System.Windows.Forms.Label
    Friend WithEvents BonusRulesCheckListBoxBJTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents LoadBonusRulesButtonBJTab As System.Windows.Forms.Button

    ' Forced strategy tab
    Friend WithEvents HardTDTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents SoftTDTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents SoftPairCDTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents ForcedRulesTabFSTab As System.Windows.Forms.TabPage
    Friend WithEvents HardTDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents SoftTDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents HardCDLabelComboboxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents ForcednCDLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents LoadColorTableButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents SaveColorTableButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents RestoreColorTableButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents AddForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents UpdateForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents DeleteForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents DeleteAllForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents MoveForcedRulesUpButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents MoveForcedRulesDownButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents RenameRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents RestoreDefaultForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents UncheckAllForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents ClearForcedRuleButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents LoadForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents SaveForcedRulesButtonFSTab As System.Windows.Forms.Button
    Friend WithEvents ForcedRuleNameLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents UpcardLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents UpcardComboBoxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents StrategyLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents HandTotalSizeCheckFSTab As System.Windows.Forms.CheckBox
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
    Friend WithEvents TotalBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents SoftLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents SoftCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents NCardsLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents HandTotalLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents HandTotalComboBoxFSTab As System.Windows.Forms.ComboBox
    Friend WithEvents HandSoftLabelFSTab As System.Windows.Forms.Label
    Friend WithEvents HandSoftCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents HandNCardsLabelFSTab As System.Windows.Forms.Label

    ''' <summary>
    ''' Sets a control's place, size and (when given) text, and adds it to its container.
    ''' </summary>
    Private Sub PlaceMainForm(ByVal owner As Control, ByVal c As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal text As String = Nothing)
        c.Location = New Point(x, y)
        c.Size = New Size(w, h)
        If Not text Is Nothing Then c.Text = text
        owner.Controls.Add(c)
    End Sub

    ''' <summary>
    ''' Card headings A, 2 to 9, T over the ten columns of the shoe rows, which start at x and are
    ''' step apart.
    ''' </summary>
    Private Sub AddShoeCardLabels(ByVal owner As Control, ByVal x As Integer, ByVal y As Integer, ByVal stepX As Integer)
        Dim j As Integer
        For j = 0 To 9
            Dim L As New Label
            L.TextAlign = ContentAlignment.TopCenter
            PlaceMainForm(owner, L, x + stepX * j, y, 48, 16, New String() {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"}(j))
        Next
    End Sub

    ''' <summary>
    ''' Only properties are set here, never a check mark, selection or the reference deck count:
    ''' the handlers those would raise read cells that the Populate routines build afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SuspendLayout()

        '
        ' Menu
        '
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.FileMenuItem = New MenuItem("&File")
        Me.NewMenuItem = New MenuItem("&New")
        Me.OpenRuleSetMenuItem = New MenuItem("&Open Rule Set...")
        Me.SaveRuleSetMenuItem = New MenuItem("&Save Rule Set...")
        Me.FileMenuItem.MenuItems.AddRange(New MenuItem() {Me.NewMenuItem, Me.OpenRuleSetMenuItem, Me.SaveRuleSetMenuItem})
        Me.OptionsMenuItem = New MenuItem("&Options")
        Me.SetDefaultsMenuItem = New MenuItem("Set &Defaults")
        Me.RestoreDefaultsMenuItem = New MenuItem("&Restore Defaults")
        Me.PSExceptionsMenuItem = New MenuItem("&PS Exceptions")
        Me.UseDPDictionaryMenuItem = New MenuItem("&Use DP Dictionary")
        Me.SaveDPDictionaryMenuItem = New MenuItem("&Save DP Dictionary")
        Me.OptionsMenuItem.MenuItems.AddRange(New MenuItem() {Me.SetDefaultsMenuItem, Me.RestoreDefaultsMenuItem, New MenuItem("-"), Me.PSExceptionsMenuItem, Me.UseDPDictionaryMenuItem, Me.SaveDPDictionaryMenuItem})
        Me.StrategiesMenuItem = New MenuItem("&Strategies")
        Me.ComputeTDMenuItem = New MenuItem("Compute &TD")
        Me.ComputeTCMenuItem = New MenuItem("Compute T&C")
        Me.ComputeForcedMenuItem = New MenuItem("Compute &Forced")
        Me.CalcNowMenuItem = New MenuItem("&Calculate Now")
        Me.ComputeTDMenuItem.Checked = True
        Me.StrategiesMenuItem.MenuItems.AddRange(New MenuItem() {Me.ComputeTDMenuItem, Me.ComputeTCMenuItem, Me.ComputeForcedMenuItem, New MenuItem("-"), Me.CalcNowMenuItem})
        Me.RealtimeMenuItem = New MenuItem("&Realtime")
        Me.StartRTMenuItem = New MenuItem("&Start")
        Me.RTSPL1EstMenuItem = New MenuItem("SPL&1 Estimate")
        Me.RTSmallMenuItem = New MenuItem("S&mall")
        Me.RealtimeMenuItem.MenuItems.AddRange(New MenuItem() {Me.StartRTMenuItem, Me.RTSPL1EstMenuItem, Me.RTSmallMenuItem})
        Me.HelpMenuItem = New MenuItem("&Help")
        Me.HelpFileMenuItem = New MenuItem("&Help")
        Me.AboutMenuItem = New MenuItem("&About")
        Me.HelpMenuItem.MenuItems.AddRange(New MenuItem() {Me.HelpFileMenuItem, Me.AboutMenuItem})
        Me.MainMenu1.MenuItems.AddRange(New MenuItem() {Me.FileMenuItem, Me.OptionsMenuItem, Me.StrategiesMenuItem, Me.RealtimeMenuItem, Me.HelpMenuItem})

        '
        ' Tabs
        '
        Me.MainTabControl = New TabControl
        Me.MainTabControl.Dock = DockStyle.Fill
        Me.MainTab = New TabPage("Main")
        Me.ShoeOptionsTab = New TabPage("Shoe")
        Me.DoubleTab = New TabPage("Doubling")
        Me.SplitTab = New TabPage("Splitting")
        Me.SurrenderTab = New TabPage("Surrender / Special")
        Me.BJBonusTab = New TabPage("Blackjack Bonus")
        Me.ForcedStratTab = New TabPage("Forced Strategy")
        Me.MainTabControl.TabPages.AddRange(New TabPage() {Me.MainTab, Me.ShoeOptionsTab, Me.DoubleTab, Me.SplitTab, Me.SurrenderTab, Me.BJBonusTab, Me.ForcedStratTab})

        '
        ' Main tab (MTab)
        '
        Me.DecksGroupMTab = New GroupBox : PlaceMainForm(Me.MainTab, Me.DecksGroupMTab, 8, 8, 264, 156, "Decks")
        Me.FiniteDecksButtonMTab = New RadioButton : PlaceMainForm(Me.DecksGroupMTab, Me.FiniteDecksButtonMTab, 12, 20, 80, 20, "Finite")
        Me.NDecksLabelMTab = New Label : PlaceMainForm(Me.DecksGroupMTab, Me.NDecksLabelMTab, 100, 22, 100, 16, "Number of decks")
        Me.NDecksBoxMTab = New TextBox : PlaceMainForm(Me.DecksGroupMTab, Me.NDecksBoxMTab, 204, 20, 40, 20)
        Me.InfiniteDecksButtonMTab = New RadioButton : PlaceMainForm(Me.DecksGroupMTab, Me.InfiniteDecksButtonMTab, 12, 46, 120, 20, "Infinite")
        Me.SpanishDecksCheckBoxMTab = New CheckBox : PlaceMainForm(Me.DecksGroupMTab, Me.SpanishDecksCheckBoxMTab, 12, 78, 200, 20, "Spanish decks (no 10s)")
        Me.ForcedShoeCheckMTab = New CheckBox : PlaceMainForm(Me.DecksGroupMTab, Me.ForcedShoeCheckMTab, 12, 104, 200, 20, "Forced shoe (Shoe tab)")

        Me.DealerGroupMTab = New GroupBox : PlaceMainForm(Me.MainTab, Me.DealerGroupMTab, 8, 172, 264, 76, "Dealer soft 17")
        Me.S17ButtonMTab = New RadioButton : PlaceMainForm(Me.DealerGroupMTab, Me.S17ButtonMTab, 12, 20, 220, 20, "Stands on soft 17 (S17)")
        Me.H17ButtonMTab = New RadioButton : PlaceMainForm(Me.DealerGroupMTab, Me.H17ButtonMTab, 12, 44, 220, 20, "Hits soft 17 (H17)")

        Me.HoleCardGroupMTab = New GroupBox : PlaceMainForm(Me.MainTab, Me.HoleCardGroupMTab, 284, 8, 300, 240, "Dealer blackjack")
        Me.ENHCButtonMTab = New RadioButton : PlaceMainForm(Me.HoleCardGroupMTab, Me.ENHCButtonMTab, 12, 20, 120, 20, "ENHC")
        Me.BBOButtonMTab = New RadioButton : PlaceMainForm(Me.HoleCardGroupMTab, Me.BBOButtonMTab, 12, 44, 120, 20, "BBO")
        Me.OBBOButtonMTab = New RadioButton : PlaceMainForm(Me.HoleCardGroupMTab, Me.OBBOButtonMTab, 12, 68, 120, 20, "OBBO")
        Me.AOBBOButtonMTab = New RadioButton : PlaceMainForm(Me.HoleCardGroupMTab, Me.AOBBOButtonMTab, 12, 92, 120, 20, "AOBBO")
        Me.OBOButtonMTab = New RadioButton : PlaceMainForm(Me.HoleCardGroupMTab, Me.OBOButtonMTab, 12, 116, 120, 20, "OBO")
        Me.CheckAceCheckMTab = New CheckBox : PlaceMainForm(Me.HoleCardGroupMTab, Me.CheckAceCheckMTab, 12, 148, 280, 20, "Dealer checks for blackjack under an ace")
        Me.CheckTenCheckMTab = New CheckBox : PlaceMainForm(Me.HoleCardGroupMTab, Me.CheckTenCheckMTab, 12, 172, 280, 20, "Dealer checks for blackjack under a ten")
        Me.BJPaysLabelMTab = New Label : PlaceMainForm(Me.HoleCardGroupMTab, Me.BJPaysLabelMTab, 12, 206, 150, 16, "Blackjack pays (1.5 = 3:2)")
        Me.BJPaysBoxMTab = New TextBox : PlaceMainForm(Me.HoleCardGroupMTab, Me.BJPaysBoxMTab, 168, 204, 56, 20)

        Me.UpcardsLabelMTab = New Label : PlaceMainForm(Me.MainTab, Me.UpcardsLabelMTab, 596, 8, 120, 16, "Upcards analysed")
        Me.UpcardsCheckListBoxMTab = New CheckedListBox : PlaceMainForm(Me.MainTab, Me.UpcardsCheckListBoxMTab, 596, 28, 80, 170)
        Me.UpcardsCheckListBoxMTab.CheckOnClick = True
        Me.UpcardsCheckListBoxMTab.Items.AddRange(New Object() {"A", "2", "3", "4", "5", "6", "7", "8", "9", "T"})

        '
        ' Shoe tab (ShTab)
        '
        Me.FiniteDecksButtonShTab = New RadioButton : PlaceMainForm(Me.ShoeOptionsTab, Me.FiniteDecksButtonShTab, 8, 8, 80, 20, "Finite")
        Me.NDecksLabelShTab = New Label : PlaceMainForm(Me.ShoeOptionsTab, Me.NDecksLabelShTab, 96, 10, 100, 16, "Number of decks")
        Me.NDecksBoxShTab = New TextBox : PlaceMainForm(Me.ShoeOptionsTab, Me.NDecksBoxShTab, 200, 8, 40, 20)
        Me.InfiniteDecksButtonShTab = New RadioButton : PlaceMainForm(Me.ShoeOptionsTab, Me.InfiniteDecksButtonShTab, 8, 32, 80, 20, "Infinite")
        Me.SpanishDecksCheckBoxShTab = New CheckBox : PlaceMainForm(Me.ShoeOptionsTab, Me.SpanishDecksCheckBoxShTab, 260, 8, 200, 20, "Spanish decks (no 10s)")
        Me.ForcedShoeCheckShTab = New CheckBox : PlaceMainForm(Me.ShoeOptionsTab, Me.ForcedShoeCheckShTab, 260, 32, 200, 20, "Use the forced shoe")

        Me.ReferenceShoeGroupShTab = New GroupBox : PlaceMainForm(Me.ShoeOptionsTab, Me.ReferenceShoeGroupShTab, 8, 60, 784, 100, "Reference shoe")
        Me.RefDecksLabelShTab = New Label : PlaceMainForm(Me.ReferenceShoeGroupShTab, Me.RefDecksLabelShTab, 8, 22, 40, 16, "Decks")
        Me.RefDecksBoxShTab = New TextBox : PlaceMainForm(Me.ReferenceShoeGroupShTab, Me.RefDecksBoxShTab, 52, 20, 40, 20)
        Me.SpanishDecksRefCheckBoxShTab = New CheckBox : PlaceMainForm(Me.ReferenceShoeGroupShTab, Me.SpanishDecksRefCheckBoxShTab, 100, 20, 200, 20, "Spanish decks (no 10s)")
        Me.CopyRefShoeButtonShTab = New Button : PlaceMainForm(Me.ReferenceShoeGroupShTab, Me.CopyRefShoeButtonShTab, 8, 62, 136, 24, "Copy to forced shoe")
        AddShoeCardLabels(Me.ReferenceShoeGroupShTab, 152, 46, 56)
        Me.NetRefCardsBoxShTab = New TextBox : PlaceMainForm(Me.ReferenceShoeGroupShTab, Me.NetRefCardsBoxShTab, 720, 65, 48, 20)
        Me.NetRefCardsBoxShTab.Enabled = False
        Me.NetRefCardsBoxShTab.TextAlign = HorizontalAlignment.Center

        Me.ForcedShoeGroupShTab = New GroupBox : PlaceMainForm(Me.ShoeOptionsTab, Me.ForcedShoeGroupShTab, 8, 168, 784, 236, "Forced shoe")
        AddShoeCardLabels(Me.ForcedShoeGroupShTab, 152, 36, 56)
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 720, 36, 48, 16, "Total")
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 8, 57, 136, 16, "Cards")
        Me.RestoreSuitsButtonShTab = New Button : PlaceMainForm(Me.ForcedShoeGroupShTab, Me.RestoreSuitsButtonShTab, 8, 77, 136, 24, "Restore suits")
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 8, 106, 136, 16, "Suits added up")
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 8, 130, 136, 16, "Spades")
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 8, 154, 136, 16, "Hearts")
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 8, 178, 136, 16, "Diamonds")
        PlaceMainForm(Me.ForcedShoeGroupShTab, New Label, 8, 202, 136, 16, "Clubs")
        Me.NetForcedCardsBoxShTab = New TextBox : PlaceMainForm(Me.ForcedShoeGroupShTab, Me.NetForcedCardsBoxShTab, 720, 55, 48, 20)
        Me.NetForcedCardsBoxShTab.Enabled = False
        Me.NetForcedCardsBoxShTab.TextAlign = HorizontalAlignment.Center
        Me.LoadForcedShoeButtonShTab = New Button : PlaceMainForm(Me.ShoeOptionsTab, Me.LoadForcedShoeButtonShTab, 8, 412, 136, 24, "Load forced shoe...")
        Me.SaveForcedShoeButtonShTab = New Button : PlaceMainForm(Me.ShoeOptionsTab, Me.SaveForcedShoeButtonShTab, 152, 412, 136, 24, "Save forced shoe...")

        '
        ' Doubling tab (DTab)
        '
        Me.DoubleTypeLabelDTab = New Label : PlaceMainForm(Me.DoubleTab, Me.DoubleTypeLabelDTab, 8, 12, 64, 16, "Double on")
        Me.DoubleTypeComboBoxDTab = New ComboBox : PlaceMainForm(Me.DoubleTab, Me.DoubleTypeComboBoxDTab, 76, 8, 120, 21)
        Me.DoubleTypeComboBoxDTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.DoubleTypeComboBoxDTab.Items.AddRange(New Object() {"Any 2 Cards", "9-11", "10-11", "Table"})
        Me.DoubleHardLabelDTab = New Label : PlaceMainForm(Me.DoubleTab, Me.DoubleHardLabelDTab, 8, 40, 90, 16, "Hard totals")
        Me.DoubleHardCheckListBoxDTab = New CheckedListBox : PlaceMainForm(Me.DoubleTab, Me.DoubleHardCheckListBoxDTab, 8, 60, 80, 310)
        Me.DoubleHardCheckListBoxDTab.CheckOnClick = True
        Me.DoubleHardCheckListBoxDTab.Items.AddRange(New Object() {"4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        Me.DoubleSoftLabelDTab = New Label : PlaceMainForm(Me.DoubleTab, Me.DoubleSoftLabelDTab, 104, 40, 90, 16, "Soft totals")
        Me.DoubleSoftCheckListBoxDTab = New CheckedListBox : PlaceMainForm(Me.DoubleTab, Me.DoubleSoftCheckListBoxDTab, 104, 60, 80, 180)
        Me.DoubleSoftCheckListBoxDTab.CheckOnClick = True
        Me.DoubleSoftCheckListBoxDTab.Items.AddRange(New Object() {"12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        Me.LoadDoubleTableButtonDTab = New Button : PlaceMainForm(Me.DoubleTab, Me.LoadDoubleTableButtonDTab, 8, 380, 120, 24, "Load table...")
        Me.SaveDoubleTableButtonDTab = New Button : PlaceMainForm(Me.DoubleTab, Me.SaveDoubleTableButtonDTab, 136, 380, 120, 24, "Save table...")
        Me.DANCheckDTab = New CheckBox : PlaceMainForm(Me.DoubleTab, Me.DANCheckDTab, 280, 8, 300, 20, "Double on any number of cards (DAN)")
        Me.DASCheckDTab = New CheckBox : PlaceMainForm(Me.DoubleTab, Me.DASCheckDTab, 280, 32, 300, 20, "Double after split (DAS)")
        Me.DSoftHardLabelDTab = New Label : PlaceMainForm(Me.DoubleTab, Me.DSoftHardLabelDTab, 280, 62, 180, 16, "Soft double, ace then counts 1")
        Me.DSoftHardComboBoxDTab = New ComboBox : PlaceMainForm(Me.DoubleTab, Me.DSoftHardComboBoxDTab, 464, 58, 100, 21)
        Me.DSoftHardComboBoxDTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.DSoftHardComboBoxDTab.Items.AddRange(New Object() {"No", "19 Only", "All"})
        Me.RDACheckDTab = New CheckBox : PlaceMainForm(Me.DoubleTab, Me.RDACheckDTab, 280, 92, 180, 20, "Redouble (RDA)")
        Me.RDDepthLabelDTab = New Label : PlaceMainForm(Me.DoubleTab, Me.RDDepthLabelDTab, 464, 94, 100, 16, "Times")
        Me.RDDepthBoxDTab = New TextBox : PlaceMainForm(Me.DoubleTab, Me.RDDepthBoxDTab, 568, 92, 40, 20)
        Me.RDAPSCheckDTab = New CheckBox : PlaceMainForm(Me.DoubleTab, Me.RDAPSCheckDTab, 280, 116, 300, 20, "Redouble after split (RDAPS)")
        Me.DDRGroupDTab = New GroupBox : PlaceMainForm(Me.DoubleTab, Me.DDRGroupDTab, 280, 148, 300, 76, "Double down rescue")
        Me.DDRCheckDTab = New CheckBox : PlaceMainForm(Me.DDRGroupDTab, Me.DDRCheckDTab, 12, 20, 200, 20, "Double down rescue (DDR)")
        Me.DDREarlyButtonDTab = New RadioButton : PlaceMainForm(Me.DDRGroupDTab, Me.DDREarlyButtonDTab, 12, 46, 80, 20, "Early")
        Me.DDRLateButtonDTab = New RadioButton : PlaceMainForm(Me.DDRGroupDTab, Me.DDRLateButtonDTab, 100, 46, 80, 20, "Late")
        Me.P21AutowinCheckBoxDTab = New CheckBox : PlaceMainForm(Me.DoubleTab, Me.P21AutowinCheckBoxDTab, 280, 236, 300, 20, "Player 21 wins automatically (P21 autowin)")

        '
        ' Splitting tab (STab)
        '
        Me.SPLLabelSTab = New Label : PlaceMainForm(Me.SplitTab, Me.SPLLabelSTab, 8, 12, 100, 16, "Splits allowed")
        Me.SPLComboBoxSTab = New ComboBox : PlaceMainForm(Me.SplitTab, Me.SPLComboBoxSTab, 112, 8, 80, 21)
        Me.SPLComboBoxSTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.SPLComboBoxSTab.Items.AddRange(New Object() {"None", "SPL1", "SPL2", "SPL3"})
        Me.SplitAllowedLabelSTab = New Label : PlaceMainForm(Me.SplitTab, Me.SplitAllowedLabelSTab, 8, 40, 120, 16, "Pairs that may split")
        Me.SplitAllowedCheckListBoxSTab = New CheckedListBox : PlaceMainForm(Me.SplitTab, Me.SplitAllowedCheckListBoxSTab, 8, 60, 80, 170)
        Me.SplitAllowedCheckListBoxSTab.CheckOnClick = True
        Me.SplitAllowedCheckListBoxSTab.Items.AddRange(New Object() {"A, A", "2, 2", "3, 3", "4, 4", "5, 5", "6, 6", "7, 7", "8, 8", "9, 9", "T, T"})
        Me.SMACheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.SMACheckSTab, 220, 8, 260, 20, "Resplit aces (SMA)")
        Me.HSACheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.HSACheckSTab, 220, 32, 260, 20, "Hit split aces (HSA)")
        Me.DSACheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.DSACheckSTab, 220, 56, 260, 20, "Double split aces (DSA)")
        Me.SSACheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.SSACheckSTab, 220, 80, 260, 20, "Surrender split aces (SSA)")
        Me.BJSplitAcesCheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.BJSplitAcesCheckSTab, 220, 112, 260, 20, "Blackjack after splitting aces")
        Me.BJSplitTensCheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.BJSplitTensCheckSTab, 220, 136, 260, 20, "Blackjack after splitting tens")
        Me.CDGroupSTab = New GroupBox : PlaceMainForm(Me.SplitTab, Me.CDGroupSTab, 220, 168, 260, 52, "Split strategy")
        Me.CDZButtonSTab = New RadioButton : PlaceMainForm(Me.CDGroupSTab, Me.CDZButtonSTab, 12, 20, 70, 20, "CDZ-")
        Me.CDPButtonSTab = New RadioButton : PlaceMainForm(Me.CDGroupSTab, Me.CDPButtonSTab, 88, 20, 70, 20, "CDP")
        Me.CDPNButtonSTab = New RadioButton : PlaceMainForm(Me.CDGroupSTab, Me.CDPNButtonSTab, 164, 20, 70, 20, "CDPN")
        Me.DDRGroupSTab = New GroupBox : PlaceMainForm(Me.SplitTab, Me.DDRGroupSTab, 220, 228, 260, 76, "Double down rescue")
        Me.DDRPSCheckSTab = New CheckBox : PlaceMainForm(Me.DDRGroupSTab, Me.DDRPSCheckSTab, 12, 20, 240, 20, "DDR after split (DDRPS)")
        Me.DDREarlyButtonSTab = New RadioButton : PlaceMainForm(Me.DDRGroupSTab, Me.DDREarlyButtonSTab, 12, 46, 80, 20, "Early")
        Me.DDRLateButtonSTab = New RadioButton : PlaceMainForm(Me.DDRGroupSTab, Me.DDRLateButtonSTab, 100, 46, 80, 20, "Late")
        Me.RDAPSCheckSTab = New CheckBox : PlaceMainForm(Me.SplitTab, Me.RDAPSCheckSTab, 220, 312, 260, 20, "Redouble after split (RDAPS)")

        '
        ' Surrender and special rules tab (SRTab)
        '
        Me.SurrTypeLabelSRTab = New Label : PlaceMainForm(Me.SurrenderTab, Me.SurrTypeLabelSRTab, 8, 12, 80, 16, "Surrender")
        Me.SurrTypeComboBoxSRTab = New ComboBox : PlaceMainForm(Me.SurrenderTab, Me.SurrTypeComboBoxSRTab, 160, 8, 80, 21)
        Me.SurrTypeComboBoxSRTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.SurrTypeComboBoxSRTab.Items.AddRange(New Object() {"None", "Late", "Early"})
        Me.SANCheckSRTab = New CheckBox : PlaceMainForm(Me.SurrenderTab, Me.SANCheckSRTab, 8, 36, 300, 20, "Surrender after any number of cards (SAN)")
        Me.SASCheckSRTab = New CheckBox : PlaceMainForm(Me.SurrenderTab, Me.SASCheckSRTab, 8, 60, 300, 20, "Surrender after split (SAS)")
        Me.SurrPaysLabelSRTab = New Label : PlaceMainForm(Me.SurrenderTab, Me.SurrPaysLabelSRTab, 8, 92, 148, 16, "Surrender pays")
        Me.SurrPaysBoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.SurrPaysBoxSRTab, 160, 90, 56, 20)
        Me.SurrDBJPaysLabelSRTab = New Label : PlaceMainForm(Me.SurrenderTab, Me.SurrDBJPaysLabelSRTab, 8, 118, 148, 16, "Against dealer blackjack")
        Me.SurrDBJPaysBoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.SurrDBJPaysBoxSRTab, 160, 116, 56, 20)
        Me.P21AutowinCheckBoxSRTab = New CheckBox : PlaceMainForm(Me.SurrenderTab, Me.P21AutowinCheckBoxSRTab, 8, 156, 300, 20, "Player 21 wins automatically (P21 autowin)")
        Me.MacauLabelSRTab = New Label : PlaceMainForm(Me.SurrenderTab, Me.MacauLabelSRTab, 8, 186, 148, 16, "Macau")
        Me.MacauComboBoxSRTab = New ComboBox : PlaceMainForm(Me.SurrenderTab, Me.MacauComboBoxSRTab, 160, 182, 80, 21)
        Me.MacauComboBoxSRTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.MacauComboBoxSRTab.Items.AddRange(New Object() {"None", "Macau"})
        Me.PDTiesLabelSRTab = New Label : PlaceMainForm(Me.SurrenderTab, Me.PDTiesLabelSRTab, 8, 220, 400, 32, "Ties: a push against dealer 17, 18, 19, 20, 21 and 22 pays (0 = push)")
        Me.PDTies17BoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.PDTies17BoxSRTab, 8, 256, 48, 20)
        Me.PDTies18BoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.PDTies18BoxSRTab, 64, 256, 48, 20)
        Me.PDTies19BoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.PDTies19BoxSRTab, 120, 256, 48, 20)
        Me.PDTies20BoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.PDTies20BoxSRTab, 176, 256, 48, 20)
        Me.PDTies21BoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.PDTies21BoxSRTab, 232, 256, 48, 20)
        Me.PDTies22BoxSRTab = New TextBox : PlaceMainForm(Me.SurrenderTab, Me.PDTies22BoxSRTab, 288, 256, 48, 20)

        '
        ' Blackjack bonus tab (BJTab)
        '
        Me.BJSuitedLabelBJTab = New Label : PlaceMainForm(Me.BJBonusTab, Me.BJSuitedLabelBJTab, 8, 12, 200, 16, "Suited blackjack pays (0 = none)")
        Me.BJSuitedBoxBJTab = New TextBox : PlaceMainForm(Me.BJBonusTab, Me.BJSuitedBoxBJTab, 212, 10, 56, 20)
        Me.BJSpecSuitLabelBJTab = New Label : PlaceMainForm(Me.BJBonusTab, Me.BJSpecSuitLabelBJTab, 8, 38, 200, 16, "Blackjack of one suit pays")
        Me.BJSpecSuitBoxBJTab = New TextBox : PlaceMainForm(Me.BJBonusTab, Me.BJSpecSuitBoxBJTab, 212, 36, 56, 20)
        Me.BJSuitGroupBJTab = New GroupBox : PlaceMainForm(Me.BJBonusTab, Me.BJSuitGroupBJTab, 276, 4, 340, 52, "Suit")
        Me.BJSpadesButtonBJTab = New RadioButton : PlaceMainForm(Me.BJSuitGroupBJTab, Me.BJSpadesButtonBJTab, 8, 20, 76, 20, "Spades")
        Me.BJHeartsButtonBJTab = New RadioButton : PlaceMainForm(Me.BJSuitGroupBJTab, Me.BJHeartsButtonBJTab, 88, 20, 76, 20, "Hearts")
        Me.BJDiamondsButtonBJTab = New RadioButton : PlaceMainForm(Me.BJSuitGroupBJTab, Me.BJDiamondsButtonBJTab, 168, 20, 80, 20, "Diamonds")
        Me.BJClubsButtonBJTab = New RadioButton : PlaceMainForm(Me.BJSuitGroupBJTab, Me.BJClubsButtonBJTab, 256, 20, 76, 20, "Clubs")
        Me.MustWinCheckBJTab = New CheckBox : PlaceMainForm(Me.BJBonusTab, Me.MustWinCheckBJTab, 8, 64, 400, 20, "Bonus paid only when the dealer has no blackjack")

        Me.Spec10GroupBJTab = New GroupBox : PlaceMainForm(Me.BJBonusTab, Me.Spec10GroupBJTab, 8, 92, 608, 132, "Specific ten")
        Me.Spec10LabelBJTab = New Label : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10LabelBJTab, 8, 22, 196, 16, "Blackjack with the ten pays")
        Me.Spec10BoxBJTab = New TextBox : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10BoxBJTab, 204, 20, 56, 20)
        Me.Spec10SuitedLabelBJTab = New Label : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10SuitedLabelBJTab, 8, 48, 196, 16, "Suited with the ten pays")
        Me.Spec10SuitedBoxBJTab = New TextBox : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10SuitedBoxBJTab, 204, 46, 56, 20)
        Me.Spec10SpecSuitLabelBJTab = New Label : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10SpecSuitLabelBJTab, 8, 74, 196, 16, "The ten of one suit pays")
        Me.Spec10SpecSuitBoxBJTab = New TextBox : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10SpecSuitBoxBJTab, 204, 72, 56, 20)
        Me.Spec10SpadesButtonBJTab = New RadioButton : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10SpadesButtonBJTab, 268, 72, 76, 20, "Spades")
        Me.Spec10HeartsButtonBJTab = New RadioButton : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10HeartsButtonBJTab, 348, 72, 76, 20, "Hearts")
        Me.Spec10DiamondsButtonBJTab = New RadioButton : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10DiamondsButtonBJTab, 428, 72, 80, 20, "Diamonds")
        Me.Spec10ClubsButtonBJTab = New RadioButton : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10ClubsButtonBJTab, 512, 72, 76, 20, "Clubs")
        Me.Spec10FractionLabelBJTab = New Label : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10FractionLabelBJTab, 8, 100, 196, 16, "Fraction of tens that are the ten")
        Me.Spec10FractionBoxBJTab = New TextBox : PlaceMainForm(Me.Spec10GroupBJTab, Me.Spec10FractionBoxBJTab, 204, 98, 56, 20)

        Me.BonusRulesLabelBJTab = New Label : PlaceMainForm(Me.BJBonusTab, Me.BonusRulesLabelBJTab, 8, 236, 200, 16, "Bonus rules (checked = on)")
        Me.BonusRulesCheckListBoxBJTab = New CheckedListBox : PlaceMainForm(Me.BJBonusTab, Me.BonusRulesCheckListBoxBJTab, 8, 256, 300, 180)
        Me.BonusRulesCheckListBoxBJTab.CheckOnClick = True
        Me.LoadBonusRulesButtonBJTab = New Button : PlaceMainForm(Me.BJBonusTab, Me.LoadBonusRulesButtonBJTab, 8, 444, 140, 24, "Load bonus rules...")

        '
        ' Forced strategy tab (FSTab): tables on pages 0 to 3, the rules list on page 4
        '
        Me.ForcedStratTabControlFSTab = New TabControl : PlaceMainForm(Me.ForcedStratTab, Me.ForcedStratTabControlFSTab, 4, 4, 824, 510)
        Me.HardTDTabFSTab = New TabPage("Hard Totals")
        Me.SoftTDTabFSTab = New TabPage("Soft Totals")
        Me.HardCDTabFSTab = New TabPage("Hard 2-Card Hands")
        Me.SoftPairCDTabFSTab = New TabPage("Soft 2-Card Hands / Pairs")
        Me.ForcedRulesTabFSTab = New TabPage("Forced Rules")
        Me.ForcedStratTabControlFSTab.TabPages.AddRange(New TabPage() {Me.HardTDTabFSTab, Me.SoftTDTabFSTab, Me.HardCDTabFSTab, Me.SoftPairCDTabFSTab, Me.ForcedRulesTabFSTab})
        Me.HardTDGroupFSTab = New GroupBox : PlaceMainForm(Me.HardTDTabFSTab, Me.HardTDGroupFSTab, 8, 4, 348, 460, "Hard totals")
        Me.SoftTDGroupFSTab = New GroupBox : PlaceMainForm(Me.SoftTDTabFSTab, Me.SoftTDGroupFSTab, 8, 4, 348, 272, "Soft totals")
        Me.SoftCDGroupFSTab = New GroupBox : PlaceMainForm(Me.SoftPairCDTabFSTab, Me.SoftCDGroupFSTab, 8, 4, 348, 272, "Soft 2-card hands")
        Me.PairCDGroupFSTab = New GroupBox : PlaceMainForm(Me.SoftPairCDTabFSTab, Me.PairCDGroupFSTab, 368, 4, 348, 296, "Pairs")

        ' The cell and row combo boxes move into the group that was clicked and stay hidden
        ' until then.
        Me.ForcedTableComboboxFSTab = New ComboBox : PlaceMainForm(Me.HardTDGroupFSTab, Me.ForcedTableComboboxFSTab, 0, 0, 56, 21)
        Me.HardTDLabelComboboxFSTab = New ComboBox : PlaceMainForm(Me.HardTDGroupFSTab, Me.HardTDLabelComboboxFSTab, 0, 0, 56, 21)
        Me.SoftTDLabelComboboxFSTab = New ComboBox : PlaceMainForm(Me.SoftTDGroupFSTab, Me.SoftTDLabelComboboxFSTab, 0, 0, 56, 21)
        Me.HardCDLabelComboboxFSTab = New ComboBox : PlaceMainForm(Me.HardCDTabFSTab, Me.HardCDLabelComboboxFSTab, 0, 0, 56, 21)
        Me.SoftCDLabelComboboxFSTab = New ComboBox : PlaceMainForm(Me.SoftCDGroupFSTab, Me.SoftCDLabelComboboxFSTab, 0, 0, 56, 21)
        Me.PairCDLabelComboboxFSTab = New ComboBox : PlaceMainForm(Me.PairCDGroupFSTab, Me.PairCDLabelComboboxFSTab, 0, 0, 56, 21)
        Me.ForcedTableComboboxFSTab.Visible = False
        Me.HardTDLabelComboboxFSTab.Visible = False
        Me.SoftTDLabelComboboxFSTab.Visible = False
        Me.HardCDLabelComboboxFSTab.Visible = False
        Me.SoftCDLabelComboboxFSTab.Visible = False
        Me.PairCDLabelComboboxFSTab.Visible = False

        ' Table settings and files, below the tables
        Me.ForcednCDLabelFSTab = New Label : PlaceMainForm(Me.ForcedStratTab, Me.ForcednCDLabelFSTab, 8, 524, 136, 16, "N-card tables (0 = off)")
        Me.ForcednCDBoxFSTab = New TextBox : PlaceMainForm(Me.ForcedStratTab, Me.ForcednCDBoxFSTab, 148, 522, 40, 20)
        Me.ForcedTablePreCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedStratTab, Me.ForcedTablePreCheckFSTab, 200, 522, 140, 20, "Tables pre-split")
        Me.ForcedTablePostCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedStratTab, Me.ForcedTablePostCheckFSTab, 344, 522, 140, 20, "Tables post-split")
        Me.ClearForcedTablesButtonFSTab = New Button : PlaceMainForm(Me.ForcedStratTab, Me.ClearForcedTablesButtonFSTab, 488, 520, 104, 24, "Clear tables")
        Me.LoadForcedTablesButtonFSTab = New Button : PlaceMainForm(Me.ForcedStratTab, Me.LoadForcedTablesButtonFSTab, 600, 520, 104, 24, "Load tables...")
        Me.SaveForcedTablesButtonFSTab = New Button : PlaceMainForm(Me.ForcedStratTab, Me.SaveForcedTablesButtonFSTab, 712, 520, 104, 24, "Save tables...")
        Me.LoadColorTableButtonFSTab = New Button : PlaceMainForm(Me.ForcedStratTab, Me.LoadColorTableButtonFSTab, 488, 550, 104, 24, "Load colours...")
        Me.SaveColorTableButtonFSTab = New Button : PlaceMainForm(Me.ForcedStratTab, Me.SaveColorTableButtonFSTab, 600, 550, 104, 24, "Save colours...")
        Me.RestoreColorTableButtonFSTab = New Button : PlaceMainForm(Me.ForcedStratTab, Me.RestoreColorTableButtonFSTab, 712, 550, 104, 24, "Default colours")

        ' Forced rules page: the list and its buttons on the left, the rule being edited on the
        ' right.
        Me.ForcedRulesCheckListBoxFSTab = New CheckedListBox : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.ForcedRulesCheckListBoxFSTab, 8, 8, 180, 260)
        Me.AddForcedRuleButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.AddForcedRuleButtonFSTab, 8, 276, 88, 24, "Add")
        Me.UpdateForcedRuleButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.UpdateForcedRuleButtonFSTab, 100, 276, 88, 24, "Update")
        Me.DeleteForcedRuleButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.DeleteForcedRuleButtonFSTab, 8, 304, 88, 24, "Delete")
        Me.DeleteAllForcedRulesButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.DeleteAllForcedRulesButtonFSTab, 100, 304, 88, 24, "Delete all")
        Me.MoveForcedRulesUpButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.MoveForcedRulesUpButtonFSTab, 8, 332, 88, 24, "Move up")
        Me.MoveForcedRulesDownButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.MoveForcedRulesDownButtonFSTab, 100, 332, 88, 24, "Move down")
        Me.RenameRuleButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.RenameRuleButtonFSTab, 8, 360, 88, 24, "Rename")
        Me.RestoreDefaultForcedRulesButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.RestoreDefaultForcedRulesButtonFSTab, 100, 360, 88, 24, "Defaults")
        Me.UncheckAllForcedRulesButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.UncheckAllForcedRulesButtonFSTab, 8, 388, 88, 24, "Uncheck all")
        Me.ClearForcedRuleButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.ClearForcedRuleButtonFSTab, 100, 388, 88, 24, "Clear")
        Me.LoadForcedRulesButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.LoadForcedRulesButtonFSTab, 8, 416, 88, 24, "Load...")
        Me.SaveForcedRulesButtonFSTab = New Button : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.SaveForcedRulesButtonFSTab, 100, 416, 88, 24, "Save...")

        Me.ForcedRuleDetailsGroupFSTab = New GroupBox : PlaceMainForm(Me.ForcedRulesTabFSTab, Me.ForcedRuleDetailsGroupFSTab, 194, 4, 616, 320, "Rule")
        Me.ForcedRuleNameLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.ForcedRuleNameLabelFSTab, 8, 26, 48, 16, "Name")
        Me.ForcedRuleNameBoxFSTab = New TextBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.ForcedRuleNameBoxFSTab, 60, 24, 200, 20)
        Me.UpcardLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.UpcardLabelFSTab, 280, 26, 52, 16, "Upcard")
        Me.UpcardComboBoxFSTab = New ComboBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.UpcardComboBoxFSTab, 336, 22, 64, 21)
        Me.UpcardComboBoxFSTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.UpcardComboBoxFSTab.Items.AddRange(New Object() {"Any", "A", "2", "3", "4", "5", "6", "7", "8", "9", "T"})
        Me.StrategyLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.StrategyLabelFSTab, 416, 26, 56, 16, "Strategy")
        Me.ForcedRuleStratBoxFSTab = New TextBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.ForcedRuleStratBoxFSTab, 476, 24, 40, 20)
        Me.ForcedRuleStratBoxFSTab.ReadOnly = True
        Me.ForcedRuleStratBoxFSTab.TextAlign = HorizontalAlignment.Center
        Me.StrategyComboBoxFSTab = New ComboBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.StrategyComboBoxFSTab, 524, 22, 84, 21)
        Me.StrategyComboBoxFSTab.Visible = False

        Me.HandCompCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandCompCheckFSTab, 8, 120, 180, 20, "Hand composition")
        Me.CAceLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.CAceLabelFSTab, 288, 100, 32, 16, "A")
        Me.C2LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C2LabelFSTab, 320, 100, 32, 16, "2")
        Me.C3LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C3LabelFSTab, 352, 100, 32, 16, "3")
        Me.C4LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C4LabelFSTab, 384, 100, 32, 16, "4")
        Me.C5LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C5LabelFSTab, 416, 100, 32, 16, "5")
        Me.C6LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C6LabelFSTab, 448, 100, 32, 16, "6")
        Me.C7LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C7LabelFSTab, 480, 100, 32, 16, "7")
        Me.C8LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C8LabelFSTab, 512, 100, 32, 16, "8")
        Me.C9LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C9LabelFSTab, 544, 100, 32, 16, "9")
        Me.C10LabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.C10LabelFSTab, 576, 100, 32, 16, "T")
        Me.ExactMatchCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.ExactMatchCheckFSTab, 8, 148, 180, 20, "Exact match")
        Me.TotalLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.TotalLabelFSTab, 288, 150, 44, 16, "Total")
        Me.TotalBoxFSTab = New TextBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.TotalBoxFSTab, 336, 148, 40, 20)
        Me.TotalBoxFSTab.ReadOnly = True
        Me.SoftLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.SoftLabelFSTab, 392, 150, 36, 16, "Soft")
        Me.SoftCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.SoftCheckFSTab, 432, 148, 20, 20)
        Me.SoftCheckFSTab.AutoCheck = False
        Me.NCardsLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.NCardsLabelFSTab, 464, 150, 44, 16, "Cards")
        Me.NCardsBoxFSTab = New TextBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.NCardsBoxFSTab, 512, 148, 40, 20)
        Me.NCardsBoxFSTab.ReadOnly = True

        Me.HandTotalSizeCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandTotalSizeCheckFSTab, 8, 200, 180, 20, "Hand total / size")
        Me.HandTotalLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandTotalLabelFSTab, 288, 202, 44, 16, "Total")
        Me.HandTotalComboBoxFSTab = New ComboBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandTotalComboBoxFSTab, 336, 198, 52, 21)
        Me.HandTotalComboBoxFSTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.HandTotalComboBoxFSTab.Items.AddRange(New Object() {"Any", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        Me.HandSoftLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandSoftLabelFSTab, 392, 202, 36, 16, "Soft")
        Me.HandSoftCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandSoftCheckFSTab, 432, 200, 20, 20)
        Me.HandNCardsLabelFSTab = New Label : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandNCardsLabelFSTab, 464, 202, 44, 16, "Cards")
        Me.HandNCardsComboBoxFSTab = New ComboBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.HandNCardsComboBoxFSTab, 512, 198, 52, 21)
        Me.HandNCardsComboBoxFSTab.DropDownStyle = ComboBoxStyle.DropDownList
        Me.HandNCardsComboBoxFSTab.Items.AddRange(New Object() {"Any", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
        Me.OrMoreCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.OrMoreCheckFSTab, 336, 228, 88, 20, "Or more")
        Me.OrLessCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.OrLessCheckFSTab, 432, 228, 88, 20, "Or less")

        Me.PreSplitCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.PreSplitCheckFSTab, 8, 280, 100, 20, "Pre-split")
        Me.PostSplitCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.PostSplitCheckFSTab, 112, 280, 100, 20, "Post-split")
        Me.PostDoubleCheckFSTab = New CheckBox : PlaceMainForm(Me.ForcedRuleDetailsGroupFSTab, Me.PostDoubleCheckFSTab, 216, 280, 100, 20, "Post-double")

        '
        ' BJCAMainForm
        '
        Me.ClientSize = New System.Drawing.Size(844, 632)
        Me.Controls.Add(Me.MainTabControl)
        Me.Menu = Me.MainMenu1
        Me.Name = "BJCAMainForm"
        Me.Text = "BJCA"
        Me.ResumeLayout(False)

    End Sub

End Class
