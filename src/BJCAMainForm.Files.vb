Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The n-card text box and the two split checkboxes are not held in FormRules.ForcedStrat.
    ''' SaveForcedTablesFile copies their values into the saved object, and only the dialog branch
    ''' of LoadForcedTablesFile writes them back from a file.
    ''' </summary>
    Friend WithEvents ForcednCDBoxFSTab As System.Windows.Forms.TextBox
    Friend WithEvents ForcedTablePostCheckFSTab As System.Windows.Forms.CheckBox
    Friend WithEvents ForcedTablePreCheckFSTab As System.Windows.Forms.CheckBox

#Region "Load and Save files"
    ''' <summary>
    ''' With getName False, the file whose name is already stored is reloaded without a dialog. Any
    ''' exception, from reading the file or from filling the form, shows a message and restores the
    ''' default bonus rules. With getName True, the user picks a file, and a failed load leaves the
    ''' current list and stored file name as they were.
    ''' </summary>
    Private Sub LoadBonusRulesFile(Optional ByVal getName As Boolean = True)
        Dim newBonusRulesList As New BJCABonusRulesListClass
        'load form bonus rules
        If getName = False Then
            Try
                ' A file that holds another type fails the conversion on this assignment and goes
                ' to the Catch, the same as an unreadable file.
                FormRules.BonusRulesList = LoadObjectFile(FormRules.FileNames.BonusRulesFileName)
                LoadFormBonusRulesList(FormRules.BonusRulesList, False)
            Catch
                MsgBox("The file: " + GetFileName(FormRules.FileNames.BonusRulesFileName) + " is not a valid Bonus Rules file.")
                RestoreDefaultBonusRules()
            Finally
            End Try
        Else
            ' The dialog opens in DefaultPath with the last used file name already filled in.
            ' AddExtension appends DefaultExt when the user types a name without one, and
            ' CheckFileExists rejects names of files that are not there.
            Dim OpenFileDialog As New OpenFileDialog
            Dim LoadSucceeded As Boolean
            With OpenFileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .AddExtension = True
                .DefaultExt = FormRules.FileNames.BonusRulesFileExt
                .FileName = GetFileName(FormRules.FileNames.BonusRulesFileName)
                .InitialDirectory = FormRules.FileNames.DefaultPath
                ' The filter is a description and a pattern joined by "|". For an extension ".abc"
                ' it reads "Bonus Rules Files (*.abc)|*.abc", so only files with that extension
                ' are listed.
                .Filter = "Bonus Rules Files (*" + FormRules.FileNames.BonusRulesFileExt + ")|*" + FormRules.FileNames.BonusRulesFileExt
                .ValidateNames = True
            End With
            ' Cancel skips loading entirely. The dialog is still disposed after the If.
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                ' The file is read into a local first, so an unreadable file throws before
                ' DeleteAllBonusRules runs, and the current list survives a failed load.
                Try
                    'Try to load the new bonus rules list
                    newBonusRulesList = LoadObjectFile(OpenFileDialog.FileName)
                    'delete the current bonus rules list
                    DeleteAllBonusRules()
                    FormRules.BonusRulesList = CloneObject(newBonusRulesList)
                    ' The file name and DefaultPath change only after a good load, so the next
                    ' dialog of any kind opens in the folder of the last file used.
                    FormRules.FileNames.BonusRulesFileName = OpenFileDialog.FileName
                    FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
                    LoadSucceeded = True
                Catch
                    MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Bonus Rules file.")
                    LoadSucceeded = False
                End Try
                ' The form is filled outside the Try, so an exception from LoadFormBonusRulesList
                ' is not reported as an invalid file.
                If LoadSucceeded Then
                    LoadFormBonusRulesList(FormRules.BonusRulesList, False)
                End If
            End If
            OpenFileDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' GetForcedRulesOn is called before the dialog is shown, so it runs even when the user cancels
    ''' the save.
    ''' </summary>
    Private Sub SaveForcedRulesFile()
        Dim SaveFileDialog As New SaveFileDialog

        'Possibly get changes in form if that's what user wants....
        GetForcedRulesOn()
        ' OverwritePrompt asks before replacing an existing file. CheckPathExists rejects folders
        ' that do not exist.
        With SaveFileDialog
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.ForcedRulesFileExt
            .FileName = GetFileName(FormRules.FileNames.ForcedRulesFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Forced Rules Files (*" + FormRules.FileNames.ForcedRulesFileExt + ")|*" + FormRules.FileNames.ForcedRulesFileExt
            .ValidateNames = True
        End With
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' Only the forced rules list is written, not the whole ForcedStrat.
            ' LoadForcedRulesFile reads that same list type back.
            SaveObjectFile(SaveFileDialog.FileName, FormRules.ForcedStrat.ForcedRulesList)
            ' The stored name and folder change only when the user confirms the save.
            FormRules.FileNames.ForcedRulesFileName = SaveFileDialog.FileName
            FormRules.FileNames.DefaultPath = GetPath(SaveFileDialog.FileName)
        End If
        SaveFileDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Same two paths as the bonus rules load. The no-dialog path falls back to the default forced
    ''' rules on any exception. The dialog path keeps the current rules when the chosen file fails
    ''' to load.
    ''' </summary>
    Private Sub LoadForcedRulesFile(Optional ByVal getName As Boolean = True)
        Dim newForcedRulesList As New BJCAForcedRulesListClass
        'Load form forced rules
        If getName = False Then
            Try
                FormRules.ForcedStrat.ForcedRulesList = LoadObjectFile(FormRules.FileNames.ForcedRulesFileName)
                LoadFormForcedRulesList(FormRules.ForcedStrat.ForcedRulesList, False)
            Catch
                MsgBox("The file: " + GetFileName(FormRules.FileNames.ForcedRulesFileName) + " is not a valid Forced Rules file.")
                RestoreDefaultForcedRules()
            Finally

            End Try
        Else
            Dim OpenFileDialog As New OpenFileDialog
            Dim LoadSucceeded As Boolean
            With OpenFileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .AddExtension = True
                .DefaultExt = FormRules.FileNames.ForcedRulesFileExt
                .FileName = GetFileName(FormRules.FileNames.ForcedRulesFileName)
                .InitialDirectory = FormRules.FileNames.DefaultPath
                .Filter = "Forced Rules Files (*" + FormRules.FileNames.ForcedRulesFileExt + ")|*" + FormRules.FileNames.ForcedRulesFileExt
                .ValidateNames = True
            End With
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' Reading before DeleteAllForcedRules means an unreadable file throws first,
                    ' so neither the listbox rows nor the stored rules are removed.
                    newForcedRulesList = LoadObjectFile(OpenFileDialog.FileName)
                    ' DeleteAllForcedRules empties the listbox, so the rows of the new list are
                    ' not shown beside rows of the old one.
                    DeleteAllForcedRules()
                    ' The whole list object is replaced here. Stale stored rules therefore do not
                    ' survive, even when DeleteAllForcedRules did nothing because the listbox had
                    ' no rows.
                    FormRules.ForcedStrat.ForcedRulesList = CloneObject(newForcedRulesList)
                    FormRules.FileNames.ForcedRulesFileName = OpenFileDialog.FileName
                    FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
                    LoadSucceeded = True
                Catch
                    MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Forced Rules file.")
                    LoadSucceeded = False
                End Try
                If LoadSucceeded Then
                    ' LoadFormForcedRulesList runs outside the Try, so its exceptions are not
                    ' reported as an invalid file.
                    LoadFormForcedRulesList(FormRules.ForcedStrat.ForcedRulesList, False)
                End If
            End If
            OpenFileDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The colour table is written as it stands in FormRules. There is no read-back from the form
    ''' first, unlike the double table, forced shoe and forced tables saves.
    ''' </summary>
    Private Sub SaveColorTableFile()
        Dim SaveFileDialog As New SaveFileDialog
        With SaveFileDialog
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.ColorTableFileExt
            .FileName = GetFileName(FormRules.FileNames.ColorTableFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Color Table Files (*" + FormRules.FileNames.ColorTableFileExt + ")|*" + FormRules.FileNames.ColorTableFileExt
            .ValidateNames = True
        End With
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            SaveObjectFile(SaveFileDialog.FileName, FormRules.ColorTable)
            FormRules.FileNames.ColorTableFileName = SaveFileDialog.FileName
            FormRules.FileNames.DefaultPath = GetPath(SaveFileDialog.FileName)
        End If
        SaveFileDialog.Dispose()
    End Sub

    ''' <summary>
    ''' No delete step is needed here, unlike the rules lists: the table is replaced in a single
    ''' assignment.
    ''' </summary>
    Private Sub LoadColorTableFile(Optional ByVal getName As Boolean = True)
        'Load form color table
        If getName = False Then
            Try
                FormRules.ColorTable = LoadObjectFile(FormRules.FileNames.ColorTableFileName)
                LoadFormColorTable()
            Catch
                MsgBox("The file: " + GetFileName(FormRules.FileNames.ColorTableFileName) + " is not a valid Color Table file.")
                RestoreDefaultColorTable()
            Finally
            End Try
        Else
            Dim OpenFileDialog As New OpenFileDialog
            Dim LoadSucceeded As Boolean
            With OpenFileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .AddExtension = True
                .DefaultExt = FormRules.FileNames.ColorTableFileExt
                .FileName = GetFileName(FormRules.FileNames.ColorTableFileName)
                .InitialDirectory = FormRules.FileNames.DefaultPath
                .Filter = "Color Table Files (*" + FormRules.FileNames.ColorTableFileExt + ")|*" + FormRules.FileNames.ColorTableFileExt
                .ValidateNames = True
            End With
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' If LoadObjectFile throws, this assignment never happens and
                    ' FormRules.ColorTable keeps its previous table. The form is refreshed only
                    ' after a good load.
                    FormRules.ColorTable = LoadObjectFile(OpenFileDialog.FileName)
                    FormRules.FileNames.ColorTableFileName = OpenFileDialog.FileName
                    FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
                    LoadSucceeded = True
                Catch
                    MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Color Table file.")
                    LoadSucceeded = False
                End Try
                If LoadSucceeded = True Then
                    LoadFormColorTable()
                End If
            End If
            OpenFileDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' GetFormDoubleTable is called only after OK and before FormRules.DoubleTable is written. A
    ''' cancelled dialog therefore skips both.
    ''' </summary>
    Private Sub SaveDoubleTableFile()
        Dim SaveFileDialog As New SaveFileDialog
        With SaveFileDialog
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.DoubleTableFileExt
            .FileName = GetFileName(FormRules.FileNames.DoubleTableFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Double Table Files (*" + FormRules.FileNames.DoubleTableFileExt + ")|*" + FormRules.FileNames.DoubleTableFileExt
            .ValidateNames = True
        End With
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            GetFormDoubleTable()
            SaveObjectFile(SaveFileDialog.FileName, FormRules.DoubleTable)
            FormRules.FileNames.DoubleTableFileName = SaveFileDialog.FileName
            FormRules.FileNames.DefaultPath = GetPath(SaveFileDialog.FileName)
        End If
        SaveFileDialog.Dispose()
    End Sub

    Private Sub LoadDoubleTableFile(Optional ByVal getName As Boolean = True)
        'Load form double table
        If getName = False Then
            Try
                ' The Catch also covers LoadFormDoubleTable, so a table that loads but fails to
                ' display is replaced by the defaults as well.
                FormRules.DoubleTable = LoadObjectFile(FormRules.FileNames.DoubleTableFileName)
                LoadFormDoubleTable()
            Catch
                MsgBox("The file: " + GetFileName(FormRules.FileNames.DoubleTableFileName) + " is not a valid Double Table file.")
                RestoreDefaultDoubleTable()
            Finally
            End Try
        Else
            Dim OpenFileDialog As New OpenFileDialog
            Dim LoadSucceeded As Boolean
            With OpenFileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .AddExtension = True
                .DefaultExt = FormRules.FileNames.DoubleTableFileExt
                .FileName = GetFileName(FormRules.FileNames.DoubleTableFileName)
                .InitialDirectory = FormRules.FileNames.DefaultPath
                .Filter = "Double Table Files (*" + FormRules.FileNames.DoubleTableFileExt + ")|*" + FormRules.FileNames.DoubleTableFileExt
                .ValidateNames = True
            End With
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' A failed read leaves FormRules.DoubleTable unchanged, because the exception
                    ' comes before the assignment completes.
                    FormRules.DoubleTable = LoadObjectFile(OpenFileDialog.FileName)
                    FormRules.FileNames.DoubleTableFileName = OpenFileDialog.FileName
                    FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
                    LoadSucceeded = True
                Catch
                    MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Double Table file.")
                    LoadSucceeded = False
                End Try
                'load form double table
                If LoadSucceeded Then
                    LoadFormDoubleTable()
                End If
            End If
            OpenFileDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Same order as the double table save: GetFormForcedShoe runs only after OK, just before
    ''' FormRules.ForcedShoe is written.
    ''' </summary>
    Private Sub SaveForcedShoeFile()
        Dim SaveFileDialog As New SaveFileDialog
        With SaveFileDialog
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.ForcedShoeFileExt
            .FileName = GetFileName(FormRules.FileNames.ForcedShoeFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Forced Shoe Files (*" + FormRules.FileNames.ForcedShoeFileExt + ")|*" + FormRules.FileNames.ForcedShoeFileExt
            .ValidateNames = True
        End With
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            GetFormForcedShoe()
            SaveObjectFile(SaveFileDialog.FileName, FormRules.ForcedShoe)
            FormRules.FileNames.ForcedShoeFileName = SaveFileDialog.FileName
            FormRules.FileNames.DefaultPath = GetPath(SaveFileDialog.FileName)
        End If
        SaveFileDialog.Dispose()
    End Sub

    Private Sub LoadForcedShoeFile(Optional ByVal getName As Boolean = True)
        'Load form forced shoe
        If getName = False Then
            Try
                ' An exception from LoadFormForcedShoe is also caught here, and the default shoe
                ' is restored.
                FormRules.ForcedShoe = LoadObjectFile(FormRules.FileNames.ForcedShoeFileName)
                LoadFormForcedShoe()
            Catch
                MsgBox("The file: " + GetFileName(FormRules.FileNames.ForcedShoeFileName) + " is not a valid Forced Shoe file.")
                RestoreDefaultForcedShoe()
            Finally
            End Try
        Else
            Dim OpenFileDialog As New OpenFileDialog
            Dim LoadSucceeded As Boolean
            With OpenFileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .AddExtension = True
                .DefaultExt = FormRules.FileNames.ForcedShoeFileExt
                .FileName = GetFileName(FormRules.FileNames.ForcedShoeFileName)
                .InitialDirectory = FormRules.FileNames.DefaultPath
                .Filter = "Forced Shoe Files (*" + FormRules.FileNames.ForcedShoeFileExt + ")|*" + FormRules.FileNames.ForcedShoeFileExt
                .ValidateNames = True
            End With
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' A failed read leaves FormRules.ForcedShoe and the stored file name
                    ' unchanged. LoadFormForcedShoe then does not run.
                    FormRules.ForcedShoe = LoadObjectFile(OpenFileDialog.FileName)
                    FormRules.FileNames.ForcedShoeFileName = OpenFileDialog.FileName
                    FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
                    LoadSucceeded = True
                Catch
                    MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Forced Shoe file.")
                    LoadSucceeded = False
                End Try
                'load form forced shoe
                If LoadSucceeded Then
                    LoadFormForcedShoe()
                End If
            End If
            OpenFileDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The saved object bundles the forced table rules list with the n-card value and the two split
    ''' checkbox states, so one file restores all four.
    ''' </summary>
    Private Sub SaveForcedTablesFile()
        Dim SaveFileDialog As New SaveFileDialog
        ' A fresh wrapper is built on each call, so it never carries values from an earlier save.
        Dim forcedTable As New BJCAForcedRulesTableClass

        With SaveFileDialog
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.ForcedTablesFileExt
            .FileName = GetFileName(FormRules.FileNames.ForcedTablesFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Forced Tables Files (*" + FormRules.FileNames.ForcedTablesFileExt + ")|*" + FormRules.FileNames.ForcedTablesFileExt
            .ValidateNames = True
        End With
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' GetFormForcedTables runs before the list is cloned, so the clone holds the list as
            ' it stands after that call.
            GetFormForcedTables()
            ' The list is cloned into the wrapper rather than shared with FormRules.
            forcedTable.ForcedTableRulesList = CloneObject(FormRules.ForcedStrat.ForcedTableRulesList)
            ' CInt needs numeric text in the n-card box. Other text throws here, before
            ' SaveObjectFile, so no file is written and the stored file name does not change.
            forcedTable.ForcednCD = CInt(ForcednCDBoxFSTab.Text)
            forcedTable.ForcedTablePreSplit = ForcedTablePreCheckFSTab.Checked
            forcedTable.ForcedTablePostSplit = ForcedTablePostCheckFSTab.Checked
            SaveObjectFile(SaveFileDialog.FileName, forcedTable)
            FormRules.FileNames.ForcedTablesFileName = SaveFileDialog.FileName
            FormRules.FileNames.DefaultPath = GetPath(SaveFileDialog.FileName)
        End If
        SaveFileDialog.Dispose()
    End Sub

    Private Sub LoadForcedTablesFile(Optional ByVal getName As Boolean = True)
        'Load form forced tables
        If getName = False Then
            Try
                ' This path takes only ForcedTableRulesList from the file. The n-card box and the
                ' split checkboxes keep their current values. If the file holds another type,
                ' CType throws and the Catch restores the default tables.
                FormRules.ForcedStrat.ForcedTableRulesList = CType(LoadObjectFile(FormRules.FileNames.ForcedTablesFileName), BJCAForcedRulesTableClass).ForcedTableRulesList
                LoadFormForcedTables()
            Catch
                MsgBox("The file: " + GetFileName(FormRules.FileNames.ForcedTablesFileName) + " is not a valid Forced Tables file.")
                RestoreDefaultForcedTables()
            Finally
            End Try
        Else
            Dim OpenFileDialog As New OpenFileDialog
            Dim LoadSucceeded As Boolean
            Dim forcedTable As BJCAForcedRulesTableClass
            With OpenFileDialog
                .CheckFileExists = True
                .CheckPathExists = True
                .AddExtension = True
                .DefaultExt = FormRules.FileNames.ForcedTablesFileExt
                .FileName = GetFileName(FormRules.FileNames.ForcedTablesFileName)
                .InitialDirectory = FormRules.FileNames.DefaultPath
                .Filter = "Forced Tables Files (*" + FormRules.FileNames.ForcedTablesFileExt + ")|*" + FormRules.FileNames.ForcedTablesFileExt
                .ValidateNames = True
            End With
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' forcedTable is typed, so a file of another type fails on this assignment.
                    ' None of the form or FormRules updates below then happen.
                    forcedTable = LoadObjectFile(OpenFileDialog.FileName)
                    FormRules.ForcedStrat.ForcedTableRulesList = CloneObject(forcedTable.ForcedTableRulesList)
                    ' The n-card value is shown with CStr. SaveForcedTablesFile reads the same box
                    ' back with CInt, so a loaded value survives the round trip.
                    ForcednCDBoxFSTab.Text = CStr(forcedTable.ForcednCD)
                    ForcedTablePreCheckFSTab.Checked = forcedTable.ForcedTablePreSplit
                    ForcedTablePostCheckFSTab.Checked = forcedTable.ForcedTablePostSplit
                    FormRules.FileNames.ForcedTablesFileName = OpenFileDialog.FileName
                    FormRules.FileNames.DefaultPath = GetPath(OpenFileDialog.FileName)
                    LoadSucceeded = True
                Catch
                    MsgBox("The file: " + GetFileName(OpenFileDialog.FileName) + " is not a valid Forced Tables file.")
                    LoadSucceeded = False
                End Try
                'load form forced tables
                If LoadSucceeded = True Then
                    ' LoadFormForcedTables runs after the list and controls above are set, and
                    ' outside the Try.
                    LoadFormForcedTables()
                End If
            End If
            OpenFileDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The whole FormRules object is written, FileNames included.
    ''' </summary>
    Private Sub SaveRuleSetFile()
        Dim SaveFileDialog As New SaveFileDialog

        With SaveFileDialog
            .OverwritePrompt = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = FormRules.FileNames.RuleSetFileExt
            .FileName = GetFileName(FormRules.FileNames.RuleSetFileName)
            .InitialDirectory = FormRules.FileNames.DefaultPath
            .Filter = "Rule Set Files (*" + FormRules.FileNames.RuleSetFileExt + ")|*" + FormRules.FileNames.RuleSetFileExt
            .ValidateNames = True
        End With
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' GetFormRules runs only after OK, just before FormRules is written.
            GetFormRules()
            SaveObjectFile(SaveFileDialog.FileName, FormRules)
            ' The file names are updated after the write. The saved object therefore holds the
            ' rule set name and DefaultPath from before this save.
            FormRules.FileNames.RuleSetFileName = SaveFileDialog.FileName
            FormRules.FileNames.DefaultPath = GetPath(SaveFileDialog.FileName)
        End If

        ' The dialog is disposed on both the OK and the cancel path.
        SaveFileDialog.Dispose()

    End Sub

#End Region

End Class
