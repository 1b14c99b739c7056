' Partial piece of the main form that declares its menu items, check boxes and radio buttons as
' Friend WithEvents fields, so any handler with a Handles clause naming one follows whatever
' control the field currently holds.
Partial Public Class BJCAMainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each WithEvents field is Nothing until a control is assigned; assigning a new instance moves
    ''' Handles-bound handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents UseDPDictionaryMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ComputeForcedMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ComputeTCMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ComputeTDMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents StrategiesMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents StartRTMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CalcNowMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RealtimeMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RestoreDefaultsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SetDefaultsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SaveRuleSetMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OpenRuleSetMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenuItem As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MainMenu and MenuItem are the older Windows Forms menu types; a MenuItem appears only once
    ''' it is added to this menu or to another item's MenuItems.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents SpanishDecksCheckBoxShTab As System.Windows.Forms.CheckBox
    Friend WithEvents SpanishDecksRefCheckBoxShTab As System.Windows.Forms.CheckBox
    Friend WithEvents SpanishDecksCheckBoxMTab As System.Windows.Forms.CheckBox
    Friend WithEvents AOBBOButtonMTab As System.Windows.Forms.RadioButton
    Friend WithEvents RDAPSCheckDTab As System.Windows.Forms.CheckBox
    Friend WithEvents PSExceptionsMenuItem As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Radio buttons with the default AutoCheck uncheck one another only within the same parent
    ''' container, so grouping depends on where each is placed.
    ''' </summary>
    Friend WithEvents DDREarlyButtonDTab As System.Windows.Forms.RadioButton
    Friend WithEvents DDRLateButtonDTab As System.Windows.Forms.RadioButton
    Friend WithEvents DDREarlyButtonSTab As System.Windows.Forms.RadioButton
    Friend WithEvents DDRLateButtonSTab As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Check boxes, unlike the radio buttons above, toggle independently of each other.
    ''' </summary>
    Friend WithEvents P21AutowinCheckBoxDTab As System.Windows.Forms.CheckBox
    Friend WithEvents P21AutowinCheckBoxSRTab As System.Windows.Forms.CheckBox
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpFileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RTSPL1EstMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RTSmallMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SaveDPDictionaryMenuItem As System.Windows.Forms.MenuItem
End Class
