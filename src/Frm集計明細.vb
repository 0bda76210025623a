'集計明細：URTZM（日別商品移動）から仕入数量・仕入原価を集計する。ShowDialogで１回集計して閉じる。
Public Class Frm集計明細

#Region "　パラメータ　"

    ''' <summary>
    ''' The array index selects the urtzm column in mstr列.
    ''' </summary>
    Public Structure Para基本
        ''' <summary>
        ''' The value gives the GROUP BY position. After subPara_new, -1 means the column is not
        ''' grouped.
        ''' </summary>
        Public intGroup As Integer              '0以上：集計キー（値の順）
        Public blnWhereFlag As Boolean          'True：lngFrom–lngToで絞る
        Public lngFrom As Long
        Public lngTo As Long
    End Structure
    Public Structure Para取得
        Public blnGetFlag As Boolean
    End Structure
    Public Structure Paraヒント
        Public strHinto As String
    End Structure

    Public gcnnMate As NpgsqlConnection
    Public gintDataTableNo As Integer
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTanaDate As Integer
    ''' <summary>
    ''' Entries 0–19. Entries 13–18 map to empty column names.
    ''' </summary>
    Public gPara基本(19) As Para基本
    Public gPara取得(2) As Para取得
    Public gPara明細(2) As Para取得
    Public gParaヒント(0) As Paraヒント
    Public gudtOutTable_1 As New DataTable

    'パラメータ番号ごとのURTZMの列（19：委託）
    Private mstr列() As String = {"tenpo", "hiduke", "dbnri", "bunri", "bumon", "siire", "maker", "class", "syohn", "tanto", "tokui", "report", "regi", "", "", "", "", "", "", "itaku"}

#End Region

    '全パラメータを初期化
    Public Sub subPara_new()
        ' intGroup is reset to -1 because the default 0 would make every column the first grouping
        ' key.
        ReDim gPara基本(19)
        ReDim gPara取得(2)
        ReDim gPara明細(2)
        ReDim gParaヒント(0)
        For intI As Integer = 0 To gPara基本.Length - 1
            gPara基本(intI).intGroup = -1
        Next
    End Sub

    '最小化で開くので Shown は来ない：Load で集計して閉じる
    Private Sub Frm集計明細_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting DialogResult closes a form opened with ShowDialog, so the form closes right
        ' after the query.
        Call sub集計処理()
        Me.DialogResult = DialogResult.OK
    End Sub

    '集計キー順にGROUP BY、絞込みはパラメータで
    Private Sub sub集計処理()
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim strGroup As String = ""
        Dim intI As Integer
        Dim intKey As Integer

        Using cmd As New NpgsqlCommand("", gcnnMate)
            ' The outer loop walks grouping positions and the inner loop finds the columns at each
            ' one. For example, bumon at 0 and tenpo at 1 give "bumon AS Gbumon, tenpo AS Gtenpo"
            ' and GROUP BY bumon, tenpo.
            For intKey = 0 To gPara基本.Length - 1
                For intI = 0 To gPara基本.Length - 1
                    If gPara基本(intI).intGroup = intKey Then
                        strSelect = strSelect & mstr列(intI) & " AS G" & mstr列(intI) & ", "
                        strGroup = strGroup & If(strGroup = "", "", ", ") & mstr列(intI)
                    End If
                Next
            Next
            For intI = 0 To gPara基本.Length - 1
                If gPara基本(intI).blnWhereFlag Then
                    ' Each filter gets its own parameters named by index. For example, entry 4
                    ' adds "bumon BETWEEN @f4 AND @t4".
                    strWhere = strWhere & If(strWhere = "", " WHERE ", " AND ") & mstr列(intI) & " BETWEEN @f" & intI & " AND @t" & intI
                    cmd.Parameters.AddWithValue("f" & intI, gPara基本(intI).lngFrom)
                    cmd.Parameters.AddWithValue("t" & intI, gPara基本(intI).lngTo)
                End If
            Next
            ' The hint text is placed right after SELECT. Without grouped columns the query
            ' returns one total row.
            cmd.CommandText = "SELECT " & gParaヒント(URTZM月空読込).strHinto & " " & strSelect _
                & "SUM(sir_kosu) AS SIRALL_KOSU, SUM(sir_dkei) AS SIRALL_DKEI FROM urtzm" & strWhere _
                & If(strGroup = "", "", " GROUP BY " & strGroup & " ORDER BY " & strGroup)
            ' Each run replaces the previous result table.
            gudtOutTable_1 = New DataTable
            Using da As New NpgsqlDataAdapter(cmd)
                da.Fill(gudtOutTable_1)
            End Using
        End Using
    End Sub

End Class
