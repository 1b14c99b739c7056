' Window that shows a block of fixed-width text, such as a results summary or a strategy table.

Public Class BJCATextForm
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents RichTextBoxTextForm As System.Windows.Forms.RichTextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.RichTextBoxTextForm = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'RichTextBoxTextForm
        '
        Me.RichTextBoxTextForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBoxTextForm.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9.0!)
        Me.RichTextBoxTextForm.Name = "RichTextBoxTextForm"
        Me.RichTextBoxTextForm.WordWrap = False
        '
        'BJCATextForm
        '
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.RichTextBoxTextForm)
        Me.Name = "BJCATextForm"
        Me.Text = "BJCA Text"
        Me.ResumeLayout(False)
    End Sub

#End Region

    ' The text views end their lines with carriage returns; Mono's RichTextBox breaks lines only on line feeds.
    Private Sub RichTextBoxTextForm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBoxTextForm.TextChanged
        If RichTextBoxTextForm.Text.Contains(vbCr) Then
            RichTextBoxTextForm.Text = RichTextBoxTextForm.Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End If
    End Sub

End Class
