'共通モジュール：各フォームと帳票が共有する変数・定数・構造体・名称取得
Public Module mdlCommon

#Region "　定数定義　"

    ''' <summary>
    ''' C_True (1) and C_False (0) are the Integer counterparts of the two Boolean constants.
    ''' </summary>
    Public Const C_LOGICAL_TRUE As Boolean = True
    Public Const C_LOGICAL_FALSE As Boolean = False
    Public Const C_True As Integer = 1
    Public Const C_False As Integer = 0

    ''' <summary>
    ''' The store-total code is never sent as is to the product master: fnc商品取得 turns 99999 into
    ''' store 0 before the lookup.
    ''' </summary>
    Public Const C_店全 As Integer = 99999                '店舗合計の店舗コード

    '***進行状況バー***
    Public Const C_最大 As Integer = 0
    ''' <summary>
    ''' Index pair for the progress bar: 0 for the maximum, 1 for the current position.
    ''' </summary>
    Public Const C_現在 As Integer = 1

    '***ファイル選択結果***
    Public Const C_FILE_PATH_SELECT_OK As Integer = 0
    ''' <summary>
    ''' File selection results are 0 for OK, 1 for NG and 2 for the FILE_NO case.
    ''' </summary>
    Public Const C_FILE_PATH_SELECT_NG As Integer = 1
    Public Const C_FILE_PATH_SELECT_FILE_NO As Integer = 2

    '***項目番号***
    Public Const C_タイトル As Integer = 0
    ''' <summary>
    ''' Item numbers index gudt項目Data. Only 0 to 15 have constants here; the higher indexes up to
    ''' C_項目最大 are used by number.
    ''' </summary>
    Public Const C_店舗 As Integer = 1
    Public Const C_年月 As Integer = 2
    Public Const C_日付 As Integer = 3
    Public Const C_大分類 As Integer = 4
    Public Const C_分類 As Integer = 5
    Public Const C_部門 As Integer = 6
    Public Const C_仕入先 As Integer = 7
    Public Const C_メーカー As Integer = 8
    Public Const C_商品 As Integer = 9
    Public Const C_得意先 As Integer = 10
    Public Const C_担当者 As Integer = 11
    Public Const C_実行 As Integer = 12                  'クラス
    Public Const C_委託 As Integer = 13
    Public Const C_レポート As Integer = 14
    Public Const C_レジ As Integer = 15
    ''' <summary>
    ''' Upper bound of gudt項目Data, so the table has 24 entries, from 0 to 23.
    ''' </summary>
    Public Const C_項目最大 As Integer = 23              '16–23：品番 カラー サイズ 季節 年月日 年月日２ ３ ４

    '***集計明細パラメータ番号（19は委託）***
    Public Const 設定店舗 As Integer = 0
    ''' <summary>
    ''' Aggregation parameter numbers run from 0 (store) to 12 (register) and are a separate
    ''' numbering from the item numbers. For example, store is 0 here but C_店舗 is 1.
    ''' </summary>
    Public Const 設定年月日 As Integer = 1
    Public Const 設定大分類 As Integer = 2
    Public Const 設定分類 As Integer = 3
    Public Const 設定部門 As Integer = 4
    Public Const 設定仕入先 As Integer = 5
    Public Const 設定メーカー As Integer = 6
    Public Const 設定クラス As Integer = 7
    Public Const 設定商品 As Integer = 8
    Public Const 設定担当者 As Integer = 9
    Public Const 設定得意先 As Integer = 10
    Public Const 設定レポート As Integer = 11
    Public Const 設定レジ As Integer = 12
    ''' <summary>
    ''' The quantity indexes restart at 0 and overlap the parameter numbers, so the value alone does
    ''' not tell which list it belongs to.
    ''' </summary>
    Public Const 月初在庫数量 As Integer = 0
    Public Const 入庫数量 As Integer = 1
    Public Const 出庫数量 As Integer = 2
    Public Const URTZM月空読込 As Integer = 0

    Public Enum Str_Format
        C_string = 0
        C_number = 1
    End Enum

#End Region

#Region "　構造体定義　"

    '画面項目定義
    Public Structure 項目Data
        ''' <summary>
        ''' One entry per screen item. gudt項目Data holds C_項目最大 + 1 of these, indexed by the
        ''' item-number constants.
        ''' </summary>
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    'コマンドライン定義
    Public Structure CommandData
        ''' <summary>
        ''' A single command string per entry. gudtCommandData has six of them, 0 to 5.
        ''' </summary>
        Public mstrCommand As String
    End Structure

    'チェックボックス・ラジオボタン グループ定義
    Public Structure ボックス項目Data
        ''' <summary>
        ''' Describes one group box with up to six check or option items, each with its own flag,
        ''' position, caption and checked state. The seventh and eighth items have captions only.
        ''' </summary>
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX As Integer
        Public mintLocationY As Integer
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer
        Public mblnchkNm1Flag As Boolean
        Public mintchkNm1_X As Integer
        Public mintchkNm1_Y As Integer
        Public mstrchkNm1 As String
        Public mblnchkNm1_Chk As Boolean
        Public mblnchkNm2Flag As Boolean
        Public mintchkNm2_X As Integer
        Public mintchkNm2_Y As Integer
        Public mstrchkNm2 As String
        Public mblnchkNm2_Chk As Boolean
        Public mblnchkNm3Flag As Boolean
        Public mintchkNm3_X As Integer
        Public mintchkNm3_Y As Integer
        Public mstrchkNm3 As String
        Public mblnchkNm3_Chk As Boolean
        Public mblnchkNm4Flag As Boolean
        Public mintchkNm4_X As Integer
        Public mintchkNm4_Y As Integer
        Public mstrchkNm4 As String
        Public mblnchkNm4_Chk As Boolean
        Public mblnchkNm5Flag As Boolean
        Public mintchkNm5_X As Integer
        Public mintchkNm5_Y As Integer
        Public mstrchkNm5 As String
        Public mblnchkNm5_Chk As Boolean
        Public mblnchkNm6Flag As Boolean
        Public mintchkNm6_X As Integer
        Public mintchkNm6_Y As Integer
        Public mstrchkNm6 As String
        Public mblnchkNm6_Chk As Boolean
        Public mstrchkNm7 As String
        Public mstrchkNm8 As String
    End Structure

    '帳票ヘッダー定義
    Public Structure 帳票ヘッダー項目Data
        ''' <summary>
        ''' Thirty caption slots for one report header. gudt帳票ヘッダー項目Data holds five such sets, 0 to
        ''' 4.
        ''' </summary>
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String
    End Structure

    '集計明細１行分
    Public Structure ItemData
        ''' <summary>
        ''' One aggregated detail row: store, department, maker and class codes, a Long product code
        ''' and two Decimal amounts.
        ''' </summary>
        Public intTENPO As Integer
        Public intBumon As Integer
        Public intMaker As Integer
        Public intClass As Integer
        Public lngSyohn As Long
        Public decKosu As Decimal
        Public decDkei As Decimal
    End Structure

#End Region

#Region "　共通変数　"

    ''' <summary>
    ''' Only the program ID is preset. gstrVER and the other Strings below start as Nothing rather
    ''' than an empty string, and the Integers start at 0.
    ''' </summary>
    Public gstrPGMID As String = "MT2323"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gstrName As String
    Public gHeaderTitle As String
    ''' <summary>
    ''' Passed to Document.Print when gintPrintType is 2.
    ''' </summary>
    Public gstrPrinterNm As String
    ''' <summary>
    ''' mFrmRptPrint reads this when it is shown to choose viewer, direct print or PDF. Any other
    ''' value produces no output.
    ''' </summary>
    Public gintPrintType As Integer                     '1:表示 2:即印字 3:ＰＤＦ
    Public gintRbnFlag1 As Integer
    Public gblnItemTenpo As Boolean
    Public gblnAllTenpo As Boolean
    ''' <summary>
    ''' One DataTable shared by every user of the module. It is created empty when the module is
    ''' first touched.
    ''' </summary>
    Public gdtbMain As New DataTable
    ''' <summary>
    ''' Being a Structure, copying gItemData to another variable copies its fields, so changes to
    ''' the copy do not reach this shared row.
    ''' </summary>
    Public gItemData As ItemData

    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gintSyohnTenpoLock As Integer
    Public gintSENMON As Integer
    Public gintColor_Select As Integer
    Public gintSize_Select As Integer

    '初期設定
    Public gintIni会社 As Integer
    ''' <summary>
    ''' gintIni会社, declared on the line above, is the company key that every name lookup in this
    ''' module sends along with its code.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer

    'ファンクションキー色
    Public gcolB表示 As Color = Color.LightSkyBlue
    ''' <summary>
    ''' Background (B) and foreground (F) colour pairs for the function keys of each output kind:
    ''' display, direct print, PDF and CSV.
    ''' </summary>
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Plum
    Public gcolFＣＳＶ As Color = Color.Black

    '画面定義（プリント範囲画面と共有）
    Public gudt項目Data(C_項目最大) As 項目Data
    ''' <summary>
    ''' The bounds are upper indexes: six command entries, three check-box groups, four radio groups
    ''' and five report header sets.
    ''' </summary>
    Public gudtCommandData(5) As CommandData
    Public gudtチェックボックス項目Data(2) As ボックス項目Data
    Public gudtラジオボックス項目Data(3) As ボックス項目Data
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目Data

    'オブジェクト
    Public mcnnMate As New NpgsqlConnection
    Public gobjCommDB As New clsCommDB.mclsCommDB
    ''' <summary>
    ''' Store, maker and class names come from instances of the same class bound to tenpomf, makermf
    ''' and classmf. All three are read through fnc名称_get with company and code.
    ''' </summary>
    Public gobjTenpo As New cls名称マスタ("tenpomf")
    Public gobjDbnri As New clsマスタ
    Public gobjBunri As New cls分類
    Public gobjBumon As New cls部門
    Public gobjTanto As New clsマスタ
    Public gobjSiire As New clsマスタ
    Public gobjMaker As New cls名称マスタ("makermf")
    Public gobjSyohn As New cls商品
    Public gobjKmf As New clsマスタ
    Public gobjClass As New cls名称マスタ("classmf")
    Public gobjSNAME As New clsその他名
    Public gobjRegmf As New clsマスタ
    Public gobjSystm As New clsシステム
    Public gFrmMs_Get As New clsマスタ
    Public gobj日付管理 As New cls日付管理
    ''' <summary>
    ''' Both forms are constructed once, when the module initialises, and these variables keep that
    ''' single instance of each.
    ''' </summary>
    Public gFrm集計明細 As New Frm集計明細
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲
    ''' <summary>
    ''' Declared without New, so it stays Nothing until an instance is assigned to it.
    ''' </summary>
    Public gcntFP As Frmプリント範囲.cntFooter

#End Region

#Region "　名称取得　"

    ''' <summary>
    ''' Unlike the product lookups, C_店全 is passed to fnc名称_get unchanged here.
    ''' </summary>
    Public Function gFnc店舗名称取得(ByVal intTenpo As Integer) As String
        Return gobjTenpo.fnc名称_get(gintIni会社, intTenpo)
    End Function

    ''' <summary>店舗合計（C_店全）は店舗0の商品マスタを見る。</summary>
    Public Function gFnc商品名称取得(ByVal intTenpo As Integer, ByVal lngSyohn As Long) As String
        ' fnc商品取得 leaves the found record in gobjSyohn.mudtSYOHN(0), and the name is read from
        ' there. A failed lookup gives an empty string, not Nothing. For example, store 99999 with
        ' product 123 reads product 123 of store 0.
        If fnc商品取得(intTenpo, lngSyohn) Then
            Return gobjSyohn.mudtSYOHN(0).mstrNAME
        End If
        Return ""
    End Function

    Public Function gFnc分類名称取得(ByVal intCD As Integer) As String
        ' gobjBunri is shared, so the record is cleared before the company and code keys go into
        ' slot 0. The name is read back from that same slot, and a miss yields an empty string.
        With gobjBunri
            .sub分類_Clear_All()
            .mudtBUNRI(0).mintKAISYA = gintIni会社
            .mudtBUNRI(0).mintCD = intCD
            If .fnc分類_get() Then Return .mudtBUNRI(0).mstrNAME
        End With
        Return ""
    End Function

    Public Function gFnc部門名称取得(ByVal intCD As Integer) As String
        ' Uses the same clear, set keys and fetch sequence as the category lookup, on the shared
        ' gobjBumon.
        With gobjBumon
            .sub部門_Clear_All()
            .mudtBUMON(0).mintKAISYA = gintIni会社
            .mudtBUMON(0).mintCD = intCD
            If .fnc部門_get() Then Return .mudtBUMON(0).mstrNAME
        End With
        Return ""
    End Function

    Public Function gFncﾒｰｶｰ名称取得(ByVal intCD As Integer) As String
        ' Maker and class names use the same table-bound lookup as store names, so any store-total
        ' handling must be done by the caller.
        Return gobjMaker.fnc名称_get(gintIni会社, intCD)
    End Function

    Public Function gFncｸﾗｽ名称取得(ByVal intCD As Integer) As String
        Return gobjClass.fnc名称_get(gintIni会社, intCD)
    End Function

    '現在の商品レコードのメーカー名称
    Public Function FncMAKER_GET() As String
        ' Reads the maker code of whichever product was loaded last into gobjSyohn, so a product
        ' lookup must come first. FncHINBAN_GET, FncCOLOR_GET and FncSIZE_GET below depend on that
        ' in the same way.
        Return gFncﾒｰｶｰ名称取得(gobjSyohn.mudtSYOHN(0).mintMAKER)
    End Function

    Public Function FncHINBAN_GET() As String
        Return gobjSyohn.mudtSYOHN(0).mstrHINBAN
    End Function

    Public Function FncCOLOR_GET() As String
        Return gobjSyohn.mudtSYOHN(0).mstrCOLOR
    End Function

    Public Function FncSIZE_GET() As String
        Return gobjSyohn.mudtSYOHN(0).mstrSIZE
    End Function

    '帳票用：品番・カラー・サイズを１つの文字列で返す
    Public Function FncHINCOSI_GET(ByVal intTenpo As Integer, ByVal lngSyohn As Long) As String
        If fnc商品取得(intTenpo, lngSyohn) Then
            ' The three parts are joined with single spaces even when one is empty. For example,
            ' part number A1, an empty colour and size M give "A1  M". An unknown product gives
            ' "".
            Return FncHINBAN_GET() & " " & FncCOLOR_GET() & " " & FncSIZE_GET()
        End If
        Return ""
    End Function

    Private Function fnc商品取得(ByVal intTenpo As Integer, ByVal lngSyohn As Long) As Boolean
        ' The store-total code is looked up as store 0: 99999 becomes 0, while 12 stays 12.
        If intTenpo = C_店全 Then
            intTenpo = 0
        End If
        With gobjSyohn
            ' The shared record is reset through sub商品_Clear_All before company, store and product
            ' code are set. The Boolean from fnc商品_get is returned unchanged, and on success slot
            ' 0 holds the record for the readers above.
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = intTenpo
            .mudtSYOHN(0).mlngCD = lngSyohn
            Return .fnc商品_get()
        End With
    End Function

#End Region

End Module
