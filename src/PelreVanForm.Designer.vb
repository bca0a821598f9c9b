<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PelreVanForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'PelreVanForm
        '
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Name = "PelreVanForm"
        Me.Text = "PelreVan"
        Me.ResumeLayout(False)

    End Sub
End Class
