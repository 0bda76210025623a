'共通クラス：初期設定ファイル、ＤＢ接続、メッセージ、サーバー日付、ＣＳＶ／ＰＤＦファイル選択と書出し
Namespace clsCommDB

    ''' <summary>
    ''' The expected call order is: set mstrPATH, call pfc共通開始 to load settings, call pfcDBOpen with
    ''' the loaded connection string, and only then call the query methods that use mcnnMate.
    ''' </summary>
    Public Class mclsCommDB

#Region "　宣言　"

        '初期設定ファイル（プログラムのINIフォルダー）の内容
        Public Structure XmlIniData
            ''' <summary>
            ''' XmlSerializer maps each public field to an XML element of the same name.
            ''' </summary>
            Public Xml会社 As String
            Public Xml店舗 As String
            Public Xml名称 As String
            Public Xml端末 As String
            Public Xml端末名称 As String
            Public Xml担当者 As String
            Public Xml複数起動 As String
            ''' <summary>
            ''' The value is passed directly to NpgsqlConnection as its connection string.
            ''' </summary>
            Public Xmlオラクル As String             'ＤＢ接続文字列
            Public XmlCSV_READ_PATH As String
            Public XmlCSV_READ_PATHLast As String
            Public XmlCSV_READ_Last As String
            Public XmlCSV_WRITE_PATH As String
            Public XmlCSV_WRITE_PATHLast As String
            Public XmlCSV_WRITE_Last As String
            Public XmlEXCEL_PATH As String
            Public XmlPDF_PATH As String
            Public XmlLOG_PATH As String
            Public XmlLOG As String
            Public Xml端末Level As String
            Public Xml担当Level As String
            Public XmlメンテMode As String
            Public Xml実行チェック As String
            Public XmlSuperPassWord As String
            Public XmlPrintNo As String
            Public Xml検索 As String
            Public Xml処理店舗 As String
            Public Xmlプリンター As String
            Public Xml週開始曜日 As String
            Public Xml下代表示 As String
            Public XmlTotalPage As String
        End Structure

        Public Xml初期設定 As XmlIniData
        Public mstrPATH As String
        ''' <summary>
        ''' pfcDBOpen replaces this with a new connection.
        ''' </summary>
        Public mcnnMate As New NpgsqlConnection

        ''' <summary>
        ''' Holds the server date as a yyyyMMdd integer.
        ''' </summary>
        Public mintSYSDATE As Integer                   'yyyyMMdd
        Public mintSYSDATE_Time As Integer              'HHmmss
        Public mstrMsg_1 As String
        Public mintPrintSEQ_999 As Integer

        'ファイル選択
        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        ''' <summary>
        ''' Appended directly to mstrPATH for both reading and writing.
        ''' </summary>
        Private Const C_初期設定_File As String = "\INI\初期設定.xml"
        Private mSerializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlIniData))
        ''' <summary>
        ''' Used for the settings file and for every CSV line written.
        ''' </summary>
        Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

#End Region

#Region "　開始・終了　"

        '初期設定ファイルを読む。読めなければFalse。
        Public Function pfc共通開始(ByVal objOwner As Object) As Boolean
            ' Any failure, such as a missing file or bad XML, returns False and leaves Xml初期設定
            ' unchanged.
            Try
                Using sr As New System.IO.StreamReader(mstrPATH & C_初期設定_File, Shift_JIS)
                    Xml初期設定 = CType(mSerializer.Deserialize(sr), XmlIniData)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        '初期設定ファイルへ書き戻す
        Public Sub psb共通終了()
            ' Overwrites the whole file. Exceptions are not caught here.
            Using sw As New System.IO.StreamWriter(mstrPATH & C_初期設定_File, False, Shift_JIS)
                mSerializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                ' On failure, mcnnMate already refers to the new, unopened connection.
                mcnnMate = New NpgsqlConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        'サーバー上の日付・時刻
        Public Sub pfcGetSysdate()
            ' Both values come from one query, so the date and time agree. Leading zeros vanish in
            ' the integers: a time of 09:30:05 becomes 93005.
            Using cmd As New NpgsqlCommand("SELECT to_char(now(), 'YYYYMMDD'), to_char(now(), 'HH24MISS')", mcnnMate)
                Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                    dr.Read()
                    mintSYSDATE = CInt(dr.GetString(0))
                    mintSYSDATE_Time = CInt(dr.GetString(1))
                End Using
            End Using
        End Sub

        'メッセージ取得：番号intFromのメッセージをmstrMsg_1へ
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Using cmd As New NpgsqlCommand("SELECT msg FROM msgmf WHERE msg_no BETWEEN @from AND @to ORDER BY msg_no", mcnnMate)
                cmd.Parameters.AddWithValue("from", intFrom)
                cmd.Parameters.AddWithValue("to", intTo)
                ' ExecuteScalar returns the first column of the first row, which is the lowest
                ' msg_no in the range, or Nothing when no row matches.
                Dim objMsg As Object = cmd.ExecuteScalar()
                If objMsg Is Nothing Then Return False
                mstrMsg_1 = CStr(objMsg)
            End Using
            Return True
        End Function

#End Region

#Region "　ファイル選択・書出し　"

        '保存先の選択。結果はmintCSV_Write_Status（C_FILE_PATH_SELECT_…）
        Public Overridable Sub pfcCSV_Write_Main()
            Using dlg As New SaveFileDialog
                With dlg
                    .Title = mstrCSV_Write_Title
                    .InitialDirectory = mstrCSV_Write_Path
                    .FileName = mstrCSV_Write_Name
                    .Filter = mstrCSV_Write_Filter
                    ' On cancel, only the status changes. The previous file name and path are
                    ' kept.
                    If .ShowDialog() <> DialogResult.OK Then
                        mintCSV_Write_Status = C_FILE_PATH_SELECT_NG
                        Exit Sub
                    End If
                    mstrCSV_Write_File_Name = .FileName
                End With
            End Using
            ' The directory is re-derived from the chosen file, and the next dialog starts there.
            mstrCSV_Write_Path = System.IO.Path.GetDirectoryName(mstrCSV_Write_File_Name)
            If Not System.IO.Directory.Exists(mstrCSV_Write_Path) Then
                mintCSV_Write_Status = C_FILE_PATH_SELECT_FILE_NO
            ElseIf UCase(System.IO.Path.GetExtension(mstrCSV_Write_File_Name)) <> UCase(mstrCSV_Write_Filter_Chk) Then
                mintCSV_Write_Status = 3
            Else
                mintCSV_Write_Status = C_FILE_PATH_SELECT_OK
            End If
        End Sub

        '選択したファイルへ１行書く（blnAppend=Falseで新しく作る）
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            Try
                ' Each call opens and closes the file. Writing the first line with blnAppend False
                ' truncates it, and later lines pass True.
                Using sw As New System.IO.StreamWriter(mstrCSV_Write_File_Name, blnAppend, Shift_JIS)
                    sw.WriteLine(strText)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

#End Region

    End Class

End Namespace
