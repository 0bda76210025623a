<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm集計明細
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Frm集計明細
        '
        Me.ClientSize = New System.Drawing.Size(200, 40)
        Me.ControlBox = False
        Me.Name = "Frm集計明細"
        Me.ShowInTaskbar = False
        Me.Text = "集計中"
        Me.ResumeLayout(False)

    End Sub

End Class
