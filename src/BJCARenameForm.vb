' Dialog that asks for a new name for a rule; RenameOK tells whether the user pressed OK.

Public Class BJCARenameForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True only by the OK handler once the name passes its check; Cancel sets it False, and a
    ''' close that goes through neither handler leaves its earlier value.
    ''' </summary>
    Public RenameOK As Boolean

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CurrentNameLabelRForm As System.Windows.Forms.Label
    Friend WithEvents CurrentNameBoxRForm As System.Windows.Forms.TextBox
    Friend WithEvents NewNameLabelRForm As System.Windows.Forms.Label
    Friend WithEvents NewNameBoxRForm As System.Windows.Forms.TextBox
    Friend WithEvents OKButtonRForm As System.Windows.Forms.Button
    Friend WithEvents CancelButtonRForm As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CurrentNameLabelRForm = New System.Windows.Forms.Label
        Me.CurrentNameBoxRForm = New System.Windows.Forms.TextBox
        Me.NewNameLabelRForm = New System.Windows.Forms.Label
        Me.NewNameBoxRForm = New System.Windows.Forms.TextBox
        Me.OKButtonRForm = New System.Windows.Forms.Button
        Me.CancelButtonRForm = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CurrentNameLabelRForm
        '
        Me.CurrentNameLabelRForm.Location = New System.Drawing.Point(12, 15)
        Me.CurrentNameLabelRForm.Name = "CurrentNameLabelRForm"
        Me.CurrentNameLabelRForm.Size = New System.Drawing.Size(90, 20)
        Me.CurrentNameLabelRForm.Text = "Current name:"
        '
        'CurrentNameBoxRForm
        '
        Me.CurrentNameBoxRForm.Location = New System.Drawing.Point(105, 12)
        Me.CurrentNameBoxRForm.Name = "CurrentNameBoxRForm"
        Me.CurrentNameBoxRForm.ReadOnly = True
        Me.CurrentNameBoxRForm.Size = New System.Drawing.Size(230, 20)
        Me.CurrentNameBoxRForm.TabStop = False
        '
        'NewNameLabelRForm
        '
        Me.NewNameLabelRForm.Location = New System.Drawing.Point(12, 45)
        Me.NewNameLabelRForm.Name = "NewNameLabelRForm"
        Me.NewNameLabelRForm.Size = New System.Drawing.Size(90, 20)
        Me.NewNameLabelRForm.Text = "New name:"
        '
        'NewNameBoxRForm
        '
        Me.NewNameBoxRForm.Location = New System.Drawing.Point(105, 42)
        Me.NewNameBoxRForm.Name = "NewNameBoxRForm"
        Me.NewNameBoxRForm.Size = New System.Drawing.Size(230, 20)
        Me.NewNameBoxRForm.TabIndex = 0
        '
        'OKButtonRForm
        '
        Me.OKButtonRForm.Location = New System.Drawing.Point(179, 75)
        Me.OKButtonRForm.Name = "OKButtonRForm"
        Me.OKButtonRForm.Size = New System.Drawing.Size(75, 23)
        Me.OKButtonRForm.TabIndex = 1
        Me.OKButtonRForm.Text = "OK"
        '
        'CancelButtonRForm
        '
        Me.CancelButtonRForm.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonRForm.Location = New System.Drawing.Point(260, 75)
        Me.CancelButtonRForm.Name = "CancelButtonRForm"
        Me.CancelButtonRForm.Size = New System.Drawing.Size(75, 23)
        Me.CancelButtonRForm.TabIndex = 2
        Me.CancelButtonRForm.Text = "Cancel"
        '
        'BJCARenameForm
        '
        Me.AcceptButton = Me.OKButtonRForm
        Me.CancelButton = Me.CancelButtonRForm
        Me.ClientSize = New System.Drawing.Size(347, 110)
        Me.Controls.Add(Me.CurrentNameLabelRForm)
        Me.Controls.Add(Me.CurrentNameBoxRForm)
        Me.Controls.Add(Me.NewNameLabelRForm)
        Me.Controls.Add(Me.NewNameBoxRForm)
        Me.Controls.Add(Me.OKButtonRForm)
        Me.Controls.Add(Me.CancelButtonRForm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BJCARenameForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename Rule"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

#End Region

    ' The new name starts as the current one, so OK without an edit keeps it.
    Private Sub BJCARenameForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        NewNameBoxRForm.Text = CurrentNameBoxRForm.Text
        ' Selecting the whole copied name lets the first keystroke replace it.
        NewNameBoxRForm.SelectAll()
        NewNameBoxRForm.Focus()
    End Sub

    Private Sub OKButtonRForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonRForm.Click
        ' Trim makes a name of only spaces count as empty, and Exit Sub keeps the dialog open so
        ' the user can correct it.
        If Trim(NewNameBoxRForm.Text) = "" Then
            MsgBox("Please enter a name.")
            Exit Sub
        End If
        RenameOK = True
        ' The OK button has no DialogResult, so the form closes only here; Enter also reaches this
        ' handler because the button is the AcceptButton.
        Me.Close()
    End Sub

    Private Sub CancelButtonRForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButtonRForm.Click
        ' Escape lands here too, since this button is the form's CancelButton.
        RenameOK = False
        Me.Close()
    End Sub

End Class
