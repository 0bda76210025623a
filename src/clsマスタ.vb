'マスタ読込クラス群（PostgreSQL の各マスタテーブル）

'各マスタ共通：接続と共通クラスの受け渡し
Public Class clsマスタ

    ''' <summary>
    ''' Must be set before any lookup.
    ''' </summary>
    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB.mclsCommDB

    '１行取得（見つからなければNothing）。値はパラメータで渡す。
    Protected Function fnc行取得(ByVal strSQL As String, ByVal ParamArray objValue() As Object) As DataRow
        ' Values bind in order as p0, p1, and so on, so the SQL must use @p0, @p1 to match
        ' argument order. Only the first returned row is used.
        Dim dtbWK As New DataTable
        Using cmd As New NpgsqlCommand(strSQL, mcnnMate)
            For intI As Integer = 0 To objValue.Length - 1
                cmd.Parameters.AddWithValue("p" & intI, objValue(intI))
            Next
            Using da As New NpgsqlDataAdapter(cmd)
                da.Fill(dtbWK)
            End Using
        End Using
        ' No rows gives Nothing, which each caller turns into a "not found" result.
        If dtbWK.Rows.Count = 0 Then Return Nothing
        Return dtbWK.Rows(0)
    End Function

End Class

'コードと名称だけのマスタ（店舗・メーカー・クラス）
Public Class cls名称マスタ
    Inherits clsマスタ

    Private mstrTable As String

    ''' <summary>
    ''' The table name is placed directly into the SQL, while the key values go through parameters.
    ''' </summary>
    Public Sub New(ByVal strTable As String)
        mstrTable = strTable
    End Sub

    '名称（見つからなければ""）
    Public Function fnc名称_get(ByVal intKAISYA As Integer, ByVal intCD As Integer) As String
        Dim drow As DataRow = fnc行取得("SELECT name FROM " & mstrTable & " WHERE kaisya = @p0 AND cd = @p1", intKAISYA, intCD)
        If drow Is Nothing Then Return ""
        ' ToString turns a database null into an empty string.
        Return drow.Item("name").ToString
    End Function

End Class

'その他名マスタ
Public Class clsその他名
    Inherits clsマスタ

    Public Structure SNAMEData
        Public mintKAISYA As Integer
        Public mintMAIN As Integer
        Public mlngSUB As Long
        Public mdecVALUE1 As Decimal
    End Structure
    ''' <summary>
    ''' Only element 0 is used: the caller fills its keys, calls fncその他名_get, then reads the result
    ''' from the same element.
    ''' </summary>
    Public mudtSNAME(1) As SNAMEData

    Public Function fncその他名_get() As Boolean
        With mudtSNAME(0)
            Dim drow As DataRow = fnc行取得("SELECT value1 FROM snamemf WHERE kaisya = @p0 AND main = @p1 AND sub = @p2", .mintKAISYA, .mintMAIN, .mlngSUB)
            ' When no row is found, the element keeps its previous value.
            If drow Is Nothing Then Return C_LOGICAL_FALSE
            .mdecVALUE1 = CDec(drow.Item("value1"))
        End With
        Return C_LOGICAL_TRUE
    End Function

End Class

'システムマスタ（期首・締日）
Public Class clsシステム
    Inherits clsマスタ

    Public Structure SYSTMData
        Public mintKAISYA As Integer
        Public mintHAJIME As Integer
        Public mintSIME As Integer
    End Structure
    Public mudtSYSTM(1) As SYSTMData

    ''' <summary>
    ''' ReDim clears the keys as well as the results, so the keys must be set again before the next
    ''' get.
    ''' </summary>
    Public Sub subシステム_Clear_All()
        ReDim mudtSYSTM(1)
    End Sub

    Public Function fncシステム_get() As Boolean
        With mudtSYSTM(0)
            Dim drow As DataRow = fnc行取得("SELECT hajime, sime FROM systmmf WHERE kaisya = @p0", .mintKAISYA)
            If drow Is Nothing Then Return C_LOGICAL_FALSE
            .mintHAJIME = CInt(drow.Item("hajime"))
            .mintSIME = CInt(drow.Item("sime"))
        End With
        Return C_LOGICAL_TRUE
    End Function

End Class

'部門・分類マスタ共通：上位グループ（GRUP）と名称
Public Class clsグループマスタ
    Inherits clsマスタ

    Public Structure GRUPData
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mintGRUP As Integer
        Public mstrNAME As String
    End Structure

    ''' <summary>
    ''' udt is passed ByRef, so the group and name go straight into the caller's element, such as
    ''' mudtBUMON(0).
    ''' </summary>
    Protected Function fncグループ_get(ByVal strTable As String, ByRef udt As GRUPData) As Boolean
        Dim drow As DataRow = fnc行取得("SELECT grup, name FROM " & strTable & " WHERE kaisya = @p0 AND cd = @p1", udt.mintKAISYA, udt.mintCD)
        If drow Is Nothing Then Return C_LOGICAL_FALSE
        udt.mintGRUP = CInt(drow.Item("grup"))
        udt.mstrNAME = drow.Item("name").ToString
        Return C_LOGICAL_TRUE
    End Function

End Class

'部門マスタ（GRUP：分類）
Public Class cls部門
    Inherits clsグループマスタ

    Public mudtBUMON(1) As GRUPData

    Public Sub sub部門_Clear_All()
        ReDim mudtBUMON(1)
    End Sub

    Public Function fnc部門_get() As Boolean
        ' Looks up the keys in mudtBUMON(0) and stores the results back into it.
        Return fncグループ_get("bumonmf", mudtBUMON(0))
    End Function

End Class

'分類マスタ（GRUP：大分類）
Public Class cls分類
    Inherits clsグループマスタ

    Public mudtBUNRI(1) As GRUPData

    Public Sub sub分類_Clear_All()
        ReDim mudtBUNRI(1)
    End Sub

    Public Function fnc分類_get() As Boolean
        ' Looks up the keys in mudtBUNRI(0) and stores the results back into it.
        Return fncグループ_get("bunrimf", mudtBUNRI(0))
    End Function

End Class

'商品マスタ（店舗ロック0：全店共通の店舗0、それ以外：店舗別）
Public Class cls商品
    Inherits clsマスタ

    Public Structure SYOHNData
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mlngCD As Long
        Public mstrNAME As String
        Public mintMAKER As Integer
        Public mstrHINBAN As String
        Public mintCOLONO As Integer
        Public mstrCOLOR As String
        Public mintSIZENO As Integer
        Public mstrSIZE As String
    End Structure
    Public mudtSYOHN(1) As SYOHNData
    Public mintSyohnTenpoLock As Integer

    Public Sub sub商品_Clear_All()
        ReDim mudtSYOHN(1)
    End Sub

    Public Function fnc商品_get() As Boolean
        With mudtSYOHN(0)
            ' For example, with lock 0 and TENPO 5 the lookup uses tenpo 0, while with any other
            ' lock it uses tenpo 5.
            Dim intTenpo As Integer = If(mintSyohnTenpoLock = 0, 0, .mintTENPO)
            ' Every column is selected, but only those read below are kept.
            Dim drow As DataRow = fnc行取得("SELECT * FROM syohnmf WHERE kaisya = @p0 AND tenpo = @p1 AND cd = @p2", .mintKAISYA, intTenpo, .mlngCD)
            If drow Is Nothing Then Return C_LOGICAL_FALSE
            .mstrNAME = drow.Item("name").ToString
            .mintMAKER = CInt(drow.Item("maker"))
            .mstrHINBAN = drow.Item("hinban").ToString
            .mintCOLONO = CInt(drow.Item("colono"))
            .mstrCOLOR = drow.Item("color_nm").ToString
            .mintSIZENO = CInt(drow.Item("sizeno"))
            .mstrSIZE = drow.Item("size_nm").ToString
        End With
        Return C_LOGICAL_TRUE
    End Function

End Class
