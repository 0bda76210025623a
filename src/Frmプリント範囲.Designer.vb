Namespace Frmプリント範囲

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mFrmプリント範囲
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

        'ヘッダー・フッター
        Public WithEvents CntHP As New cntHeader With {.Name = "CntHP", .Dock = System.Windows.Forms.DockStyle.Top}
        Public WithEvents CntFP As New cntFooter With {.Name = "CntFP", .Dock = System.Windows.Forms.DockStyle.Bottom}

        '項目（名称・From・To）：位置と表示は画面定義から Load で設定する
        Public WithEvents lbl店舗 As New System.Windows.Forms.Label With {.Name = "lbl店舗"}
        Public WithEvents txt店舗From As New NnsTextBox.NnsTextBox With {.Name = "txt店舗From"}
        Public WithEvents txt店舗To As New NnsTextBox.NnsTextBox With {.Name = "txt店舗To"}
        Public WithEvents lbl年月 As New System.Windows.Forms.Label With {.Name = "lbl年月"}
        Public WithEvents txt年月From As New NnsTextBox.NnsTextBox With {.Name = "txt年月From"}
        Public WithEvents txt年月To As New NnsTextBox.NnsTextBox With {.Name = "txt年月To"}
        Public WithEvents lbl日付 As New System.Windows.Forms.Label With {.Name = "lbl日付"}
        Public WithEvents txt日付From As New NnsTextBox.NnsTextBox With {.Name = "txt日付From"}
        Public WithEvents txt日付To As New NnsTextBox.NnsTextBox With {.Name = "txt日付To"}
        Public WithEvents lbl大分類 As New System.Windows.Forms.Label With {.Name = "lbl大分類"}
        Public WithEvents txt大分類From As New NnsTextBox.NnsTextBox With {.Name = "txt大分類From"}
        Public WithEvents txt大分類To As New NnsTextBox.NnsTextBox With {.Name = "txt大分類To"}
        Public WithEvents lbl分類 As New System.Windows.Forms.Label With {.Name = "lbl分類"}
        Public WithEvents txt分類From As New NnsTextBox.NnsTextBox With {.Name = "txt分類From"}
        Public WithEvents txt分類To As New NnsTextBox.NnsTextBox With {.Name = "txt分類To"}
        Public WithEvents lbl部門 As New System.Windows.Forms.Label With {.Name = "lbl部門"}
        Public WithEvents txt部門From As New NnsTextBox.NnsTextBox With {.Name = "txt部門From"}
        Public WithEvents txt部門To As New NnsTextBox.NnsTextBox With {.Name = "txt部門To"}
        Public WithEvents lbl仕入先 As New System.Windows.Forms.Label With {.Name = "lbl仕入先"}
        Public WithEvents txt仕入先From As New NnsTextBox.NnsTextBox With {.Name = "txt仕入先From"}
        Public WithEvents txt仕入先To As New NnsTextBox.NnsTextBox With {.Name = "txt仕入先To"}
        Public WithEvents lblメーカー As New System.Windows.Forms.Label With {.Name = "lblメーカー"}
        Public WithEvents txtメーカーFrom As New NnsTextBox.NnsTextBox With {.Name = "txtメーカーFrom"}
        Public WithEvents txtメーカーTo As New NnsTextBox.NnsTextBox With {.Name = "txtメーカーTo"}
        Public WithEvents lbl商品 As New System.Windows.Forms.Label With {.Name = "lbl商品"}
        Public WithEvents txt商品From As New NnsTextBox.NnsTextBox With {.Name = "txt商品From"}
        Public WithEvents txt商品To As New NnsTextBox.NnsTextBox With {.Name = "txt商品To"}
        Public WithEvents lbl得意先 As New System.Windows.Forms.Label With {.Name = "lbl得意先"}
        Public WithEvents txt得意先From As New NnsTextBox.NnsTextBox With {.Name = "txt得意先From"}
        Public WithEvents txt得意先To As New NnsTextBox.NnsTextBox With {.Name = "txt得意先To"}
        Public WithEvents lbl担当者 As New System.Windows.Forms.Label With {.Name = "lbl担当者"}
        Public WithEvents txt担当者From As New NnsTextBox.NnsTextBox With {.Name = "txt担当者From"}
        Public WithEvents txt担当者To As New NnsTextBox.NnsTextBox With {.Name = "txt担当者To"}
        Public WithEvents lblクラス As New System.Windows.Forms.Label With {.Name = "lblクラス"}
        Public WithEvents txtクラスFrom As New NnsTextBox.NnsTextBox With {.Name = "txtクラスFrom"}
        Public WithEvents txtクラスTo As New NnsTextBox.NnsTextBox With {.Name = "txtクラスTo"}
        Public WithEvents lbl委託 As New System.Windows.Forms.Label With {.Name = "lbl委託"}
        Public WithEvents txt委託From As New NnsTextBox.NnsTextBox With {.Name = "txt委託From"}
        Public WithEvents txt委託To As New NnsTextBox.NnsTextBox With {.Name = "txt委託To"}
        Public WithEvents lblレポート As New System.Windows.Forms.Label With {.Name = "lblレポート"}
        Public WithEvents txtレポートFrom As New NnsTextBox.NnsTextBox With {.Name = "txtレポートFrom"}
        Public WithEvents txtレポートTo As New NnsTextBox.NnsTextBox With {.Name = "txtレポートTo"}
        Public WithEvents lblレジ As New System.Windows.Forms.Label With {.Name = "lblレジ"}
        Public WithEvents txtレジFrom As New NnsTextBox.NnsTextBox With {.Name = "txtレジFrom"}
        Public WithEvents txtレジTo As New NnsTextBox.NnsTextBox With {.Name = "txtレジTo"}
        Public WithEvents lbl品番 As New System.Windows.Forms.Label With {.Name = "lbl品番"}
        Public WithEvents txt品番From As New NnsTextBox.NnsTextBox With {.Name = "txt品番From"}
        Public WithEvents txt品番To As New NnsTextBox.NnsTextBox With {.Name = "txt品番To"}
        Public WithEvents lblカラー As New System.Windows.Forms.Label With {.Name = "lblカラー"}
        Public WithEvents txtカラーFrom As New NnsTextBox.NnsTextBox With {.Name = "txtカラーFrom"}
        Public WithEvents txtカラーTo As New NnsTextBox.NnsTextBox With {.Name = "txtカラーTo"}
        Public WithEvents lblサイズ As New System.Windows.Forms.Label With {.Name = "lblサイズ"}
        Public WithEvents txtサイズFrom As New NnsTextBox.NnsTextBox With {.Name = "txtサイズFrom"}
        Public WithEvents txtサイズTo As New NnsTextBox.NnsTextBox With {.Name = "txtサイズTo"}
        Public WithEvents lbl季節 As New System.Windows.Forms.Label With {.Name = "lbl季節"}
        Public WithEvents txt季節From As New NnsTextBox.NnsTextBox With {.Name = "txt季節From"}
        Public WithEvents txt季節To As New NnsTextBox.NnsTextBox With {.Name = "txt季節To"}
        Public WithEvents lbl年月日 As New System.Windows.Forms.Label With {.Name = "lbl年月日"}
        Public WithEvents txt年月日From As New NnsTextBox.NnsTextBox With {.Name = "txt年月日From"}
        Public WithEvents txt年月日To As New NnsTextBox.NnsTextBox With {.Name = "txt年月日To"}
        Public WithEvents lbl年月日２ As New System.Windows.Forms.Label With {.Name = "lbl年月日２"}
        Public WithEvents txt年月日２From As New NnsTextBox.NnsTextBox With {.Name = "txt年月日２From"}
        Public WithEvents txt年月日２To As New NnsTextBox.NnsTextBox With {.Name = "txt年月日２To"}
        Public WithEvents lbl年月日３ As New System.Windows.Forms.Label With {.Name = "lbl年月日３"}
        Public WithEvents txt年月日３From As New NnsTextBox.NnsTextBox With {.Name = "txt年月日３From"}
        Public WithEvents txt年月日３To As New NnsTextBox.NnsTextBox With {.Name = "txt年月日３To"}
        Public WithEvents lbl年月日４ As New System.Windows.Forms.Label With {.Name = "lbl年月日４"}
        Public WithEvents txt年月日４From As New NnsTextBox.NnsTextBox With {.Name = "txt年月日４From"}
        Public WithEvents txt年月日４To As New NnsTextBox.NnsTextBox With {.Name = "txt年月日４To"}

        'チェックボックス・ラジオボタン グループ
        Public WithEvents gbxChk1 As New System.Windows.Forms.GroupBox With {.Name = "gbxChk1", .TabIndex = 100}
        Public WithEvents chk1_1 As New System.Windows.Forms.CheckBox With {.Name = "chk1_1", .AutoSize = True}
        Public WithEvents chk1_2 As New System.Windows.Forms.CheckBox With {.Name = "chk1_2", .AutoSize = True}
        Public WithEvents chk1_3 As New System.Windows.Forms.CheckBox With {.Name = "chk1_3", .AutoSize = True}
        Public WithEvents chk1_4 As New System.Windows.Forms.CheckBox With {.Name = "chk1_4", .AutoSize = True}
        Public WithEvents chk1_5 As New System.Windows.Forms.CheckBox With {.Name = "chk1_5", .AutoSize = True}
        Public WithEvents chk1_6 As New System.Windows.Forms.CheckBox With {.Name = "chk1_6", .AutoSize = True}
        Public WithEvents gbxChk2 As New System.Windows.Forms.GroupBox With {.Name = "gbxChk2", .TabIndex = 100}
        Public WithEvents chk2_1 As New System.Windows.Forms.CheckBox With {.Name = "chk2_1", .AutoSize = True}
        Public WithEvents chk2_2 As New System.Windows.Forms.CheckBox With {.Name = "chk2_2", .AutoSize = True}
        Public WithEvents chk2_3 As New System.Windows.Forms.CheckBox With {.Name = "chk2_3", .AutoSize = True}
        Public WithEvents chk2_4 As New System.Windows.Forms.CheckBox With {.Name = "chk2_4", .AutoSize = True}
        Public WithEvents chk2_5 As New System.Windows.Forms.CheckBox With {.Name = "chk2_5", .AutoSize = True}
        Public WithEvents chk2_6 As New System.Windows.Forms.CheckBox With {.Name = "chk2_6", .AutoSize = True}
        Public WithEvents gbxRbn1 As New System.Windows.Forms.GroupBox With {.Name = "gbxRbn1", .TabIndex = 100}
        Public WithEvents rbn1_1 As New System.Windows.Forms.RadioButton With {.Name = "rbn1_1", .AutoSize = True}
        Public WithEvents rbn1_2 As New System.Windows.Forms.RadioButton With {.Name = "rbn1_2", .AutoSize = True}
        Public WithEvents rbn1_3 As New System.Windows.Forms.RadioButton With {.Name = "rbn1_3", .AutoSize = True}
        Public WithEvents rbn1_4 As New System.Windows.Forms.RadioButton With {.Name = "rbn1_4", .AutoSize = True}
        Public WithEvents rbn1_5 As New System.Windows.Forms.RadioButton With {.Name = "rbn1_5", .AutoSize = True}
        Public WithEvents rbn1_6 As New System.Windows.Forms.RadioButton With {.Name = "rbn1_6", .AutoSize = True}
        Public WithEvents gbxRbn2 As New System.Windows.Forms.GroupBox With {.Name = "gbxRbn2", .TabIndex = 100}
        Public WithEvents rbn2_1 As New System.Windows.Forms.RadioButton With {.Name = "rbn2_1", .AutoSize = True}
        Public WithEvents rbn2_2 As New System.Windows.Forms.RadioButton With {.Name = "rbn2_2", .AutoSize = True}
        Public WithEvents rbn2_3 As New System.Windows.Forms.RadioButton With {.Name = "rbn2_3", .AutoSize = True}
        Public WithEvents rbn2_4 As New System.Windows.Forms.RadioButton With {.Name = "rbn2_4", .AutoSize = True}
        Public WithEvents rbn2_5 As New System.Windows.Forms.RadioButton With {.Name = "rbn2_5", .AutoSize = True}
        Public WithEvents rbn2_6 As New System.Windows.Forms.RadioButton With {.Name = "rbn2_6", .AutoSize = True}
        Public WithEvents gbxRbn3 As New System.Windows.Forms.GroupBox With {.Name = "gbxRbn3", .TabIndex = 100}
        Public WithEvents rbn3_1 As New System.Windows.Forms.RadioButton With {.Name = "rbn3_1", .AutoSize = True}
        Public WithEvents rbn3_2 As New System.Windows.Forms.RadioButton With {.Name = "rbn3_2", .AutoSize = True}
        Public WithEvents rbn3_3 As New System.Windows.Forms.RadioButton With {.Name = "rbn3_3", .AutoSize = True}
        Public WithEvents rbn3_4 As New System.Windows.Forms.RadioButton With {.Name = "rbn3_4", .AutoSize = True}
        Public WithEvents rbn3_5 As New System.Windows.Forms.RadioButton With {.Name = "rbn3_5", .AutoSize = True}
        Public WithEvents rbn3_6 As New System.Windows.Forms.RadioButton With {.Name = "rbn3_6", .AutoSize = True}

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.SuspendLayout()
            Me.gbxChk1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chk1_1, Me.chk1_2, Me.chk1_3, Me.chk1_4, Me.chk1_5, Me.chk1_6})
            Me.gbxChk2.Controls.AddRange(New System.Windows.Forms.Control() {Me.chk2_1, Me.chk2_2, Me.chk2_3, Me.chk2_4, Me.chk2_5, Me.chk2_6})
            Me.gbxRbn1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbn1_1, Me.rbn1_2, Me.rbn1_3, Me.rbn1_4, Me.rbn1_5, Me.rbn1_6})
            Me.gbxRbn2.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbn2_1, Me.rbn2_2, Me.rbn2_3, Me.rbn2_4, Me.rbn2_5, Me.rbn2_6})
            Me.gbxRbn3.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbn3_1, Me.rbn3_2, Me.rbn3_3, Me.rbn3_4, Me.rbn3_5, Me.rbn3_6})
            Me.Controls.AddRange(New System.Windows.Forms.Control() { _
                Me.lbl店舗, Me.txt店舗From, Me.txt店舗To, _
                Me.lbl年月, Me.txt年月From, Me.txt年月To, _
                Me.lbl日付, Me.txt日付From, Me.txt日付To, _
                Me.lbl大分類, Me.txt大分類From, Me.txt大分類To, _
                Me.lbl分類, Me.txt分類From, Me.txt分類To, _
                Me.lbl部門, Me.txt部門From, Me.txt部門To, _
                Me.lbl仕入先, Me.txt仕入先From, Me.txt仕入先To, _
                Me.lblメーカー, Me.txtメーカーFrom, Me.txtメーカーTo, _
                Me.lbl商品, Me.txt商品From, Me.txt商品To, _
                Me.lbl得意先, Me.txt得意先From, Me.txt得意先To, _
                Me.lbl担当者, Me.txt担当者From, Me.txt担当者To, _
                Me.lblクラス, Me.txtクラスFrom, Me.txtクラスTo, _
                Me.lbl委託, Me.txt委託From, Me.txt委託To, _
                Me.lblレポート, Me.txtレポートFrom, Me.txtレポートTo, _
                Me.lblレジ, Me.txtレジFrom, Me.txtレジTo, _
                Me.lbl品番, Me.txt品番From, Me.txt品番To, _
                Me.lblカラー, Me.txtカラーFrom, Me.txtカラーTo, _
                Me.lblサイズ, Me.txtサイズFrom, Me.txtサイズTo, _
                Me.lbl季節, Me.txt季節From, Me.txt季節To, _
                Me.lbl年月日, Me.txt年月日From, Me.txt年月日To, _
                Me.lbl年月日２, Me.txt年月日２From, Me.txt年月日２To, _
                Me.lbl年月日３, Me.txt年月日３From, Me.txt年月日３To, _
                Me.lbl年月日４, Me.txt年月日４From, Me.txt年月日４To, _
                Me.gbxChk1, Me.gbxChk2, Me.gbxRbn1, Me.gbxRbn2, Me.gbxRbn3, Me.CntHP, Me.CntFP})
            '
            'mFrmプリント範囲
            '
            Me.ClientSize = New System.Drawing.Size(1040, 680)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "mFrmプリント範囲"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
