'プリント範囲画面のテスト：キー、画面定義どおりの配置、入力エラーとメッセージ17、コマンドライン
Public Class DialogTests

    ''' <summary>
    ''' The main form, loaded for each test through fnc起動; the dialog is the global range screen
    ''' that sub初期化 created.
    ''' </summary>
    Private mfrm As mFrmMT2323
    Private mdlg As Frmプリント範囲.mFrmプリント範囲

    Public Sub New()
        sub初期化()
        mfrm = fnc起動()
        mdlg = gFrmプリント範囲
    End Sub

    'FrmMT2323_Shown で画面を出し、表示後（ShownGo）に subAction を実行して閉じる。中の失敗はあとで投げ直す
    Private Sub sub画面操作(ByVal subAction As Action)
        Dim exErr As Exception = Nothing
        ' Exceptions raised on the UI thread during the event arrive through
        ' Application.ThreadException rather than this call, so they are captured too.
        Dim hdlErr As New System.Threading.ThreadExceptionEventHandler(Sub(s, e) exErr = e.Exception)
        ' The handler runs once the dialog is shown. Close in Finally ends the dialog even when an
        ' assertion fails, so the Shown handler returns instead of waiting.
        AddHandler mdlg.Frmプリント範囲_ShownGo, Sub()
                                                  Try
                                                      subAction()
                                                  Catch ex As Exception
                                                      exErr = ex
                                                  Finally
                                                      mdlg.Close()
                                                  End Try
                                              End Sub
        AddHandler Application.ThreadException, hdlErr
        Try
            ' The private Shown handler runs through fnc呼出, which also closes any message boxes
            ' raised meanwhile.
            fnc呼出(mfrm, "FrmMT2323_Shown", mfrm, EventArgs.Empty)
        Finally
            ' The handler is removed so later tests don't write into this test's variable.
            RemoveHandler Application.ThreadException, hdlErr
        End Try
        ' The failure is rethrown only after the dialog has closed, with the original as the inner
        ' exception.
        If exErr IsNot Nothing Then Throw New Exception("画面操作で失敗", exErr)
    End Sub

    'キー F5 が gFrmプリント範囲_Out に届く：From が To を越えているのでメッセージ17を出し、集計はしない
    <Fact>
    Public Sub F5は入力エラーならメッセージ17で何もしない()
        sub画面操作(Sub()
                    ' From 500 above To 100 sets the error flag from the text change alone, before
                    ' any key is pressed.
                    mdlg.txt店舗From.Text = "500"
                    mdlg.txt店舗To.Text = "100"
                    Assert.True(mdlg.mblnERR_On)
                    subキー(Keys.F5)
                    Assert.Equal("設定してください。", mdlg.CntFP.mcntFPstrMsg)
                    ' A progress-bar maximum of zero shows that the aggregation never started.
                    Assert.Equal(0, mdlg.CntFP.mcntFPintPbar(C_最大))
                End Sub)
    End Sub

    '既定の画面定義：表示項目は位置・初期値・桁数・タブ順どおり、To は ToTxtFlag 1 のときだけ、非表示項目とグループ
    <Fact>
    Public Sub 画面定義どおりに項目とグループを並べる()
        sub画面操作(Sub()
                    With mdlg
                        ' Position, length and tab order of the store field come from the default
                        ' screen definition; the five-digit length fits the 99999 upper bound.
                        Assert.Equal({220, 124, 5, 1}, { .lbl店舗.Left, .txt店舗From.Top, .txt店舗From.MaxLength, .txt店舗From.TabIndex})
                        Assert.Equal({"0", "99999"}, { .txt店舗From.Text, .txt店舗To.Text})
                        Assert.True(.txt店舗To.Visible)
                        ' The date field starts at the system date, formatted as year/month/day.
                        Assert.Equal(Format(gobjCommDB.mintSYSDATE, "0000/00/00"), .txt日付From.Text)
                        Assert.True(.txt日付From.Visible)
                        Assert.False(.txt日付To.Visible)
                        Assert.False(.lbl年月.Visible Or .txt年月From.Visible Or .txt仕入先From.Visible Or .txt年月日From.Visible)
                        ' Both store checkboxes start checked, and the department radio button is
                        ' the default choice.
                        Assert.True(.chk1_1.Checked And .chk1_2.Checked And .rbn1_2.Checked And .rbn1_4.Visible)
                        Assert.False(.rbn1_5.Visible Or .gbxRbn2.Visible Or .gbxChk2.Visible)
                    End With
                End Sub)
    End Sub

    '数値でない・範囲外・日付でない値でエラー（フッターにその項目の Memo1）、店舗の指定なしもメッセージ17
    <Fact>
    Public Sub 入力エラーと店舗の指定なしはメッセージ17()
        sub画面操作(Sub()
                    With mdlg
                        .txt部門From.Text = "x"
                        Assert.True(.mblnERR_On)
                        ' The footer shows the department item's trimmed Memo1 text.
                        Assert.Equal(Trim(gudt項目Data(C_部門).mstrMemo1), .CntFP.mcntFPstrMsg)
                        .txt部門From.Text = "10"
                        Assert.False(.mblnERR_On)
                        ' 10000 is rejected as out of range, while 20 is accepted.
                        .txt部門To.Text = "10000"
                        Assert.True(.mblnERR_On)
                        .txt部門To.Text = "20"
                        Assert.False(.mblnERR_On)
                        ' A day that does not exist fails the date check, and the last real day of
                        ' that month passes.
                        .txt日付From.Text = "2026/02/30"
                        Assert.True(.mblnERR_On)
                        .txt日付From.Text = "2026/02/28"
                        Assert.False(.mblnERR_On)

                        .chk1_1.Checked = False
                        .chk1_2.Checked = False
                        ' With neither individual stores nor the all-store total chosen, the
                        ' private check returns False and asks for input.
                        Assert.False(CBool(fnc呼出(mfrm, "fnc実行条件チェック")))
                        Assert.Equal("設定してください。", .CntFP.mcntFPstrMsg)
                    End With
                End Sub)
    End Sub

    'コマンドライン：期間指定（ラジオ2）の Flag 1 の定義で、引数 3 は選択肢3、数字でなければ選択肢6
    <Theory>
    <InlineData("3", 3)>
    <InlineData("x", 6)>
    Public Sub コマンドラインで期間指定を選ぶ(ByVal strCommand As String, ByVal intOption As Integer)
        ' Flag 1 on the period entry makes the second radio group visible and lets the command
        ' argument pick the option; subXml_to_項目Data reloads item data from the edited definition.
        mfrm.mXml画面定義.Xmlラジオ2 = mfrm.mXml画面定義.Xmlラジオ2.Replace(",0,期間指定", ",1,期間指定")
        ' The command string is private, so reflection sets it before the reload.
        GetType(mFrmMT2323).GetField("mstrCommand", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(mfrm, strCommand)
        fnc呼出(mfrm, "subXml_to_項目Data")
        sub画面操作(Sub()
                    ' Slot 0 is Nothing so array positions match option numbers 1 to 6; for "x"
                    ' only position 6 yields True.
                    Dim rbn() As RadioButton = {Nothing, mdlg.rbn2_1, mdlg.rbn2_2, mdlg.rbn2_3, mdlg.rbn2_4, mdlg.rbn2_5, mdlg.rbn2_6}
                    Assert.True(mdlg.gbxRbn2.Visible)
                    Assert.Equal(Enumerable.Range(0, 7).Select(Function(i) i = intOption), rbn.Select(Function(r) r IsNot Nothing AndAlso r.Checked))
                End Sub)
    End Sub

End Class
