<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMT2323_設定
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl設定 As System.Windows.Forms.Label
    Friend WithEvents btn閉じる As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl設定 = New System.Windows.Forms.Label()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl設定
        '
        Me.lbl設定.Location = New System.Drawing.Point(20, 20)
        Me.lbl設定.Name = "lbl設定"
        Me.lbl設定.Size = New System.Drawing.Size(260, 40)
        Me.lbl設定.Text = "設定する項目はありません。"
        '
        'btn閉じる
        '
        Me.btn閉じる.Location = New System.Drawing.Point(100, 70)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(100, 30)
        Me.btn閉じる.Text = "閉じる"
        '
        'FrmMT2323_設定
        '
        Me.AcceptButton = Me.btn閉じる
        Me.CancelButton = Me.btn閉じる
        Me.ClientSize = New System.Drawing.Size(300, 115)
        Me.Controls.Add(Me.lbl設定)
        Me.Controls.Add(Me.btn閉じる)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMT2323_設定"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定"
        Me.ResumeLayout(False)

    End Sub

End Class
