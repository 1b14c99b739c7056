' Main window: the rule set on the tabs, its files and defaults, the menus and the joining of the tabs.
Imports System.IO

Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dealer probabilities kept between computations and handed to each one. The Use and Save DP
    ''' Dictionary menu items decide whether a computation reads it and adds to it.
    ''' </summary>
    Private DPDictionary As New BJCADealerProbsDictionary

#Region " Rule set on the form "

    ''' <summary>
    ''' Reads every tab into FormRules, the shoe to analyse included: the forced shoe, or the
    ''' decks of the main shoe (for an infinite deck one deck, which gives the proportions).
    ''' </summary>
    Private Sub GetFormRules()

        Dim card, decks, index As Integer

        With FormRules

            ' Shoe
            .InfiniteDeck = InfiniteDecksButtonShTab.Checked
            .ForcedShoeOn = ForcedShoeCheckShTab.Checked
            .SpanishDecks = SpanishDecksCheckBoxShTab.Checked
            .NumDecks = CInt(NDecksBoxShTab.Text)
            GetFormForcedShoe()
            .Shoe = New BJCAShoeClass
            If .ForcedShoeOn Then
                .DeckType = "Forced"
                .Shoe.Reset(.ForcedShoe)
            Else
                If .InfiniteDeck Then
                    .DeckType = "Infinite"
                    decks = 1
                Else
                    .DeckType = CStr(.NumDecks)
                    decks = .NumDecks
                End If
                .Shoe.AddDecks(decks, .SpanishDecks)
            End If

            ' Dealer and blackjack
            If S17ButtonMTab.Checked Then .StandOnSoft = CS17 Else .StandOnSoft = 18
            .CheckAce = CheckAceCheckMTab.Checked
            .CheckTen = CheckTenCheckMTab.Checked
            .ENHC = ENHCButtonMTab.Checked
            .BBO = BBOButtonMTab.Checked
            .OBBO = OBBOButtonMTab.Checked
            .AOBBO = AOBBOButtonMTab.Checked
            .BJPays = CDbl(BJPaysBoxMTab.Text)
            For card = 1 To 10
                .UCAllowed(card) = UpcardsCheckListBoxMTab.GetItemChecked(card - 1)
            Next

            ' Doubling
            .DoubleType = DoubleTypeComboBoxDTab.Text
            GetFormDoubleTable()
            .DAN = DANCheckDTab.Checked
            .DAS = DASCheckDTab.Checked
            .DSoft19Hard = (DSoftHardComboBoxDTab.SelectedIndex = 1)
            .DSoftAllHard = (DSoftHardComboBoxDTab.SelectedIndex = 2)
            .RDA = RDACheckDTab.Checked
            .RDDepth = CInt(RDDepthBoxDTab.Text)
            .RDAPS = RDAPSCheckDTab.Checked
            .DDR = DDRCheckDTab.Checked
            ' DDRType 1 is late and 2 early.
            If DDRLateButtonDTab.Checked Then .DDRType = 1 Else .DDRType = 2
            .DDRPS = DDRPSCheckSTab.Checked

            ' Splitting
            .SPL = SPLComboBoxSTab.SelectedIndex
            For card = 1 To 10
                .SplitAllowed(card) = SplitAllowedCheckListBoxSTab.GetItemChecked(card - 1)
            Next
            .SMA = SMACheckSTab.Checked
            .HSA = HSACheckSTab.Checked
            .DSA = DSACheckSTab.Checked
            .SSA = SSACheckSTab.Checked
            .CDP = CDPButtonSTab.Checked
            .CDPN = CDPNButtonSTab.Checked
            .BJSplitAces = BJSplitAcesCheckSTab.Checked
            .BJSplitTens = BJSplitTensCheckSTab.Checked

            ' Surrender and special rules
            .SurrType = SurrTypeComboBoxSRTab.Text
            .SAN = SANCheckSRTab.Checked
            .SAS = SASCheckSRTab.Checked
            .SurrPays = CDbl(SurrPaysBoxSRTab.Text)
            .SurrDBJPays = CDbl(SurrDBJPaysBoxSRTab.Text)
            .P21AutoWin = P21AutowinCheckBoxDTab.Checked
            .MacauType = MacauComboBoxSRTab.Text
            .PDTies(17) = CDbl(PDTies17BoxSRTab.Text)
            .PDTies(18) = CDbl(PDTies18BoxSRTab.Text)
            .PDTies(19) = CDbl(PDTies19BoxSRTab.Text)
            .PDTies(20) = CDbl(PDTies20BoxSRTab.Text)
            .PDTies(21) = CDbl(PDTies21BoxSRTab.Text)
            .PDTies(22) = CDbl(PDTies22BoxSRTab.Text)

            ' Bonus rules: the list's check marks switch the rules on.
            .BonusRuleOn = False
            For index = 0 To .BonusRulesList.NumRules - 1
                .BonusRulesList.L(index).RuleOn = BonusRulesCheckListBoxBJTab.GetItemChecked(index)
                If .BonusRulesList.L(index).RuleOn Then .BonusRuleOn = True
            Next

            ' Blackjack bonuses. A payoff of 0 leaves its bonus off; SuitToWin and Upcard are the
            ' suits 0 to 3 (spades, hearts, diamonds, clubs).
            With .BJBonuses
                .PayoffSuited = CDbl(BJSuitedBoxBJTab.Text)
                .PayoffSpecificSuit = CDbl(BJSpecSuitBoxBJTab.Text)
                .SpecificSuit = (.PayoffSpecificSuit <> 0)
                .SuitToWin = GetSuitButton(BJSpadesButtonBJTab, BJHeartsButtonBJTab, BJDiamondsButtonBJTab)
                .MustWin = MustWinCheckBJTab.Checked
                .PayoffGeneralBJ = CDbl(Spec10BoxBJTab.Text)
                .PayoffGeneral = CDbl(Spec10SuitedBoxBJTab.Text)
                .PayoffUCGeneral = CDbl(Spec10SpecSuitBoxBJTab.Text)
                .Upcard = GetSuitButton(Spec10SpadesButtonBJTab, Spec10HeartsButtonBJTab, Spec10DiamondsButtonBJTab)
                .PostSplit = (.PayoffUCGeneral <> 0)
                .SpecificTen = (.PayoffGeneralBJ <> 0 Or .PayoffGeneral <> 0 Or .PayoffUCGeneral <> 0)
                .SpecificTenFraction = CDbl(Spec10FractionBoxBJTab.Text)
                .Suited = (.PayoffSuited <> 0 Or .SpecificSuit Or .SpecificTen)
            End With

            ' Forced strategy
            GetForcedRulesOn()
            GetFormForcedTables()
            .ForcedStrat.ForcednCD = CInt(ForcednCDBoxFSTab.Text)
            .ForcedStrat.ForcedTablePreSplit = ForcedTablePreCheckFSTab.Checked
            .ForcedStrat.ForcedTablePostSplit = ForcedTablePostCheckFSTab.Checked

        End With

    End Sub

    ''' <summary>
    ''' Puts every rule of FormRules back on the tabs. The Shoe tab's handlers keep the main tab
    ''' in step.
    ''' </summary>
    Private Sub LoadFormRules()

        Dim card As Integer

        With FormRules

            ' Shoe
            NDecksBoxShTab.Text = CStr(.NumDecks)
            NDecksBoxMTab.Text = CStr(.NumDecks)
            FiniteDecksButtonShTab.Checked = Not .InfiniteDeck
            InfiniteDecksButtonShTab.Checked = .InfiniteDeck
            SpanishDecksCheckBoxShTab.Checked = .SpanishDecks
            ForcedShoeCheckShTab.Checked = .ForcedShoeOn
            LoadFormForcedShoe()

            ' Dealer and blackjack
            S17ButtonMTab.Checked = (.StandOnSoft = CS17)
            H17ButtonMTab.Checked = (.StandOnSoft <> CS17)
            If .ENHC Then
                ENHCButtonMTab.Checked = True
            ElseIf .BBO Then
                BBOButtonMTab.Checked = True
            ElseIf .OBBO Then
                OBBOButtonMTab.Checked = True
            ElseIf .AOBBO Then
                AOBBOButtonMTab.Checked = True
            Else
                OBOButtonMTab.Checked = True
            End If
            CheckAceCheckMTab.Checked = .CheckAce
            CheckTenCheckMTab.Checked = .CheckTen
            BJPaysBoxMTab.Text = CStr(.BJPays)
            For card = 1 To 10
                UpcardsCheckListBoxMTab.SetItemChecked(card - 1, .UCAllowed(card))
            Next

            ' Doubling: the type first, since choosing it fills the table with its totals.
            DoubleTypeComboBoxDTab.SelectedIndex = Math.Max(0, DoubleTypeComboBoxDTab.Items.IndexOf(.DoubleType))
            LoadFormDoubleTable()
            DANCheckDTab.Checked = .DAN
            DASCheckDTab.Checked = .DAS
            If .DSoftAllHard Then
                DSoftHardComboBoxDTab.SelectedIndex = 2
            ElseIf .DSoft19Hard Then
                DSoftHardComboBoxDTab.SelectedIndex = 1
            Else
                DSoftHardComboBoxDTab.SelectedIndex = 0
            End If
            RDACheckDTab.Checked = .RDA
            RDDepthBoxDTab.Text = CStr(Math.Max(1, .RDDepth))
            RDAPSCheckDTab.Checked = .RDAPS
            DDRCheckDTab.Checked = .DDR
            DDRLateButtonDTab.Checked = (.DDRType = 1)
            DDREarlyButtonDTab.Checked = (.DDRType <> 1)
            DDRPSCheckSTab.Checked = .DDRPS

            ' Splitting
            SPLComboBoxSTab.SelectedIndex = .SPL
            For card = 1 To 10
                SplitAllowedCheckListBoxSTab.SetItemChecked(card - 1, .SplitAllowed(card))
            Next
            SMACheckSTab.Checked = .SMA
            HSACheckSTab.Checked = .HSA
            DSACheckSTab.Checked = .DSA
            SSACheckSTab.Checked = .SSA
            If .CDP Then
                CDPButtonSTab.Checked = True
            ElseIf .CDPN Then
                CDPNButtonSTab.Checked = True
            Else
                CDZButtonSTab.Checked = True
            End If
            BJSplitAcesCheckSTab.Checked = .BJSplitAces
            BJSplitTensCheckSTab.Checked = .BJSplitTens

            ' Surrender and special rules
            SurrTypeComboBoxSRTab.SelectedIndex = Math.Max(0, SurrTypeComboBoxSRTab.Items.IndexOf(.SurrType))
            SANCheckSRTab.Checked = .SAN
            SASCheckSRTab.Checked = .SAS
            SurrPaysBoxSRTab.Text = CStr(.SurrPays)
            SurrDBJPaysBoxSRTab.Text = CStr(.SurrDBJPays)
            P21AutowinCheckBoxDTab.Checked = .P21AutoWin
            MacauComboBoxSRTab.SelectedIndex = Math.Max(0, MacauComboBoxSRTab.Items.IndexOf(.MacauType))
            PDTies17BoxSRTab.Text = CStr(.PDTies(17))
            PDTies18BoxSRTab.Text = CStr(.PDTies(18))
            PDTies19BoxSRTab.Text = CStr(.PDTies(19))
            PDTies20BoxSRTab.Text = CStr(.PDTies(20))
            PDTies21BoxSRTab.Text = CStr(.PDTies(21))
            PDTies22BoxSRTab.Text = CStr(.PDTies(22))

            ' Bonuses
            LoadFormBonusRulesList(.BonusRulesList, False)
            With .BJBonuses
                BJSuitedBoxBJTab.Text = CStr(.PayoffSuited)
                BJSpecSuitBoxBJTab.Text = CStr(.PayoffSpecificSuit)
                SetSuitButton(.SuitToWin, BJSpadesButtonBJTab, BJHeartsButtonBJTab, BJDiamondsButtonBJTab, BJClubsButtonBJTab)
                MustWinCheckBJTab.Checked = .MustWin
                Spec10BoxBJTab.Text = CStr(.PayoffGeneralBJ)
                Spec10SuitedBoxBJTab.Text = CStr(.PayoffGeneral)
                Spec10SpecSuitBoxBJTab.Text = CStr(.PayoffUCGeneral)
                SetSuitButton(.Upcard, Spec10SpadesButtonBJTab, Spec10HeartsButtonBJTab, Spec10DiamondsButtonBJTab, Spec10ClubsButtonBJTab)
                Spec10FractionBoxBJTab.Text = CStr(.SpecificTenFraction)
            End With
            ' Its check sets which of the specific-ten inputs are open.
            Spec10SpecSuitBoxBJTab_Validating(Spec10SpecSuitBoxBJTab, New System.ComponentModel.CancelEventArgs)

            ' Forced strategy. The table check that stays on is set first, so that the two are
            ' never both off on the way (that shows a warning).
            ForcednCDBoxFSTab.Text = CStr(.ForcedStrat.ForcednCD)
            If .ForcedStrat.ForcedTablePreSplit Then
                ForcedTablePreCheckFSTab.Checked = True
                ForcedTablePostCheckFSTab.Checked = .ForcedStrat.ForcedTablePostSplit
            Else
                ForcedTablePostCheckFSTab.Checked = .ForcedStrat.ForcedTablePostSplit
                ForcedTablePreCheckFSTab.Checked = False
            End If
            LoadFormForcedTables()
            LoadFormForcedRulesList(.ForcedStrat.ForcedRulesList, False)

        End With

        LoadFormColorTable()

    End Sub

    ''' <summary>
    ''' The suit (0 spades, 1 hearts, 2 diamonds, 3 clubs) of a group of four suit buttons.
    ''' </summary>
    Private Function GetSuitButton(ByVal spades As RadioButton, ByVal hearts As RadioButton, ByVal diamonds As RadioButton) As Integer
        If spades.Checked Then Return 0
        If hearts.Checked Then Return 1
        If diamonds.Checked Then Return 2
        Return 3
    End Function

    Private Sub SetSuitButton(ByVal suit As Integer, ByVal spades As RadioButton, ByVal hearts As RadioButton, ByVal diamonds As RadioButton, ByVal clubs As RadioButton)
        spades.Checked = (suit = 0)
        hearts.Checked = (suit = 1)
        diamonds.Checked = (suit = 2)
        clubs.Checked = (suit > 2)
    End Sub

    ''' <summary>
    ''' Copies the list's check marks into the rules' RuleOn. The list holds one row per rule, in
    ''' the same order.
    ''' </summary>
    Private Sub GetForcedRulesOn()
        Dim index As Integer
        For index = 0 To FormRules.ForcedStrat.ForcedRulesList.NumRules - 1
            FormRules.ForcedStrat.ForcedRulesList.L(index).RuleOn = ForcedRulesCheckListBoxFSTab.GetItemChecked(index)
        Next
    End Sub

    ''' <summary>
    ''' DoubleTable(total, 1) is a hard total 4 to 21 and DoubleTable(total, 0) a soft total 12 to
    ''' 21, True where a first double is allowed.
    ''' </summary>
    Private Sub GetFormDoubleTable()
        Dim total As Integer
        For total = 4 To 21
            FormRules.DoubleTable(total, 1) = DoubleHardCheckListBoxDTab.GetItemChecked(total - 4)
            If total >= 12 Then
                FormRules.DoubleTable(total, 0) = DoubleSoftCheckListBoxDTab.GetItemChecked(total - 12)
            Else
                FormRules.DoubleTable(total, 0) = False
            End If
        Next
    End Sub

    Private Sub LoadFormDoubleTable()
        Dim total As Integer
        For total = 4 To 21
            DoubleHardCheckListBoxDTab.SetItemChecked(total - 4, FormRules.DoubleTable(total, 1))
            If total >= 12 Then DoubleSoftCheckListBoxDTab.SetItemChecked(total - 12, FormRules.DoubleTable(total, 0))
        Next
    End Sub

    ''' <summary>
    ''' Redraws every forced-strategy cell and the rule's strategy box in the colours of
    ''' FormRules.ColorTable.
    ''' </summary>
    Private Sub LoadFormColorTable()
        Dim box As BJCAShared.IndexedTextBox
        For Each box In HardTDForcedTableArray
            box.BackColor = FormRules.ColorTable.C(box.Index)
        Next
        For Each box In SoftTDForcedTableArray
            box.BackColor = FormRules.ColorTable.C(box.Index)
        Next
        For Each box In HardCDForcedTableArray
            box.BackColor = FormRules.ColorTable.C(box.Index)
        Next
        For Each box In SoftCDForcedTableArray
            box.BackColor = FormRules.ColorTable.C(box.Index)
        Next
        For Each box In PairCDForcedTableArray
            box.BackColor = FormRules.ColorTable.C(box.Index)
        Next
        ForcedRuleStratBoxFSTab.BackColor = FormRules.ColorTable.C(CurrentForcedRuleStrat)
    End Sub

    ''' <summary>
    ''' Shows brList in the bonus rules list, checked where a rule is on, and keeps it in
    ''' FormRules.BonusRulesList: in place of the rules there, or after them when append is set.
    ''' </summary>
    Private Sub LoadFormBonusRulesList(ByVal brList As BJCABonusRulesListClass, Optional ByVal append As Boolean = False)

        ' A copy, because brList may be the list that is deleted below.
        Dim pbrList As BJCABonusRulesListClass = CType(CloneObject(brList), BJCABonusRulesListClass)
        Dim index As Integer

        If Not append Then DeleteAllBonusRules()

        For index = 0 To pbrList.NumRules - 1
            ReDim Preserve FormRules.BonusRulesList.L(FormRules.BonusRulesList.NumRules)
            FormRules.BonusRulesList.L(FormRules.BonusRulesList.NumRules) = pbrList.L(index)
            FormRules.BonusRulesList.NumRules += 1
            BonusRulesCheckListBoxBJTab.Items.Add(pbrList.L(index).Name, pbrList.L(index).RuleOn)
        Next index

    End Sub

    Private Sub DeleteAllBonusRules()
        BonusRulesCheckListBoxBJTab.Items.Clear()
        FormRules.BonusRulesList = New BJCABonusRulesListClass
    End Sub

#End Region

#Region " Built-in defaults "

    Private Sub RestoreDefaultBonusRules()
        DeleteAllBonusRules()
        FormRules.FileNames.BonusRulesFileName = "Default"
    End Sub

    Private Sub RestoreDefaultForcedRules()
        FormRules.FileNames.ForcedRulesFileName = "Default"
        LoadFormForcedRulesList(FormRules.DefaultForcedRulesList, False)
    End Sub

    Private Sub RestoreDefaultColorTable()
        FormRules.ColorTable = New BJCAColorTableClass
        FormRules.FileNames.ColorTableFileName = "Default"
        LoadFormColorTable()
    End Sub

    ''' <summary>
    ''' Doubling on any two cards.
    ''' </summary>
    Private Sub RestoreDefaultDoubleTable()
        Dim total As Integer
        For total = 4 To 21
            FormRules.DoubleTable(total, 0) = True
            FormRules.DoubleTable(total, 1) = True
        Next
        FormRules.FileNames.DoubleTableFileName = "Default"
        LoadFormDoubleTable()
    End Sub

    ''' <summary>
    ''' One deck, the shoe of a new rule set.
    ''' </summary>
    Private Sub RestoreDefaultForcedShoe()
        FormRules.ForcedShoe = New BJCARulesClass().Shoe
        FormRules.FileNames.ForcedShoeFileName = "Default"
        LoadFormForcedShoe()
    End Sub

    Private Sub RestoreDefaultForcedTables()
        FormRules.ForcedStrat.ForcedTableRulesList.Empty()
        FormRules.FileNames.ForcedTablesFileName = "Default"
        LoadFormForcedTables()
    End Sub

    ''' <summary>
    ''' The built-in rule set: a new FormRules, whose forced shoe starts as its own one-deck shoe,
    ''' with the forced tables applying before and after a split.
    ''' </summary>
    Private Sub RestoreDefaultRules()
        FormRules = New BJCAFormRulesClass
        FormRules.ForcedShoe.Reset(FormRules.Shoe)
        FormRules.ForcedStrat.ForcedTablePreSplit = True
        FormRules.ForcedStrat.ForcedTablePostSplit = True
        LoadFormRules()
    End Sub

    ''' <summary>
    ''' The folder of the program's own file, where its help text and defaults are.
    ''' </summary>
    Private Function ProgramFolder() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' The rule set that Set Defaults keeps, beside the program.
    ''' </summary>
    Private Function DefaultsFileName() As String
        Return Path.Combine(ProgramFolder(), "BJCADefaults" & FormRules.FileNames.RuleSetFileExt)
    End Function

    ''' <summary>
    ''' The rule set the program starts with and New goes back to: the kept defaults, or the
    ''' built-in ones when none are kept (or the file is no rule set).
    ''' </summary>
    Private Sub LoadStartRules()
        RefDecksBoxShTab.Text = CStr(6)
        If File.Exists(DefaultsFileName()) Then
            If LoadRuleSet(DefaultsFileName()) Then Exit Sub
        End If
        RestoreDefaultRules()
    End Sub

    ''' <summary>
    ''' Makes the rule set in fileName the form's rule set. A file that is not a rule set leaves
    ''' the form as it was and gives False.
    ''' </summary>
    Private Function LoadRuleSet(ByVal fileName As String) As Boolean
        Dim newRules As BJCAFormRulesClass
        Try
            newRules = LoadObjectFile(fileName)
        Catch
            Return False
        End Try
        FormRules = newRules
        LoadFormRules()
        Return True
    End Function

    Private Sub LoadRuleSetFile()
        Dim OpenFileDialog As New OpenFileDialog

        With OpenFileDialog
            .CheckFileExists = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.RuleSetFileExt
            .FileName = GetFileName(FormRules.FileNames.RuleSetFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Rule Set Files (*" + FormRules.FileNames.RuleSetFileExt + ")|*" + FormRules.FileNames.RuleSetFileExt
            .ValidateNames = True
        End With
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            If LoadRuleSet(OpenFileDialog.FileName) Then
                FormRules.FileNames.RuleSetFileName = OpenFileDialog.FileName
                FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
            Else
                MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Rule Set file.")
            End If
        End If

        OpenFileDialog.Dispose()

    End Sub

#End Region

#Region " Menus "

    Private Sub NewMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewMenuItem.Click
        LoadStartRules()
    End Sub

    Private Sub OpenRuleSetMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenRuleSetMenuItem.Click
        LoadRuleSetFile()
    End Sub

    Private Sub SaveRuleSetMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveRuleSetMenuItem.Click
        ' The box being edited is checked first, as leaving it would.
        If ValidateActiveBox() Then SaveRuleSetFile()
    End Sub

    Private Sub SetDefaultsMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetDefaultsMenuItem.Click
        If ValidateActiveBox() Then
            GetFormRules()
            SaveObjectFile(DefaultsFileName(), FormRules)
        End If
    End Sub

    Private Sub RestoreDefaultsMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreDefaultsMenuItem.Click
        RestoreDefaultRules()
    End Sub

    ''' <summary>
    ''' These items are check marks that the computations read.
    ''' </summary>
    Private Sub CheckMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PSExceptionsMenuItem.Click, UseDPDictionaryMenuItem.Click, SaveDPDictionaryMenuItem.Click, ComputeTDMenuItem.Click, ComputeTCMenuItem.Click, ComputeForcedMenuItem.Click, RTSPL1EstMenuItem.Click, RTSmallMenuItem.Click
        CType(sender, MenuItem).Checked = Not CType(sender, MenuItem).Checked
    End Sub

    ''' <summary>
    ''' Reads the tabs into FormRules for a computation. False, after a message, when a box holds an
    ''' invalid entry or the engine cannot take the shoe.
    ''' </summary>
    Private Function GetFormRulesToCompute() As Boolean
        Dim problem As String
        If Not ValidateActiveBox() Then Return False
        GetFormRules()
        problem = ShoeProblem()
        If problem <> "" Then MsgBox(problem)
        Return problem = ""
    End Function

    ''' <summary>
    ''' Runs the Validating checks of the box being edited and of the controls holding it, as
    ''' leaving it would; Mono leaves Validate undone, and a menu click takes no focus. False when
    ''' one refuses its entry.
    ''' </summary>
    Private Function ValidateActiveBox() As Boolean
        Dim box As Control = ActiveControl
        Dim e As New System.ComponentModel.CancelEventArgs
        Dim onValidating As Reflection.MethodInfo = GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Do While Not box Is Nothing AndAlso Not box Is Me AndAlso Not e.Cancel
            onValidating.Invoke(box, New Object() {e})
            box = box.Parent
        Loop
        Return Not e.Cancel
    End Function

    ''' <summary>
    ''' The reason the engine cannot take FormRules.Shoe, or "" when it can: a shoe with no cards,
    ''' or suits that do not add up to the cards of their rank.
    ''' </summary>
    Private Function ShoeProblem() As String
        Dim card, suit, cards, suits As Integer
        For card = 1 To 10
            suits = 0
            For suit = 0 To 3
                suits += FormRules.Shoe.Suits(card, suit)
            Next
            If suits <> FormRules.Shoe.Cards(card) Then Return "The suits of the shoe do not add up to its cards. Please correct the forced shoe."
            cards += FormRules.Shoe.Cards(card)
        Next
        If cards <= 0 Then Return "The shoe has no cards. Please enter a shoe with cards in it."
        Return ""
    End Function

    Private Sub CalcNowMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcNowMenuItem.Click

        Dim Results As New BJCA
        Dim ResultsForm As BJCAResultsForm

        If Not GetFormRulesToCompute() Then Exit Sub

        Cursor = Cursors.WaitCursor
        Results.TD.ComputeStrat = ComputeTDMenuItem.Checked
        Results.TC.ComputeStrat = ComputeTCMenuItem.Checked
        Results.Forced.ComputeStrat = ComputeForcedMenuItem.Checked
        Results.ForcedRulesList = CType(CloneObject(FormRules.ForcedStrat.ForcedRulesList), BJCAForcedRulesListClass)
        Results.ForcedTableRulesList = CType(CloneObject(FormRules.ForcedStrat.ForcedTableRulesList), BJCAForcedRulesListClass)
        Results.ForcednCD = FormRules.ForcedStrat.ForcednCD
        Results.ForcedTablePreSplit = FormRules.ForcedStrat.ForcedTablePreSplit
        Results.ForcedTablePostSplit = FormRules.ForcedStrat.ForcedTablePostSplit
        Results.PrintPSExceptions = PSExceptionsMenuItem.Checked
        Results.UseDPDictionary = UseDPDictionaryMenuItem.Checked
        Results.SaveDPDictionary = SaveDPDictionaryMenuItem.Checked
        Results.ColorTable = FormRules.ColorTable
        Results.ExcelFilePath = Path.Combine(Application.StartupPath, "BJCA.xls")
        Results.ComputeAll(FormRules, DPDictionary)
        Cursor = Cursors.Default

        ' The results window keeps its own copy of the rules it was computed with.
        ResultsForm = New BJCAResultsForm
        ResultsForm.Results = Results
        ResultsForm.FormRules = CType(CloneObject(FormRules), BJCAFormRulesClass)
        ResultsForm.InitializeForm()
        ResultsForm.LoadFormResults()
        ResultsForm.Show()

    End Sub

    ''' <summary>
    ''' Real-time analysis of one hand against one upcard on FormRules as last read from the tabs,
    ''' through BJCART as the engine gives it. With SPL1 Estimate checked the splits are estimated
    ''' with one split. Gives Nothing for a hand (two or more cards, at most 21) or upcard (one
    ''' card) that is not valid, or that the shoe cannot deal.
    ''' </summary>
    Private Function ComputeRT(ByVal handText As String, ByVal upcardText As String) As String

        Dim hand As BJCAHandClass = GetStringHand(handText)
        Dim upHand As BJCAHandClass = GetStringHand(upcardText)
        Dim upcard, card, suit As Integer
        Dim RTRules As BJCAFormRulesClass
        Dim CA As New BJCA
        Dim RT As BJCARealtimeHandClass
        Dim text As String

        If Not ValidCardString(handText) Or Not ValidCardString(upcardText) Or hand.NumCards < 2 Or hand.Total > 21 Or upHand.NumCards <> 1 Then Return Nothing
        For card = 1 To 10
            If upHand.Cards(card) = 1 Then upcard = card
        Next

        If Not FormRules.InfiniteDeck Or FormRules.ForcedShoeOn Then
            For card = 1 To 10
                If hand.Cards(card) + upHand.Cards(card) > FormRules.Shoe.Cards(card) Then Return Nothing
            Next
        End If

        RTRules = CType(CloneObject(FormRules), BJCAFormRulesClass)
        If RTSPL1EstMenuItem.Checked And RTRules.SPL > 1 Then RTRules.SPL = 1
        CA.UseDPDictionary = UseDPDictionaryMenuItem.Checked
        CA.SaveDPDictionary = SaveDPDictionaryMenuItem.Checked
        RT = CA.BJCART(hand, upcard, False, 0, RTRules, DPDictionary)

        With RT.Hand
            text = "Hand " & GetHandString(hand) & " against " & GetHandString(upHand) & vbCrLf & vbCrLf
            text &= "Play: " & Constants.StratLongText(.Strat(upcard)) & "   EV " & Format(.StratEV(upcard), "0.000000") & vbCrLf & vbCrLf
            text &= "Stand EV:" & vbTab & Format(.StandEV(upcard), "0.000000") & vbCrLf
            text &= "Hit EV:" & vbTab & vbTab & Format(.HitEV(upcard), "0.000000") & vbCrLf
            If .DAllowed(upcard) Then text &= "Double EV:" & vbTab & Format(.DEV(upcard), "0.000000") & vbCrLf
            If .RAllowed(upcard) <> 0 Then text &= "Surrender EV:" & vbTab & Format(.SurrEV(upcard), "0.000000") & vbCrLf
            If .PAllowed(upcard) Then text &= "Split EV:" & vbTab & Format(.SplitEV(upcard), "0.000000") & vbCrLf
        End With
        If Not RT.SuitedEVs Is Nothing Then
            For suit = 0 To 3
                text &= "Suited " & New String() {"spades", "hearts", "diamonds", "clubs"}(suit) & " EV:" & vbTab & Format(RT.SuitedEVs.SuitedStratEV(upcard, suit), "0.000000") & vbCrLf
            Next
        End If

        Return text

    End Function

    Private Sub StartRTMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartRTMenuItem.Click

        Dim handText, upcardText, text As String

        If Not GetFormRulesToCompute() Then Exit Sub

        handText = InputBox("Player hand (A, 2-9, T), e.g. T6:", "Realtime")
        If handText = "" Then Exit Sub
        upcardText = InputBox("Dealer upcard (A, 2-9, T):", "Realtime")
        If upcardText = "" Then Exit Sub

        Cursor = Cursors.WaitCursor
        text = ComputeRT(handText, upcardText)
        Cursor = Cursors.Default
        If text Is Nothing Then
            MsgBox("Please enter a hand of two or more cards totalling 21 or less and a single upcard, with A, 2 to 9 and T, that the shoe can deal.")
        Else
            MsgBox(text, MsgBoxStyle.OkOnly, "Realtime")
        End If

    End Sub

    Private Sub HelpFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpFileMenuItem.Click
        Dim helpFile As String = Path.Combine(ProgramFolder(), "BJCAHelp.txt")
        Dim TextForm As BJCATextForm
        If Not File.Exists(helpFile) Then
            MsgBox("The help file " + helpFile + " was not found.")
        Else
            TextForm = New BJCATextForm
            TextForm.Text = "BJCA Help"
            TextForm.RichTextBoxTextForm.Text = File.ReadAllText(helpFile)
            TextForm.Show()
        End If
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        MsgBox(Application.ProductName & ", a blackjack combinatorial analyzer" & vbCrLf & "Version " & Application.ProductVersion, MsgBoxStyle.OkOnly, "About")
    End Sub

#End Region

#Region " Tabs kept in step, and the joining of the tabs "

    Private Sub FiniteDecksButtonMTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiniteDecksButtonMTab.CheckedChanged
        If FiniteDecksButtonShTab.Checked <> FiniteDecksButtonMTab.Checked Then FiniteDecksButtonShTab.Checked = FiniteDecksButtonMTab.Checked
    End Sub

    Private Sub InfiniteDecksButtonMTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfiniteDecksButtonMTab.CheckedChanged
        If InfiniteDecksButtonShTab.Checked <> InfiniteDecksButtonMTab.Checked Then InfiniteDecksButtonShTab.Checked = InfiniteDecksButtonMTab.Checked
    End Sub

    Private Sub ForcedShoeCheckMTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForcedShoeCheckMTab.CheckedChanged
        If ForcedShoeCheckShTab.Checked <> ForcedShoeCheckMTab.Checked Then ForcedShoeCheckShTab.Checked = ForcedShoeCheckMTab.Checked
    End Sub

    Private Sub SpanishDecksCheckBoxMTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpanishDecksCheckBoxMTab.CheckedChanged
        If SpanishDecksCheckBoxShTab.Checked <> SpanishDecksCheckBoxMTab.Checked Then SpanishDecksCheckBoxShTab.Checked = SpanishDecksCheckBoxMTab.Checked
    End Sub

    Private Sub NDecksBoxMTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NDecksBoxMTab.Validating
        ' The same check as the Shoe tab's box, in the other direction.
        If BJCAShared.CheckValidInteger(NDecksBoxMTab.Text, 1, Constants.MaxDecks, True) Then
            NDecksBoxShTab.Text = NDecksBoxMTab.Text
        Else
            NDecksBoxMTab.Text = NDecksBoxShTab.Text
            e.Cancel = True
        End If
    End Sub

    Private Sub SpanishDecksRefCheckBoxShTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpanishDecksRefCheckBoxShTab.CheckedChanged
        ' The reference shoe is worked out again with or without the Spanish tens.
        RefDecksBoxShTab_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Player 21 autowin counts only when the dealer takes the bets of busted or doubled hands
    ''' before a blackjack (BBO, OBBO, AOBBO), so it is open only then.
    ''' </summary>
    Private Sub HoleCardButtonMTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AOBBOButtonMTab.CheckedChanged, BBOButtonMTab.CheckedChanged, OBBOButtonMTab.CheckedChanged, ENHCButtonMTab.CheckedChanged, OBOButtonMTab.CheckedChanged
        P21AutowinCheckBoxDTab.Enabled = BBOButtonMTab.Checked Or OBBOButtonMTab.Checked Or AOBBOButtonMTab.Checked
        P21AutowinCheckBoxSRTab.Enabled = P21AutowinCheckBoxDTab.Enabled
    End Sub

    Private Sub DDREarlyButtonDTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDREarlyButtonDTab.CheckedChanged
        If DDREarlyButtonSTab.Checked <> DDREarlyButtonDTab.Checked Then DDREarlyButtonSTab.Checked = DDREarlyButtonDTab.Checked
    End Sub

    Private Sub DDRLateButtonDTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDRLateButtonDTab.CheckedChanged
        If DDRLateButtonSTab.Checked <> DDRLateButtonDTab.Checked Then DDRLateButtonSTab.Checked = DDRLateButtonDTab.Checked
    End Sub

    Private Sub DDREarlyButtonSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDREarlyButtonSTab.CheckedChanged
        If DDREarlyButtonDTab.Checked <> DDREarlyButtonSTab.Checked Then DDREarlyButtonDTab.Checked = DDREarlyButtonSTab.Checked
    End Sub

    Private Sub DDRLateButtonSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDRLateButtonSTab.CheckedChanged
        If DDRLateButtonDTab.Checked <> DDRLateButtonSTab.Checked Then DDRLateButtonDTab.Checked = DDRLateButtonSTab.Checked
    End Sub

    Private Sub P21AutowinCheckBoxDTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles P21AutowinCheckBoxDTab.CheckedChanged
        If P21AutowinCheckBoxSRTab.Checked <> P21AutowinCheckBoxDTab.Checked Then P21AutowinCheckBoxSRTab.Checked = P21AutowinCheckBoxDTab.Checked
    End Sub

    Private Sub P21AutowinCheckBoxSRTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles P21AutowinCheckBoxSRTab.CheckedChanged
        If P21AutowinCheckBoxDTab.Checked <> P21AutowinCheckBoxSRTab.Checked Then P21AutowinCheckBoxDTab.Checked = P21AutowinCheckBoxSRTab.Checked
    End Sub

    Private Sub RDAPSCheckDTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDAPSCheckDTab.CheckedChanged
        If RDAPSCheckSTab.Checked <> RDAPSCheckDTab.Checked Then RDAPSCheckSTab.Checked = RDAPSCheckDTab.Checked
    End Sub

    Private Sub RDAPSCheckSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDAPSCheckSTab.CheckedChanged
        If RDAPSCheckDTab.Checked <> RDAPSCheckSTab.Checked Then RDAPSCheckDTab.Checked = RDAPSCheckSTab.Checked
    End Sub

    ''' <summary>
    ''' Choosing a double type fills the double table with its totals; with Table the totals are
    ''' left to be checked by hand.
    ''' </summary>
    Private Sub DoubleTypeComboBoxDTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoubleTypeComboBoxDTab.SelectedIndexChanged
        Dim total As Integer
        Dim kind As Integer = DoubleTypeComboBoxDTab.SelectedIndex
        If kind < 0 Or kind > 2 Then Exit Sub
        For total = 4 To 21
            DoubleHardCheckListBoxDTab.SetItemChecked(total - 4, kind = 0 Or (kind = 1 And total >= 9 And total <= 11) Or (kind = 2 And total >= 10 And total <= 11))
            If total >= 12 Then DoubleSoftCheckListBoxDTab.SetItemChecked(total - 12, kind = 0)
        Next
    End Sub

    ''' <summary>
    ''' The two boxes are one choice: the rule is given by its hand composition or by its total and
    ''' size. The rule is shown again in the chosen way, which opens the inputs of that way.
    ''' </summary>
    Private Sub HandCompCheckFSTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HandCompCheckFSTab.CheckedChanged, HandTotalSizeCheckFSTab.CheckedChanged
        If HandCompCheckFSTab.Checked = HandTotalSizeCheckFSTab.Checked Then
            If sender Is HandCompCheckFSTab Then
                HandTotalSizeCheckFSTab.Checked = Not HandCompCheckFSTab.Checked
            Else
                HandCompCheckFSTab.Checked = Not HandTotalSizeCheckFSTab.Checked
            End If
        ElseIf ForcedRule.UseSpecificHand <> HandCompCheckFSTab.Checked Then
            GetFormCurrentForcedRule()
            LoadFormForcedRule(-1)
        End If
    End Sub

    Private Sub Spec10BoxBJTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Spec10BoxBJTab.Validating

        ' The same check as its two neighbours, which also opens the fraction box.
        If CheckValidDecimal(Spec10BoxBJTab.Text, -1, 1000000, True) = False Then
            Spec10BoxBJTab.Text = 0
            e.Cancel = True
        End If

        If Spec10BoxBJTab.Text = 0 And Spec10SuitedBoxBJTab.Text = 0 And Spec10SpecSuitBoxBJTab.Text = 0 Then
            Spec10FractionBoxBJTab.Enabled = False
        Else
            Spec10FractionBoxBJTab.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The payoff boxes of the rule set must hold numbers.
    ''' </summary>
    Private Sub RuleNumberBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BJPaysBoxMTab.Validating, SurrPaysBoxSRTab.Validating, SurrDBJPaysBoxSRTab.Validating, PDTies17BoxSRTab.Validating, PDTies18BoxSRTab.Validating, PDTies19BoxSRTab.Validating, PDTies20BoxSRTab.Validating, PDTies21BoxSRTab.Validating, PDTies22BoxSRTab.Validating, BJSuitedBoxBJTab.Validating, BJSpecSuitBoxBJTab.Validating
        If Not CheckValidDecimal(CType(sender, TextBox).Text, -1000000, 1000000, True) Then e.Cancel = True
    End Sub

    Private Sub RDDepthBoxDTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RDDepthBoxDTab.Validating
        If Not CheckValidInteger(RDDepthBoxDTab.Text, 1, 10, True) Then e.Cancel = True
    End Sub

#End Region

#Region " File buttons "

    Private Sub CopyRefShoeButtonShTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyRefShoeButtonShTab.Click
        CopyRefShoe()
    End Sub

    Private Sub LoadForcedShoeButtonShTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadForcedShoeButtonShTab.Click
        LoadForcedShoeFile()
    End Sub

    Private Sub SaveForcedShoeButtonShTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveForcedShoeButtonShTab.Click
        SaveForcedShoeFile()
    End Sub

    Private Sub LoadDoubleTableButtonDTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadDoubleTableButtonDTab.Click
        LoadDoubleTableFile()
    End Sub

    Private Sub SaveDoubleTableButtonDTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveDoubleTableButtonDTab.Click
        SaveDoubleTableFile()
    End Sub

    Private Sub LoadBonusRulesButtonBJTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadBonusRulesButtonBJTab.Click
        LoadBonusRulesFile()
    End Sub

    Private Sub LoadForcedRulesButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadForcedRulesButtonFSTab.Click
        LoadForcedRulesFile()
    End Sub

    Private Sub SaveForcedRulesButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveForcedRulesButtonFSTab.Click
        SaveForcedRulesFile()
    End Sub

    Private Sub LoadForcedTablesButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadForcedTablesButtonFSTab.Click
        LoadForcedTablesFile()
    End Sub

    Private Sub SaveForcedTablesButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveForcedTablesButtonFSTab.Click
        SaveForcedTablesFile()
    End Sub

    Private Sub LoadColorTableButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadColorTableButtonFSTab.Click
        LoadColorTableFile()
    End Sub

    Private Sub SaveColorTableButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveColorTableButtonFSTab.Click
        SaveColorTableFile()
    End Sub

    Private Sub RestoreColorTableButtonFSTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreColorTableButtonFSTab.Click
        RestoreDefaultColorTable()
    End Sub

#End Region

#Region " Upcard labels "

    ''' <summary>
    ''' Upcard headings over a table's ten columns: 2 to 9 and T from x on, step apart, and the
    ''' ace last, as the cells run.
    ''' </summary>
    Private Sub PopulateUpcardLabels(ByVal container As Control, ByVal x As Integer, ByVal y As Integer, ByVal stepX As Integer)
        Dim j As Integer
        Dim L As Label
        For j = 2 To 11
            L = New Label
            L.TextAlign = ContentAlignment.TopCenter
            L.Size = New Size(stepX, 16)
            L.Location = New Point(x + (j - 2) * stepX, y)
            Select Case j
                Case 10
                    L.Text = "T"
                Case 11
                    L.Text = "A"
                Case Else
                    L.Text = CStr(j)
            End Select
            container.Controls.Add(L)
        Next
    End Sub

#End Region

End Class
