'集計（13か月）とＣＳＶ書出し（F8）のテスト
Public Class AggregateTests

    ''' <summary>
    ''' Same path that TestCommDB builds in the temp folder, so the F8 export can be read back here;
    ''' it is deleted first so a leftover file can't pass the tests.
    ''' </summary>
    Private ReadOnly mstrCSV As String = Path.Combine(Path.GetTempPath(), "mt2323_test.csv")

    Public Sub New()
        sub初期化()
        If File.Exists(mstrCSV) Then File.Delete(mstrCSV)
        subSQL("INSERT INTO tenpomf VALUES (1, 1, '本店'), (1, 2, '駅前店')")
        subSQL("INSERT INTO bumonmf VALUES (1, 10, 1, '青果'), (1, 20, 2, '文具')")
        subSQL("INSERT INTO syohnmf (kaisya, tenpo, cd, name) VALUES (1, 0, 1001, 'りんご'), (1, 0, 2001, 'はさみ')")
        ' Stores 1 and 2 both buy product 1001 in department 10, so the store-total row for 1001
        ' adds the stores month by month: 3 in the current month and 2 in the month before.
        sub仕入(1, 20261115, 10, 500, 7, 1001, 3, 300)       '当月
        sub仕入(2, 20261005, 10, 500, 7, 1001, 2, 200)       '1か月前
        sub仕入(1, 20251130, 20, 600, 8, 2001, 1, 50)        '12か月前
        sub仕入(1, 20251020, 20, 600, 8, 2001, 9, 90)        '13か月前：対象外
        sub仕入(1, 20261110, 20, 600, 8, 0, 4, 40)           '商品0：対象外
    End Sub

    '基準日を入れてキーを押し、最後にF1で終える
    Private Sub sub実行(ByVal subSet As Action, ByVal ParamArray key押下() As Keys)
        ' The base date goes in first so every key pressed afterwards aggregates against the same
        ' month; F1 comes last to close the screen so that fnc画面起動 can return.
        fnc画面起動(Sub()
                    gFrmプリント範囲.txt日付From.Text = "2026/11/30"
                    subSet?.Invoke()
                    For Each key As Keys In key押下
                        subキー(key)
                    Next
                    subキー(Keys.F1)
                End Sub)
    End Sub

    Private Function fnc行(ByVal strKey As String) As String()
        ' Each result row becomes store/chosen key/product/current quantity/previous-month
        ' quantity, so one assertion checks both the grouping column and the quantities.
        Return gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", r("TENPO"), r(strKey), r("SYOHN"), r("M_KOSU"), r("M_KOSU_1"))).ToArray
    End Function

    <Fact>
    Public Sub F8で部門別と全店のCSVを書き出しフォルダーを覚える()
        sub実行(Nothing, Keys.F8)

        Dim strLines() As String = File.ReadAllLines(mstrCSV, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal("商品別仕入推移表(MT2323)", strLines(0))
        Assert.StartsWith("店舗,店舗名称,商品,商品名称,11月＿数量,11月＿金額,12月＿数量,", strLines(2))
        Assert.EndsWith(",10月＿数量,10月＿金額,当月＿数量,当月＿金額", strLines(2))
        ' The product names are followed by thirteen month columns of quantity and amount. strZero
        ' gives eleven zero pairs; for example, the store 1 scissors row is 1,50 in the oldest
        ' month, then eleven zero pairs, then 0,0 in the current month.
        Dim strZero As String = String.Concat(Enumerable.Repeat("0,0,", 11))
        ' The first three rows are per store. The last two have an empty store code and the
        ' store-total caption, and carry the per-month sums across both stores.
        Assert.Equal({"1,本店,1001,りんご," & strZero & "0,0,3,300,",
                      "1,本店,2001,はさみ,1,50," & strZero & "0,0,",
                      "2,駅前店,1001,りんご," & strZero & "2,200,0,0,",
                      ",店舗合計,1001,りんご," & strZero & "2,200,3,300,",
                      ",店舗合計,2001,はさみ,1,50," & strZero & "0,0,"}, strLines.Skip(3).ToArray)
        ' The folder that the test chooser reports, the temp folder, is remembered as the last CSV
        ' folder.
        Assert.Equal(Path.GetTempPath(), gstrIniCSV_WRITE_PATHLast)
    End Sub

    <Fact>
    Public Sub 集計単位ごとのキーと店舗の選択と範囲で行が決まる()
        Dim strRows As New List(Of String())
        fnc画面起動(Sub()
                    With gFrmプリント範囲
                        .txt日付From.Text = "2026/11/30"
                        ' Only individual stores are chosen, so each row keeps its own store code
                        ' instead of 99999.
                        .chk1_2.Checked = False
                        ' Each radio button picks the grouping column; F8 reruns the aggregation,
                        ' and fnc行 reads the column that matches the choice.
                        .rbn1_1.Checked = True : subキー(Keys.F8) : strRows.Add(fnc行("BUNRI"))
                        .rbn1_3.Checked = True : subキー(Keys.F8) : strRows.Add(fnc行("MAKER"))
                        ' With the all-store total, the 1001 rows from both stores merge into one
                        ' row under 99999 with quantities 3 and 2.
                        .chk1_1.Checked = False : .chk1_2.Checked = True
                        .rbn1_4.Checked = True : subキー(Keys.F8) : strRows.Add(fnc行("CLASS"))
                        ' A department range of 20 to 20 leaves only the scissors purchase inside
                        ' the window, so there is a single row.
                        .rbn1_2.Checked = True : .txt部門From.Text = "20" : .txt部門To.Text = "20"
                        subキー(Keys.F8) : strRows.Add(fnc行("BUMON"))
                    End With
                    subキー(Keys.F1)
                End Sub)

        Assert.Equal({"1/1/1001/3/0", "1/2/2001/0/0", "2/1/1001/0/2"}, strRows(0))
        Assert.Equal({"1/500/1001/3/0", "1/600/2001/0/0", "2/500/1001/0/2"}, strRows(1))
        Assert.Equal({"99999/7/1001/3/2", "99999/8/2001/0/0"}, strRows(2))
        Assert.Equal({"99999/20/2001/0/0"}, strRows(3))
    End Sub

    <Fact>
    Public Sub 締日20なら締め月で振り分ける()
        ' With closing day 20, a month runs from the 21st to the 20th, so the base date on the
        ' 30th falls in the month that closes on the next month's 20th.
        subSQL("UPDATE systmmf SET sime = 20")
        ' The constructor's purchases are removed so only the three below count.
        subSQL("DELETE FROM urtzm")
        sub仕入(1, 20261120, 10, 500, 7, 1001, 1, 10)        '10/21–11/20：1か月前
        sub仕入(1, 20261121, 10, 500, 7, 1001, 5, 50)        '11/21–12/20：当月
        sub仕入(1, 20261220, 10, 500, 7, 1001, 7, 70)
        Dim strRows() As String = Nothing
        fnc画面起動(Sub()
                    gFrmプリント範囲.txt日付From.Text = "2026/11/30"
                    gFrmプリント範囲.chk1_2.Checked = False
                    subキー(Keys.F8)
                    strRows = fnc行("BUMON")
                    subキー(Keys.F1)
                End Sub)

        ' 5 and 7 fall in the 21st-to-20th window that holds the base date and add up to 12. The
        ' purchase on the 20th just before gives the previous month's 1.
        Assert.Equal({"1/10/1001/12/1"}, strRows)
    End Sub

    <Fact>
    Public Sub 取消はメッセージ21で対象なしはメッセージ15()
        ' The test chooser reports a cancelled selection, so F8 stops with the interrupted
        ' message.
        CType(gobjCommDB, TestCommDB).mintStatus = C_FILE_PATH_SELECT_NG
        Dim strMsg As String = ""
        fnc画面起動(Sub()
                    gFrmプリント範囲.txt日付From.Text = "2026/11/30"
                    subキー(Keys.F8)
                    strMsg = gFrmプリント範囲.CntFP.mcntFPstrMsg
                    subキー(Keys.F1)
                End Sub)
        Assert.Equal("処理が中断しました。", strMsg)

        ' Reinitialising empties the tables and restores the chooser status, so the second F8
        ' finds no rows: it gives message 15 and writes no CSV.
        sub初期化()
        sub実行(Nothing, Keys.F8)
        Assert.Contains(gstrMessages, Function(s) s = "対象データがありません。")
        Assert.False(File.Exists(mstrCSV))
    End Sub

End Class
