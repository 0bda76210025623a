'帳票（商品仕入推移表）のテスト：２店舗の明細・部門計・店舗計と、F7 のＰＤＦ書出し
Public Class RptTests

    ''' <summary>
    ''' PDF path built by the test chooser; it is deleted in the constructor so the F7 test reads
    ''' only new output.
    ''' </summary>
    Private ReadOnly mstrPDF As String = Path.Combine(Path.GetTempPath(), "mt2323_test.pdf")

    '２店舗・２部門の基準月（2026年11月）の仕入
    Public Sub New()
        sub初期化()
        If File.Exists(mstrPDF) Then File.Delete(mstrPDF)
        subSQL("INSERT INTO tenpomf VALUES (1, 1, '本店'), (1, 2, '駅前店')")
        subSQL("INSERT INTO bumonmf VALUES (1, 10, 1, '青果'), (1, 20, 2, '文具')")
        ' Store 1 has 2+3 in department 10 and 4 in department 20, and store 2 has 5 in department
        ' 10. That gives department totals 5, 4, 5 and store totals 9, 5.
        sub仕入(1, 20261105, 10, 0, 0, 1001, 2, 1000)
        sub仕入(1, 20261110, 10, 0, 0, 1002, 3, 1500)
        sub仕入(1, 20261111, 20, 0, 0, 2001, 4, 2000)
        sub仕入(2, 20261112, 10, 0, 0, 1001, 5, 2500)
    End Sub

    '基準日を入れ個別店舗だけにしてキーを押し、subAction を行って F1 で終える
    Private Sub sub実行(ByVal key As Keys, ByVal subAction As Action)
        fnc画面起動(Sub()
                    gFrmプリント範囲.txt日付From.Text = "2026/11/30"
                    ' Only individual stores are chosen, so each store gets its own details and
                    ' totals.
                    gFrmプリント範囲.chk1_2.Checked = False
                    subキー(key)
                    subAction?.Invoke()
                    subキー(Keys.F1)
                End Sub)
    End Sub

    '集計した表（F8 と F5 で同じ）から帳票を作り、ページに置かれた文字を読む：明細４行、部門計と店舗計は店舗ごと
    <Fact>
    Public Sub 帳票の明細と部門計と店舗計()
        Dim rpt As RptMT2323_Out = Nothing
        sub実行(Keys.F8, Sub()
                            rpt = New RptMT2323_Out
                            rpt.Run()
                        End Sub)

        Dim lstItem = rpt.Document.Pages.SelectMany(Function(p) p.Items).ToList
        ' The X position of the base month heading identifies the column; totals are matched by
        ' the same Y and an X within 0.1 of it.
        Dim sng当月 As Single = lstItem.First(Function(i) i.Text = "基準月").X
        '同じ行（Y）の基準月の列の文字
        Dim fnc当月 = Function(itm As DataDynamics.ActiveReports.Document.PageItem) lstItem.First(Function(i) i.Y = itm.Y AndAlso Math.Abs(i.X - sng当月) < 0.1 AndAlso i IsNot itm).Text
        ' There are four detail rows because product 1001 appears once for each store.
        Assert.Equal(4, lstItem.Where(Function(i) {"1001", "1002", "2001"}.Contains(i.Text)).Count)
        Assert.Equal({"5", "4", "5"}, lstItem.Where(Function(i) i.Text = "[部門計]").Select(fnc当月).ToArray)
        Assert.Equal({"9", "5"}, lstItem.Where(Function(i) i.Text = "[店舗計]").Select(fnc当月).ToArray)
    End Sub

    'F7：選んだファイルに１ページ以上のＰＤＦを書く
    <Fact>
    Public Sub F7でＰＤＦを書き出す()
        sub実行(Keys.F7, Nothing)

        ' An ASCII read is enough to find the PDF header and the page object markers.
        Dim strPdf As String = File.ReadAllText(mstrPDF, System.Text.Encoding.ASCII)
        Assert.StartsWith("%PDF", strPdf)
        Assert.Matches("/Type\s*/Page\b", strPdf)
    End Sub

End Class
