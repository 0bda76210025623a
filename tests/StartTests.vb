'起動・終了・画面定義ファイル・締め月のテスト
Public Class StartTests

    Public Sub New()
        sub初期化()
    End Sub

    <Fact>
    Public Sub 起動で初期設定とシステムを読み既定の画面定義を書いてプリント範囲画面を出す()
        ' Closing day 20 in the system table should reach gint締日 at startup.
        subSQL("UPDATE systmmf SET sime = 20")
        Dim strTitle As String = ""
        fnc画面起動(Sub()
                    strTitle = gFrmプリント範囲.Text
                    subキー(Keys.F1)
                End Sub)

        Assert.Equal("MT2323商品別仕入推移表", strTitle)
        Assert.Equal("本部", gstrIni名称)
        Assert.Equal(20, gint締日)
        ' With no screen definition file present, startup writes the default one, and the 99999
        ' bound and the department caption come from it.
        Assert.True(File.Exists(gstr画面定義))
        Assert.Equal(99999, gudt項目Data(C_店舗).mlngInitTo)
        Assert.Equal("部門別    ", gudtラジオボックス項目Data(1).mstrchkNm2)

        '次の起動は書いたファイルを読む
        sub初期化(False)
        ' The loaded value is cleared and the file is kept, so getting 99999 back shows it was
        ' read from the file; the second startup raises no messages.
        gudt項目Data(C_店舗).mlngInitTo = 0
        fnc起動()
        Assert.Equal(99999, gudt項目Data(C_店舗).mlngInitTo)
        Assert.Empty(gstrMessages)
    End Sub

    <Fact>
    Public Sub F1で担当者とCSVフォルダーを初期設定ファイルへ書き戻して終わる()
        Dim frm As mFrmMT2323 = fnc画面起動(Sub()
                                            ' Both values change before F1 so the file written on
                                            ' exit can be checked.
                                            gFrmプリント範囲.glngIni担当者 = 123
                                            gstrIniCSV_WRITE_PATHLast = "/tmp/csv"
                                            subキー(Keys.F1)
                                        End Sub)

        Dim strIni As String = File.ReadAllText(gstr初期設定, System.Text.Encoding.GetEncoding("Shift_JIS"))
        ' The staff value is written zero-padded to five digits: 123 becomes 00123.
        Assert.Contains("<Xml担当者>00123</Xml担当者>", strIni)
        Assert.Contains("<XmlCSV_WRITE_PATHLast>/tmp/csv</XmlCSV_WRITE_PATHLast>", strIni)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub 読めない画面定義ファイルはメッセージ90を出して終わる()
        ' A well-formed file without the expected elements counts as unreadable: message 90, the
        ' main form disposed and the range screen not shown.
        File.WriteAllText(gstr画面定義, "<?xml version=""1.0""?><XmlData><Xml名称>x</Xml名称></XmlData>")
        Dim frm As mFrmMT2323 = fnc画面起動(Sub() subキー(Keys.F1))

        Assert.Contains(gstrMessages, Function(s) s = "一覧で使用するXmlファイルがありません。")
        Assert.True(frm.IsDisposed)
        Assert.False(gFrmプリント範囲 IsNot Nothing AndAlso gFrmプリント範囲.Visible)
    End Sub

    <Fact>
    Public Sub 締め月は締日で決まり月末締めは暦月になる()
        Dim obj As New cls日付管理
        With obj
            .mint締日 = 20
            ' Each case uses a one-day range. With closing day 20, the 25th and the following 10th
            ' share the month ending on the 20th, and the 20th itself closes the earlier month.
            .mintStartDate = 20261225 : .mintEndDate = 20261225
            .Fnc日付範囲取得() : .Fnc年月範囲取得()
            Assert.Equal({20261221, 20270120}, { .mintStart月日付, .mintEnd月日付})
            .mintStartDate = 20270110 : .mintEndDate = 20270110
            .Fnc日付範囲取得() : .Fnc年月範囲取得()
            Assert.Equal({20261221, 20270120}, { .mintStart月日付, .mintEnd月日付})
            .mintStartDate = 20261220 : .mintEndDate = 20261220
            .Fnc日付範囲取得() : .Fnc年月範囲取得()
            Assert.Equal({20261121, 20261220}, { .mintStart月日付, .mintEnd月日付})
            ' Closing day 0 gives the calendar month from the 1st to the last day.
            .mint締日 = 0
            .mintStartDate = 20261231 : .mintEndDate = 20261231
            .Fnc日付範囲取得() : .Fnc年月範囲取得()
            Assert.Equal({20261201, 20261231}, { .mintStart月日付, .mintEnd月日付})
            ' Closing day 31 also gives the calendar month, which ends on the 28th in a short
            ' February.
            .mint締日 = 31
            .mintStartDate = 20270215 : .mintEndDate = 20270215
            .Fnc日付範囲取得() : .Fnc年月範囲取得()
            Assert.Equal({20270201, 20270228}, { .mintStart月日付, .mintEnd月日付})
        End With
    End Sub

End Class
