'テスト共通：テスト用データベース（mt2323_test）、プログラムの起動（Load）、メッセージボックスの自動応答
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestCommon

    ''' <summary>
    ''' Both file paths sit under the INI folder of the test run folder.
    ''' </summary>
    Public ReadOnly gstrTestPath As String = Application.StartupPath
    Public ReadOnly gstr画面定義 As String = Path.Combine(gstrTestPath, "INI", "MT2323_商品仕入推移表.xml")
    Public ReadOnly gstr初期設定 As String = Path.Combine(gstrTestPath, "INI", "初期設定.xml")
    ''' <summary>
    ''' Strings recorded by the message-box responder, in order; sub初期化 clears the list.
    ''' </summary>
    Public ReadOnly gstrMessages As New List(Of String)
    Private ReadOnly SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' The original settings text with the database switched to the test one; it is read once so
    ''' every reset writes the same content.
    ''' </summary>
    Private mstr初期設定 As String

    'テスト用のファイル選択：ダイアログを出さず、決めたファイルを選んだことにする
    Public Class TestCommDB
        Inherits clsCommDB.mclsCommDB
        ''' <summary>
        ''' Returned as the selection result; a test sets the cancel value to simulate an aborted
        ''' choice.
        ''' </summary>
        Public mintStatus As Integer = C_FILE_PATH_SELECT_OK
        ''' <summary>
        ''' Instead of showing a dialog, this picks the fixed test name plus the lower-cased filter
        ''' extension in the temp folder, so CSV and PDF exports land where the tests read them.
        ''' </summary>
        Public Overrides Sub pfcCSV_Write_Main()
            mstrCSV_Write_File_Name = Path.Combine(Path.GetTempPath(), "mt2323_test" & mstrCSV_Write_Filter_Chk.ToLower)
            mstrCSV_Write_Path = Path.GetTempPath()
            mintCSV_Write_Status = mintStatus
        End Sub
    End Class

    'テストDBを空にし、初期設定・画面定義・共通オブジェクトを最初の状態に戻す
    Public Sub sub初期化(Optional ByVal bln画面定義削除 As Boolean = True)
        ' The file is read only on the first call and rewritten on each reset, so values that F1
        ' wrote back don't carry over into the next test.
        If mstr初期設定 Is Nothing Then mstr初期設定 = File.ReadAllText(gstr初期設定, SJIS).Replace("Database=mt2323;", "Database=mt2323_test;")
        File.WriteAllText(gstr初期設定, mstr初期設定, SJIS)
        ' Passing False keeps the definition file so the next startup reads it.
        If bln画面定義削除 AndAlso File.Exists(gstr画面定義) Then File.Delete(gstr画面定義)
        ' New shared objects drop any state left by the previous test.
        gobjCommDB = New TestCommDB
        gobjTenpo = New cls名称マスタ("tenpomf")
        gobjMaker = New cls名称マスタ("makermf")
        gobjClass = New cls名称マスタ("classmf")
        gobjBunri = New cls分類
        gobjBumon = New cls部門
        gobjSyohn = New cls商品
        gobjSNAME = New clsその他名
        gobjSystm = New clsシステム
        gobjDbnri = New clsマスタ : gobjTanto = New clsマスタ : gobjSiire = New clsマスタ
        gobjKmf = New clsマスタ : gobjRegmf = New clsマスタ : gFrmMs_Get = New clsマスタ
        gFrm集計明細 = New Frm集計明細
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        gstrMessages.Clear()
        ' The purchase and master tables are emptied, and closing day 0 restores calendar months;
        ' systmmf keeps its row.
        subSQL("TRUNCATE urtzm, tenpomf, bunrimf, bumonmf, makermf, classmf, syohnmf, snamemf; UPDATE systmmf SET sime = 0")
    End Sub

    'テストDBでSQLを実行する（値はパラメータ @p0, @p1 …）
    Public Sub subSQL(ByVal strSQL As String, ByVal ParamArray objValue() As Object)
        ' A new connection is opened for each statement, against the test database.
        Using cnn As New NpgsqlConnection("Host=127.0.0.1;Port=5432;Database=mt2323_test;Username=mt2323;Password=mt2323")
            cnn.Open()
            Using cmd As New NpgsqlCommand(strSQL, cnn)
                For intI As Integer = 0 To objValue.Length - 1
                    ' Values bind by position as p0, p1 and so on, matching @p0 in the SQL text.
                    cmd.Parameters.AddWithValue("p" & intI, objValue(intI))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    '仕入１件（店舗、日付、部門、メーカー、クラス、商品、数量、原価）
    Public Sub sub仕入(ByVal intTenpo As Integer, ByVal intDate As Integer, ByVal intBumon As Integer, ByVal intMaker As Integer, ByVal intClass As Integer, ByVal lngSyohn As Long, ByVal decKosu As Decimal, ByVal decDkei As Decimal)
        ' Only these eight columns are filled; any other column takes its table default.
        subSQL("INSERT INTO urtzm (tenpo, hiduke, bumon, maker, class, syohn, sir_kosu, sir_dkei) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", intTenpo, intDate, intBumon, intMaker, intClass, lngSyohn, decKosu, decDkei)
    End Sub

    'プログラムを起動する（mFrmMT2323_Load）。メッセージボックスは閉じて本文をgstrMessagesに残す。
    Public Function fnc起動() As mFrmMT2323
        Dim frm As New mFrmMT2323
        ' Load is private, so it runs through reflection while message boxes are answered.
        fnc呼出(frm, "mFrmMT2323_Load", frm, EventArgs.Empty)
        Return frm
    End Function

    'プログラムを画面から動かす：表示して、プリント範囲画面が出たらsubActionを行い、閉じるまで待つ（中の失敗はF1で終えてから投げ直す）
    Public Function fnc画面起動(ByVal subAction As Action) As mFrmMT2323
        Dim frm As New mFrmMT2323
        Dim blnDone As Boolean = False
        Dim exErr As Exception = Nothing
        ' Both timers tick on the UI thread: one closes message boxes, and the other waits for the
        ' range screen to become visible.
        Using tmr As New Timer With {.Interval = 100}, tmrMsg As New Timer With {.Interval = 100}
            AddHandler tmrMsg.Tick, AddressOf subメッセージ応答
            AddHandler tmr.Tick, Sub(sender, e)
                                     ' blnDone is set before subAction, so later ticks don't run
                                     ' it again, even while subAction pumps messages.
                                     If Not blnDone AndAlso gFrmプリント範囲 IsNot Nothing AndAlso gFrmプリント範囲.Visible Then
                                         blnDone = True
                                         Try
                                             subAction()
                                         Catch ex As Exception
                                             exErr = ex
                                             ' F1 after a failure ends the program so that the
                                             ' wait loop below can exit.
                                             If gFrmプリント範囲 IsNot Nothing Then subキー(Keys.F1)
                                         End Try
                                     End If
                                 End Sub
            tmrMsg.Start()
            tmr.Start()
            ' Show keeps control here; the loop pumps messages until the form is disposed or 120
            ' seconds pass.
            frm.Show()
            Dim dtmEnd As Date = Now.AddSeconds(120)
            Do Until frm.IsDisposed OrElse Now > dtmEnd
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Using
        ' The failure is rethrown only after the form has closed or timed out.
        If exErr IsNot Nothing Then Throw New Exception("画面操作で失敗", exErr)
        Return frm
    End Function

    'プリント範囲画面でキーを押す（F1–F12、Shift付き）
    Public Sub subキー(ByVal key As Keys)
        ' OnKeyDown is protected, so reflection delivers the key as if it were pressed on the
        ' range screen.
        gFrmプリント範囲.GetType.GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(gFrmプリント範囲, {New KeyEventArgs(key)})
    End Sub

    'フォームの Private メソッドを呼ぶ（その間に出たメッセージボックスは自動で閉じる）
    Public Function fnc呼出(ByVal frm As Object, ByVal strName As String, ByVal ParamArray objArgs() As Object) As Object
        ' The timer keeps ticking while the invoked method is blocked in a message box and closes
        ' that box on its next tick.
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, AddressOf subメッセージ応答
            tmr.Start()
            ' Returning inside Using still disposes the timer once Invoke finishes.
            Return frm.GetType.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, objArgs)
        End Using
    End Function

    Private Sub subメッセージ応答(ByVal sender As Object, ByVal e As EventArgs)
        ' The list is copied to an array because closing a form changes OpenForms during the loop.
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray
            ' Forms are matched by type name, and every private string field is recorded rather
            ' than just the message text, so tests look for a message with Contains.
            If frm.GetType.Name.Contains("MessageBox") Then
                For Each fld As FieldInfo In frm.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                    If fld.FieldType Is GetType(String) Then gstrMessages.Add(CStr(fld.GetValue(frm)))
                Next
                frm.Close()
            End If
        Next
    End Sub

End Module
