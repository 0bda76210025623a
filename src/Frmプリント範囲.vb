'プリント範囲画面：画面定義に従って抽出条件を入力させ、ファンクションキーを呼出し元へ知らせる
Namespace Frmプリント範囲

    ''' <summary>
    ''' The caller fills the definition arrays and Fkey before showing the form. Load lays out every
    ''' item and box from those arrays, each edit re-checks all visible items, and function keys
    ''' reach the caller only through Frmプリント範囲_Out when Fkey allows them.
    ''' </summary>
    Public Class mFrmプリント範囲

#Region "　イベント定義　"

        ''' <summary>
        ''' Key numbers: F1–F12 are 1–12 and Shift adds 12. For example, Shift+F5 is 17.
        ''' </summary>
        Public Event Frmプリント範囲_Out(ByVal e As Integer)       'ファンクションキー（1–24）
        ''' <summary>
        ''' Raised at the end of the Shown handler, after focus may have moved to the date field.
        ''' </summary>
        Public Event Frmプリント範囲_ShownGo()                     '画面表示後

#End Region

#Region "　宣言　"

        '呼出し元が設定する定義（共通定義と同じ配列）
        Public mstr画面定義_File As String
        ''' <summary>
        ''' Read during Load, so they must be set before the form is shown. The check-box entries
        ''' 1–2 and the radio entries 1–3 are read.
        ''' </summary>
        Public gudtCommandData() As CommandData
        Public gudtチェックボックス項目Data() As ボックス項目Data
        Public gudtラジオボックス項目Data() As ボックス項目Data
        ''' <summary>
        ''' Indexed by item number 1 to C_項目最大. Entry 0 is never read.
        ''' </summary>
        Public gudt項目Data() As 項目Data

        ''' <summary>
        ''' Indices 0–24. subFkey_Function passes this array to the footer, which reads entry 0 for
        ''' buttons that show no key.
        ''' </summary>
        Public Fkey(24) As Boolean                  'キーごとの使用可否（13–24 は Shift）
        Public mblnChk_Cancel As Boolean
        Public glngIni担当者 As Long
        ''' <summary>
        ''' Rewritten by every run of subエラーチェック, so it reflects only the latest check.
        ''' </summary>
        Public mblnERR_On As Boolean                '入力エラーあり
        Public mcnnMate As NpgsqlConnection
        ''' <summary>
        ''' Its mintSYSDATE gives the default text of the date item, so it must be set before Load.
        ''' </summary>
        Public gobjCommDB As clsCommDB.mclsCommDB

        '項目番号ごとのコントロール（1–23）
        Private mlbl項目() As System.Windows.Forms.Label
        ''' <summary>
        ''' Entry 0 is Nothing in all three arrays, so the array index equals the item number.
        ''' </summary>
        Private mtxtFrom() As NnsTextBox.NnsTextBox
        Private mtxtTo() As NnsTextBox.NnsTextBox
        ''' <summary>
        ''' Created in the constructor rather than the designer, one hidden "～" label per item.
        ''' </summary>
        Private mlblKara(C_項目最大) As System.Windows.Forms.Label
        ''' <summary>
        ''' Assigning Text during layout raises TextChanged. This flag stops those half-finished
        ''' values from being checked.
        ''' </summary>
        Private mblnLayout As Boolean               'レイアウト中は入力チェックしない

#End Region

#Region "　初期化　"

        ''' <summary>
        ''' Item numbers are the indices of these arrays, so C_項目最大 cannot exceed the 23 controls
        ''' listed after the Nothing entry.
        ''' </summary>
        Public Sub New()
            Dim intI As Integer

            InitializeComponent()

            mlbl項目 = New System.Windows.Forms.Label() {Nothing, lbl店舗, lbl年月, lbl日付, lbl大分類, lbl分類, lbl部門, _
                lbl仕入先, lblメーカー, lbl商品, lbl得意先, lbl担当者, lblクラス, lbl委託, lblレポート, lblレジ, _
                lbl品番, lblカラー, lblサイズ, lbl季節, lbl年月日, lbl年月日２, lbl年月日３, lbl年月日４}
            mtxtFrom = New NnsTextBox.NnsTextBox() {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, _
                txt分類From, txt部門From, txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, _
                txtクラスFrom, txt委託From, txtレポートFrom, txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, _
                txt季節From, txt年月日From, txt年月日２From, txt年月日３From, txt年月日４From}
            mtxtTo = New NnsTextBox.NnsTextBox() {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, _
                txt分類To, txt部門To, txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, _
                txtクラスTo, txt委託To, txtレポートTo, txtレジTo, txt品番To, txtカラーTo, txtサイズTo, _
                txt季節To, txt年月日To, txt年月日２To, txt年月日３To, txt年月日４To}

            For intI = 1 To C_項目最大
                mlblKara(intI) = New System.Windows.Forms.Label With {.Text = "～", .AutoSize = True, .Visible = False}
                Me.Controls.Add(mlblKara(intI))
                ' The Tag carries the item number, so the shared handlers can find the item's
                ' gudt項目Data entry.
                mtxtFrom(intI).Tag = intI
                mtxtTo(intI).Tag = intI
                AddHandler mtxtFrom(intI).Enter, AddressOf txt項目_Enter
                AddHandler mtxtTo(intI).Enter, AddressOf txt項目_Enter
                ' Any edit in any From or To box re-validates every item, not only the one edited.
                AddHandler mtxtFrom(intI).TextChanged, AddressOf txt項目_TextChanged
                AddHandler mtxtTo(intI).TextChanged, AddressOf txt項目_TextChanged
            Next
        End Sub

#End Region

#Region "　画面レイアウト　"

        ''' <summary>
        ''' Layout runs with mblnLayout set, then one full check runs at the end, so the footer
        ''' message reflects the initial values.
        ''' </summary>
        Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim intI As Integer

            mblnLayout = True
            ' Copies the shared value into this form's public field.
            glngIni担当者 = mdlCommon.glngIni担当者

            For intI = 1 To C_項目最大
                Call sub項目レイアウト(intI)
            Next

            '処理店舗が決まっているときはその店舗のみ
            If gintIni処理店舗 <> C_店全 Then
                ' With a fixed processing store, both ends of the store range hold that store and
                ' cannot be edited.
                txt店舗From.Text = CStr(gintIni処理店舗)
                txt店舗To.Text = CStr(gintIni処理店舗)
                ' This must come after the sub項目レイアウト loop, because that loop re-enables every
                ' text box.
                txt店舗From.Enabled = False
                txt店舗To.Enabled = False
            End If

            ' The True argument makes the first group of each kind always visible. The later
            ' groups appear only when their Flag is set.
            Call subボックス設定(gudtチェックボックス項目Data(1), gbxChk1, True, chk1_1, chk1_2, chk1_3, chk1_4, chk1_5, chk1_6)
            Call subボックス設定(gudtチェックボックス項目Data(2), gbxChk2, False, chk2_1, chk2_2, chk2_3, chk2_4, chk2_5, chk2_6)
            Call subボックス設定(gudtラジオボックス項目Data(1), gbxRbn1, True, rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6)
            Call subボックス設定(gudtラジオボックス項目Data(2), gbxRbn2, False, rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6)
            Call subボックス設定(gudtラジオボックス項目Data(3), gbxRbn3, False, rbn3_1, rbn3_2, rbn3_3, rbn3_4, rbn3_5, rbn3_6)

            ' Layout is done. From here on, text changes trigger checks.
            mblnLayout = False
            Call subエラーチェック()
        End Sub

        '項目１件：Flag 1 で名称と From、ToTxtFlag 1 で To も表示
        Private Sub sub項目レイアウト(ByVal intI As Integer)
            Dim udt As 項目Data = gudt項目Data(intI)
            Dim bln表示 As Boolean = (udt.mintFlag = C_True)
            ' The To box and the "～" label appear only when the item itself is shown.
            Dim blnTo As Boolean = bln表示 And (udt.mintToTxtFlag = C_True)
            ' The box width follows the byte limit with a 40-pixel floor. For example, 8 bytes
            ' gives 8*9+10 = 82, while 3 bytes gives 37, raised to 40.
            Dim intWidth As Integer = Math.Max(40, udt.mintNnsMaxByte * 9 + 10)
            ' InitFrom and InitTo are also the allowed bounds in fnc数値変換, so a numeric item starts
            ' out covering its whole permitted range.
            Dim strFrom As String = CStr(udt.mlngInitFrom)
            Dim strTo As String = CStr(udt.mlngInitTo)

            ' For the date item, the yyyyMMdd integer is split into yyyy/MM/dd, the same shape
            ' fnc日付変換 accepts, and both ends start on the server date.
            If intI = C_日付 Then
                '基準日付はサーバー日付（yyyy/MM/dd）から
                strFrom = Format(gobjCommDB.mintSYSDATE, "0000/00/00")
                strTo = strFrom
            End If

            With mlbl項目(intI)
                .Text = Trim(udt.mstrName)
                ' The label is 135 wide and the From box starts 140 to its right. The label sits 4
                ' pixels lower to line up with the box text.
                .SetBounds(udt.mintPosX, udt.mintPosY + 4, 135, 20)
                .Visible = bln表示
            End With
            With mtxtFrom(intI)
                .SetBounds(udt.mintPosX + 140, udt.mintPosY, intWidth, 22)
                .Text = strFrom
                .Visible = bln表示
            End With
            With mlblKara(intI)
                .Location = New System.Drawing.Point(mtxtFrom(intI).Right + 3, udt.mintPosY + 4)
                .Visible = blnTo
            End With
            With mtxtTo(intI)
                ' The "～" label sits 3 pixels after the From box, and the To box starts 24 pixels
                ' after it, leaving room for the label.
                .SetBounds(mtxtFrom(intI).Right + 24, udt.mintPosY, intWidth, 22)
                .Text = strTo
                .Visible = blnTo
            End With
            For Each txt As NnsTextBox.NnsTextBox In New NnsTextBox.NnsTextBox() {mtxtFrom(intI), mtxtTo(intI)}
                ' A byte limit of zero or less leaves MaxLength at its existing value.
                If udt.mintNnsMaxByte > 0 Then txt.MaxLength = udt.mintNnsMaxByte
                txt.TabIndex = udt.mintIndex
                txt.Enabled = True
            Next
        End Sub

        'グループ：１番目は常に、２番目以降は Flag 1 のときだけ表示。各ボックスは Flag が立つものだけ
        Private Sub subボックス設定(ByVal udt As ボックス項目Data, ByVal gbx As System.Windows.Forms.GroupBox, _
                                ByVal bln常時 As Boolean, ByVal ParamArray btn() As System.Windows.Forms.ButtonBase)
            ' The six buttons in btn map in order to the box data entries chkNm1 through chkNm6.
            With gbx
                .Text = Trim(udt.mstrGbxNm)
                .SetBounds(udt.mintLocationX, udt.mintLocationY, udt.mintSizeWidth, udt.mintSizeHeight)
                .Visible = bln常時 Or (udt.mintFlag = C_True)
            End With
            With udt
                Call subボックス１件(btn(0), .mblnchkNm1Flag, .mintchkNm1_X, .mintchkNm1_Y, .mstrchkNm1, .mblnchkNm1_Chk)
                Call subボックス１件(btn(1), .mblnchkNm2Flag, .mintchkNm2_X, .mintchkNm2_Y, .mstrchkNm2, .mblnchkNm2_Chk)
                Call subボックス１件(btn(2), .mblnchkNm3Flag, .mintchkNm3_X, .mintchkNm3_Y, .mstrchkNm3, .mblnchkNm3_Chk)
                Call subボックス１件(btn(3), .mblnchkNm4Flag, .mintchkNm4_X, .mintchkNm4_Y, .mstrchkNm4, .mblnchkNm4_Chk)
                Call subボックス１件(btn(4), .mblnchkNm5Flag, .mintchkNm5_X, .mintchkNm5_Y, .mstrchkNm5, .mblnchkNm5_Chk)
                Call subボックス１件(btn(5), .mblnchkNm6Flag, .mintchkNm6_X, .mintchkNm6_Y, .mstrchkNm6, .mblnchkNm6_Chk)
            End With
        End Sub

        Private Sub subボックス１件(ByVal btn As System.Windows.Forms.ButtonBase, ByVal blnFlag As Boolean, _
                                ByVal intX As Integer, ByVal intY As Integer, ByVal strNm As String, ByVal blnChk As Boolean)
            ' Visibility comes only from the entry's own Flag, independent of whether the group is
            ' visible.
            With btn
                .Text = Trim(strNm)
                .Location = New System.Drawing.Point(intX, intY)
                .Visible = blnFlag
                ' A check box takes the stored state either way.
                If TypeOf btn Is System.Windows.Forms.CheckBox Then
                    CType(btn, System.Windows.Forms.CheckBox).Checked = blnChk
                ElseIf blnChk Then
                    CType(btn, System.Windows.Forms.RadioButton).Checked = True
                End If
            End With
        End Sub

        Private Sub mFrmプリント範囲_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
            ' A disabled store box means the store is fixed, so input starts at the date item
            ' instead.
            If txt店舗From.Enabled = False Then
                txt日付From.Focus()
            End If
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

#End Region

#Region "　入力チェック　"

        Private Sub txt項目_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Shows the entered item's Memo1 in the footer message area (display type 5).
            CntFP.mcntFPstrMsg = Trim(gudt項目Data(CInt(CType(sender, System.Windows.Forms.Control).Tag)).mstrMemo1)
            Call CntFP.cntsubFP_Disp(5)
        End Sub

        Private Sub txt項目_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Skipped during Load's layout pass, which runs one check itself at the end.
            If mblnLayout = False Then
                Call subエラーチェック()
            End If
        End Sub

        '表示中の項目を順に調べ、最初のエラー項目の Memo1 をフッターへ出す
        Private Sub subエラーチェック()
            Dim intI As Integer

            ' The check stops at the first failing item, so only that item's Memo1 is shown even
            ' when several are invalid.
            mblnERR_On = C_LOGICAL_FALSE
            For intI = 1 To C_項目最大
                If fnc項目チェック(intI) = False Then
                    mblnERR_On = C_LOGICAL_TRUE
                    CntFP.mcntFPstrMsg = Trim(gudt項目Data(intI).mstrMemo1)
                    Call CntFP.cntsubFP_Disp(5)
                    Exit For
                End If
            Next
        End Sub

        '数値は InitFrom–InitTo の範囲、日付は yyyy/MM/dd、To があれば From ≦ To
        Private Function fnc項目チェック(ByVal intI As Integer) As Boolean
            Dim udt As 項目Data = gudt項目Data(intI)
            Dim blnTo As Boolean = (udt.mintToTxtFlag = C_True)
            Dim dtmFrom, dtmTo As Date
            Dim lngFrom, lngTo As Long

            ' Hidden items always pass.
            If udt.mintFlag <> C_True Then Return True

            ' The date item is checked only for format and order, never against InitFrom or
            ' InitTo.
            If intI = C_日付 Then
                If fnc日付変換(mtxtFrom(intI).Text, dtmFrom) = False Then Return False
                ' AndAlso means the order comparison runs only after the To text has parsed.
                If blnTo Then Return fnc日付変換(mtxtTo(intI).Text, dtmTo) AndAlso dtmFrom <= dtmTo
                Return True
            End If

            ' For example, with bounds 1–999, From "5" and To "3" fails the order test, "1000"
            ' fails the range test, and "abc" fails parsing.
            If fnc数値変換(udt, mtxtFrom(intI).Text, lngFrom) = False Then Return False
            If blnTo Then Return fnc数値変換(udt, mtxtTo(intI).Text, lngTo) AndAlso lngFrom <= lngTo
            Return True
        End Function

        Private Function fnc数値変換(ByVal udt As 項目Data, ByVal strText As String, ByRef lngValue As Long) As Boolean
            ' Both the parse and the InitFrom–InitTo bounds must hold. An empty text fails because
            ' it does not parse.
            Return Long.TryParse(strText, lngValue) AndAlso lngValue >= udt.mlngInitFrom AndAlso lngValue <= udt.mlngInitTo
        End Function

        Private Function fnc日付変換(ByVal strText As String, ByRef dtmValue As Date) As Boolean
            ' The format is exact under the invariant culture. A month or day without its leading
            ' zero, or another separator, does not parse.
            Return Date.TryParseExact(strText, "yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture, _
                                      System.Globalization.DateTimeStyles.None, dtmValue)
        End Function

#End Region

#Region "　ファンクションキー　"

        'F1–F12、Shift＋F1–F12（13–24）
        Private Sub mFrmプリント範囲_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            Dim intKey As Integer

            ' This relies on F1–F12 being consecutive Keys values. Any other key is left to normal
            ' handling.
            If e.KeyCode < System.Windows.Forms.Keys.F1 Or e.KeyCode > System.Windows.Forms.Keys.F12 Then Exit Sub
            ' For example, F5 gives 5, and with Shift it gives 17.
            intKey = e.KeyCode - System.Windows.Forms.Keys.F1 + 1
            If e.Shift Then intKey = intKey + 12
            ' The key is marked handled even when Fkey disables it, so disabled function keys do
            ' nothing.
            e.Handled = True
            Call subFkey_Out(intKey)
        End Sub

        ''' <summary>
        ''' Footer button clicks pass through the same Fkey gate as the keyboard.
        ''' </summary>
        Private Sub CntFP_cntFP_Click(ByVal intKey As Integer) Handles CntFP.cntFP_Click
            Call subFkey_Out(intKey)
        End Sub

        Private Sub subFkey_Out(ByVal intKey As Integer)
            ' This is the only place Frmプリント範囲_Out is raised.
            If Fkey(intKey) Then
                RaiseEvent Frmプリント範囲_Out(intKey)
            End If
        End Sub

        'Fkey の使用可否をフッターのボタンへ反映する
        Public Sub subFkey_Function()
            ' The footer matches buttons by the key number stored by its subKey表示, so the keys
            ' should be displayed before this runs.
            Call CntFP.cntsubFP_Enabled(Fkey)
        End Sub

#End Region

    End Class

End Namespace
