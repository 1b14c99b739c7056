' The main window's rule set: the engine's rules plus the tables and file names only the forms use.

''' <summary>
''' A BJCAFormRulesClass is handed to the engine as its rules. ForcedShoe holds the forced-shoe
''' tab, ColorTable the strategy colours, ForcedStrat the forced rules and tables, and
''' DefaultForcedRulesList the rules the restore button adds back.
''' </summary>
<Serializable()> Public Class BJCAFormRulesClass
    Inherits BJCARulesClass

    Public FileNames As New BJCAFileNamesClass
    Public ForcedShoe As New BJCAShoeClass
    Public ColorTable As New BJCAColorTableClass
    Public ForcedStrat As New BJCAForcedRulesTableClass
    Public DefaultForcedRulesList As New BJCAForcedRulesListClass

End Class

''' <summary>
''' The last file name used for each kind of file, its extension, and the folder the file dialogs
''' open in.
''' </summary>
<Serializable()> Public Class BJCAFileNamesClass

    Public DefaultPath As String = Application.StartupPath

    Public BonusRulesFileName As String = "Default"
    Public BonusRulesFileExt As String = ".bjb"
    Public ColorTableFileName As String = "Default"
    Public ColorTableFileExt As String = ".bjc"
    Public DoubleTableFileName As String = "Default"
    Public DoubleTableFileExt As String = ".bjd"
    Public ForcedRulesFileName As String = "Default"
    Public ForcedRulesFileExt As String = ".bjf"
    Public ForcedShoeFileName As String = "Default"
    Public ForcedShoeFileExt As String = ".bjs"
    Public ForcedTablesFileName As String = "Default"
    Public ForcedTablesFileExt As String = ".bjt"
    Public RuleSetFileName As String = "Default"
    Public RuleSetFileExt As String = ".bjr"

End Class
