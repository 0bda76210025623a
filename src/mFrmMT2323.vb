' Builds a twelve-month purchase trend report by product. The form shows nothing itself: it sits
' behind the print-range dialog gFrmプリント範囲 and handles that dialog's function-key event. On load
' it opens or shares the database connection, gives that connection to the shared master objects,
' reads settings, and loads a comma-separated screen definition, which is written from defaults
' when the file is missing. For output it runs the aggregation form thirteen times, from twelve
' months back up to the base month, and folds each result into gdtbMain by store, grouping code
' and product. It then filters and sorts the table for preview, print, PDF or CSV.
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Imports NnsTextBox.NnsTextBox
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' mFrmMT2323 has no screen of its own. Shown opens the print-range dialog modally and closes this
''' form when the dialog returns, which ends Application.Run in Main.
''' </summary>
Public Class mFrmMT2323

    ''' <summary>
    ''' FormClosed reads this flag and closes the connection only when Load opened it here.
    ''' </summary>
    Private mblnDBOpen As Boolean                    'DB接続フラグ（True:自分で開いた　False:親が開いた）

    '画面定義用Xmlデータ定義
#Region "　Xmlデータ定義　"

    '***************************
    '  画面定義用Xmlデータ定義
    '***************************
    Public Structure XmlData                    '画面定義用Xmlデータ定義
        ''' <summary>
        ''' Each member holds one comma-separated definition record. The converters skip field 0 and
        ''' read the rest by position, so the field order in the file must match the indexes used in
        ''' sub各項目定義変換処理 and its sibling converters.
        ''' </summary>
        Public Xml名称 As String                '画面定義用Xmlデータ定義用文字列
        Public Xmlタイトル As String         'タイトル
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String
        ''' <summary>
        ''' The four header records feed gudt帳票ヘッダー項目Data(1 to 4). Each one needs at least 31
        ''' fields, because the converter reads indexes 1 through 30.
        ''' </summary>
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String
        ''' <summary>
        ''' The printer name is copied to gstrPrinterNm and shown in header slot 11 when it is not
        ''' blank.
        ''' </summary>
        Public Xmlプリンター As String

    End Structure

    ''' <summary>
    ''' This path is relative to the startup folder. subXml_画面定義_Read prefixes it with gstrAPL_PATH,
    ''' and Shown passes the same relative name to the print-range dialog.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\MT2323_商品仕入推移表.xml"
    ''' <summary>
    ''' Full path, built in subXml_画面定義_Read before subXML_NoFile writes to it, so the read routine
    ''' must run first.
    ''' </summary>
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' Reading the definition and writing the defaults both use this encoding. A file edited by
    ''' hand must stay in Shift_JIS for the Japanese labels to deserialize correctly.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Replaced as a whole by the deserialized value, or filled field by field in subXML_NoFile,
    ''' before subXml_to_項目Data converts it.
    ''' </summary>
    Public mXml画面定義 As New XmlData
    '変数定義
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))


#End Region

#Region "　宣言　"

    ''' <summary>
    ''' Output keys stop when this count is zero or below. subプリント実行処理 first adds up the raw source
    ''' rows of all thirteen passes, and sub印刷対象ﾃﾞｰﾀ抽出 then replaces the total with the number of
    ''' rows kept.
    ''' </summary>
    Private mdecRec_Cnt As Decimal              '抽出データレコード数
    Private mdecRec_Cnt_M As Decimal
    Private mdecRec_Cnt_T As Decimal

    Private mTxtBox As NnsTextBox.NnsTextBox    '項目操作時点でのTextBoxオブジェクト
    Private mintTag As Integer                  'mTxtbox.TagのInteger形
    Private mstrCommand As String


#End Region

#Region "　定数定義　"

    '共通定数定義
    '***ファンクションキー***
    Private Const C_F終了 = 1
    ''' <summary>
    ''' The function-key numbers also serve as indexes into the footer arrays and Fkey. They are the
    ''' values gFrmプリント範囲_Out receives in e.
    ''' </summary>
    Private Const C_F中止 = 3
    Private Const C_F印刷 = 5
    Private Const C_F即印刷 = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_FＣＳＶ As Integer = 8
    Private Const C_F実行 = 12
    ''' <summary>
    ''' C_F担当 and C_F設定 get the labels 'F1 ' and 'F5 ' with a trailing space, and they start
    ''' disabled in the footer's enable array.
    ''' </summary>
    Private Const C_F担当 = 13
    Private Const C_F設定 = 17

    '***チェックボックス***
    Private Const C_チェック1 = 1
    ''' <summary>
    ''' Index into gudtチェックボックス項目Data. Shown sets initial check states only for C_チェック1.
    ''' </summary>
    Private Const C_チェック2 = 2

    '***ラジオボタン***
    Private Const C_ラジオ1 = 1
    ''' <summary>
    ''' Index into gudtラジオボックス項目Data. subCommand_処理 picks an option of C_ラジオ2 from the command line.
    ''' </summary>
    Private Const C_ラジオ2 = 2
    Private Const C_ラジオ3 = 3

    '***ＣＳＶ用ヘッダー***
    Private Const C_ヘッダー1 = 1
    ''' <summary>
    ''' Index into gudt帳票ヘッダー項目Data, one for each of the header records A to D.
    ''' </summary>
    Private Const C_ヘッダー2 = 2
    Private Const C_ヘッダー3 = 3
    Private Const C_ヘッダー4 = 4

    ''' <summary>
    ''' C_基本 is slot 0 of every master record buffer used here (mudtSNAME, mudtSYSTM, mudtSYOHN,
    ''' mudtBUMON, mudtBUNRI). It is also the base type passed to the aggregation form.
    ''' </summary>
    Private Const C_基本 = 0
    Private Const C_バラ = 1


#End Region







#Region "　起動部品　"

    '起動部品

    <STAThread()> _
    Public Shared Sub Main()
        ' Windows Forms dialogs need the STAThread apartment. Application.Run returns once this
        ' form closes after the print-range dialog ends.
        Application.Run(New mFrmMT2323())
    End Sub

#End Region

    ''' <summary>
    ''' Runs after this form closes. It writes the operator, level and last CSV folder back into the
    ''' shared settings, ends common processing, closes the connection only if this form opened it,
    ''' and then releases the shared helper objects.
    ''' </summary>
    Private Sub mFrmMT2323_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed


#Region "　終了処理　"
        '初期設定更新
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        ' The operator is stored as five digits and the level as one digit. For example, operator
        ' 12 becomes 00012, and Load reads it back with CLng.
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        ' Holds the folder of the last successful CSV export, as updated by subＣＳＶ書出処理.
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        '/* 終了処理 */
        gobjCommDB.psb共通終了()

        'DBクローズ
        If mblnDBOpen = True Then
            ' A connection taken over from the caller stays open, because the caller owns it.
            gobjCommDB.mcnnMate.Close()
        End If
        'オブジェクト破棄
        gobjCommDB = Nothing

        '各オブジェクト破棄
        gobjTenpo = Nothing
        gobjDbnri = Nothing
        gobjBunri = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjMaker = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjClass = Nothing
        gobjSNAME = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrmプリント範囲 = Nothing

#End Region

    End Sub

    ''' <summary>
    ''' Startup must run in this order: common start, connection, sharing the connection and common
    ''' object with every helper, settings, lookup values, then the screen definition. The
    ''' definition read can close the form, so the IsDisposed check must stay right after it.
    ''' </summary>
    Private Sub mFrmMT2323_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

#Region "　初期化"

        'バージョン
        gstrVER = "Ver " & Me.ProductVersion

        '実行バスを取得
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '/*** 共通処理開始 ***/
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' End stops the process at once, without going through the normal close path.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        '共通クラスからＤＢ接続
        If mcnnMate.State = ConnectionState.Closed Then
            ' If the connection is closed, the common class opens one and this form adopts it.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            'DB接続は共通クラスの結果とする
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            'DB接続を共通クラスとおなじにする
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False          '閉じる時にDB接続しない
        End If

        '各クラスに接続を設定
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate                 'ADD 2003/09/03
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate             'ADD 2004/02/25

        '各クラスに共通クラスインスタンスを設定
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjDbnri.mobjcommDB = gobjCommDB
        gobjBunri.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjKmf.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjSNAME.mobjcommDB = gobjCommDB
        gFrmプリント範囲.gobjCommDB = gobjCommDB                    'ADD 2004/02/25

        ' The server date and time are fetched once and kept as the start stamp of the run.
        gobjCommDB.pfcGetSysdate()          'サーバー上の日付を取得
        '開始年月日時分秒
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time


        '初期設定内容設定
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        ' Numeric settings go through CInt or CLng, so a non-numeric value in the settings file
        ' throws during Load.
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintIni複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)

        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)

        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)

        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター

        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
        gintIni下代表示 = CInt(gobjCommDB.Xml初期設定.Xml下代表示)
        gintIniTotalPage = CInt(gobjCommDB.Xml初期設定.XmlTotalPage)

        ' Each of the four lookups below uses main key 999 and one sub key (40, 49, 50, 52). When
        ' fncその他名_get returns C_LOGICAL_TRUE, VALUE1 becomes the setting; otherwise the setting
        ' keeps the 0 assigned just before.
        gintSyohnTenpoLock = 0
        With gobjSNAME
            .mudtSNAME(C_基本).mintKAISYA = gintIni会社
            .mudtSNAME(C_基本).mintMAIN = 999
            .mudtSNAME(C_基本).mlngSUB = 40
            If .fncその他名_get = C_LOGICAL_TRUE Then
                gintSyohnTenpoLock = .mudtSNAME(C_基本).mdecVALUE1
            End If
        End With
        ' Passed to gobjSyohn so that its product lookups use the same value.
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock

        ' When gintSENMON is 1, the CSV gets seven extra detail columns. When gintColor_Select or
        ' gintSize_Select differs from C_False, the colour or size code is left blank there.
        gintSENMON = 0
        gintColor_Select = 0
        gintSize_Select = 0
        With gobjSNAME
            .mudtSNAME(C_基本).mintKAISYA = gintIni会社
            .mudtSNAME(C_基本).mintMAIN = 999
            .mudtSNAME(C_基本).mlngSUB = 49        'ADD 2004/02/26
            If .fncその他名_get = C_LOGICAL_TRUE Then
                gintColor_Select = .mudtSNAME(C_基本).mdecVALUE1
            End If
        End With
        With gobjSNAME
            .mudtSNAME(C_基本).mintKAISYA = gintIni会社
            .mudtSNAME(C_基本).mintMAIN = 999
            .mudtSNAME(C_基本).mlngSUB = 50        'ADD 2004/02/26
            If .fncその他名_get = C_LOGICAL_TRUE Then
                gintSize_Select = .mudtSNAME(C_基本).mdecVALUE1
            End If
        End With
        With gobjSNAME
            .mudtSNAME(C_基本).mintKAISYA = gintIni会社
            .mudtSNAME(C_基本).mintMAIN = 999
            .mudtSNAME(C_基本).mlngSUB = 52
            If .fncその他名_get = C_LOGICAL_TRUE Then
                gintSENMON = .mudtSNAME(C_基本).mdecVALUE1
            End If
        End With


        'コマンドライン取得
        mstrCommand = Command()

        '画面定義Xmlファイル読込
        Call subXml_画面定義_Read()
        ' subXml_画面定義_Read closes the form when the definition cannot be read. Without this check,
        ' Load would keep working on a disposed form.
        If Me.IsDisposed Then Exit Sub


        'システムマスタ取得
        gobjSystm.subシステム_Clear_All()
        gobjSystm.mudtSYSTM(C_基本).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(C_基本).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(C_基本).mintSIME
#End Region

    End Sub


    ''' <summary>
    ''' Raised when the dialog is shown. With a single processing store, item 1's ToTxtFlag is
    ''' cleared and the From date, which the report months count back from, starts selected.
    ''' </summary>
    Private Sub gFrmプリント範囲_ShownGo()
#Region "　処理開始　"

        If gintIni処理店舗 <> C_店全 Then

            gFrmプリント範囲.gudt項目Data(1).mintToTxtFlag = 0
            gFrmプリント範囲.txt日付From.SelectAll()

        End If

#End Region
    End Sub

    ''' <summary>
    ''' Sets up and opens the print-range dialog. It hands over the global definition arrays, fills
    ''' the header and footer, chooses the default checks and runs the dialog modally. All output
    ''' work then happens in gFrmプリント範囲_Out while the dialog is open.
    ''' </summary>
    Private Sub FrmMT2323_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim intI As Integer
        If Me.IsDisposed Then Exit Sub          '画面定義エラーでLoad中に閉じた

#Region "　起動時共通処理"

        With gFrmプリント範囲
            ' The Out event passes the number of the pressed function key. The ShownGo event fires
            ' when the dialog appears.
            AddHandler .Frmプリント範囲_Out, New Frmプリント範囲.mFrmプリント範囲.Frmプリント範囲_OutEventHandler(AddressOf gFrmプリント範囲_Out)
            AddHandler .Frmプリント範囲_ShownGo, New Frmプリント範囲.mFrmプリント範囲.Frmプリント範囲_ShownGoEventHandler(AddressOf gFrmプリント範囲_ShownGo)

            .mstr画面定義_File = mstr画面定義_File

            'Command項目共通定義
            ReDim .gudtCommandData(gudtCommandData.Length)
            ' This assignment replaces the array that ReDim just created, so the dialog and the
            ' globals refer to one array object.
            .gudtCommandData = gudtCommandData

            'チェックボックス項目共通定義
            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data

            'ラジオボックス項目共通定義
            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data

            '項目共通定義
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data

            'ヘッダータイトル表示
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd
            ' Full-width and half-width spaces are removed, so the title '商 品 別 仕 入 推 移 表' becomes
            ' '商品別仕入推移表' after the program ID.
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            ' ヘッダー制御'
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrIni名称
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            ' '####0' prints the number without leading zeros. The operator slot is redrawn later
            ' with '00000' padding.
            .CntHP.mcntHP_NAME(4) = Format$(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format$(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format$(glngIni担当者, "####0")
            ' Slot 11 shows the definition's printer only when the name is not blank; otherwise it
            ' keeps whatever mcntHP_Init set.
            If Len(mXml画面定義.Xmlプリンター.Trim()) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If
            Call .CntHP.mcntHP_Disp()

            'フッター制御
            .CntFP.mcntFP_Init()
            ' gcntFP keeps a global handle to the dialog's footer control.
            gcntFP = .CntFP
            .CntFP.mcntFPintF_FUNC(0) = C_LOGICAL_TRUE
            .CntFP.mcntFPintF_FUNC(C_F終了) = C_LOGICAL_TRUE

            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "終了"
            .CntFP.mcntFPcolBColor(C_F終了) = System.Drawing.Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = System.Drawing.Color.Black

            .CntFP.mcntFPintF_FUNC(C_F中止) = C_LOGICAL_FALSE
            .CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
            .CntFP.mcntFPstrB_NAME(C_F中止) = "中止"
            .CntFP.mcntFPcolBColor(C_F中止) = System.Drawing.Color.LightPink
            .CntFP.mcntFPcolFColor(C_F中止) = System.Drawing.Color.Red

            .CntFP.mcntFPintF_FUNC(C_F印刷) = C_LOGICAL_TRUE
            .CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
            .CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
            .CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
            .CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示

            .CntFP.mcntFPintF_FUNC(C_F即印刷) = C_LOGICAL_TRUE
            .CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
            .CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
            .CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
            .CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = C_LOGICAL_TRUE
            .CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
            .CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = C_LOGICAL_TRUE
            .CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
            .CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(C_F担当) = C_LOGICAL_FALSE
            .CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
            .CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
            .CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F担当) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F設定) = C_LOGICAL_FALSE
            .CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
            .CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
            .CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F設定) = Color.Black

            ' Copies the enable state of all 24 key slots into the dialog before the first footer
            ' draw.
            For intI = 1 To 24
                .Fkey(intI) = .CntFP.mcntFPintF_FUNC(intI)
            Next
            .CntFP.cntsubFP_Disp(1)

            '中止
            .mblnChk_Cancel = False

            .CntHP.mcntHP_NAME(8) = Format$(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            ' After the footer is drawn from the array, all eight keys this form handles are set
            ' True and subFkey_Function applies them.
            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F印刷) = True
            .Fkey(C_F即印刷) = True
            .Fkey(C_FＰＤＦ) = True
            .Fkey(C_FＣＳＶ) = True
            .Fkey(C_F担当) = True
            .Fkey(C_F設定) = True
            Call .subFkey_Function()

            ' When processing all stores, both the per-store and the all-store boxes start
            ' checked. With a single store only the per-store box is checked, so by default no
            ' 店舗合計 rows are built.
            If gintIni処理店舗 = C_店全 Then
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = C_LOGICAL_TRUE
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = C_LOGICAL_TRUE
            Else
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = C_LOGICAL_TRUE
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = C_LOGICAL_FALSE
            End If

            .gudtラジオボックス項目Data(C_ラジオ1).mblnchkNm2_Chk = C_LOGICAL_TRUE

            'コマンドライン処理
            Call subCommand_処理()

            ' The dialog runs modally here. F1 closes it in gFrmプリント範囲_Out, and control comes back
            ' here to close this form.
            .ShowDialog()
            Me.Enabled = True                   'Mono は無効のフォームを閉じない
            Me.Close()
        End With
#End Region

    End Sub

    '   引数コマンドの処理
    Private Sub subCommand_処理()
        ' Picks the second radio group's default from the first command-line value, but only when
        ' that group's flag is C_True. Values 1 to 6 select that option; empty, non-numeric, 0 or
        ' any other number selects option 6. For example, '3' checks option 3, while '9' or 'abc'
        ' checks option 6.
        With gFrmプリント範囲
            If .gudtラジオボックス項目Data(C_ラジオ2).mintFlag = C_True Then
                ' An empty command also lands here. Splitting an empty string gives one empty
                ' element, and VB treats an empty string as equal to Nothing.
                If gudtCommandData(1).mstrCommand = Nothing Then
                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = C_LOGICAL_TRUE
                Else
                    If IsNumeric(gudtCommandData(1).mstrCommand) = False Then
                        .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = C_LOGICAL_TRUE
                    Else
                        If CInt(gudtCommandData(1).mstrCommand) = 0 Then
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = C_LOGICAL_TRUE
                        Else
                            Select Case CInt(gudtCommandData(1).mstrCommand)
                                Case 1
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm1_Chk = C_LOGICAL_TRUE
                                Case 2
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm2_Chk = C_LOGICAL_TRUE
                                Case 3
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm3_Chk = C_LOGICAL_TRUE
                                Case 4
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm4_Chk = C_LOGICAL_TRUE
                                Case 5
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm5_Chk = C_LOGICAL_TRUE
                                Case 6
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = C_LOGICAL_TRUE
                                Case Else
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = C_LOGICAL_TRUE
                            End Select
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the screen definition. An existing file is deserialized and converted; a missing one
    ''' is first written from defaults. If reading or converting fails, message 90 is shown and the
    ''' form closes, which Load detects through IsDisposed.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        mstrXml画面定義_File = gstrAPL_PATH + mstr画面定義_File
        'ファイルの存在チェック
        If System.IO.File.Exists(mstrXml画面定義_File) Then
            Dim sr As StreamReader = New StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                mXml画面定義 = CType(serializer.Deserialize(sr), XmlData)
                sr.Close()

                ' Conversion runs inside the Try, so a record with too few fields also ends in the
                ' error path.
                Call subXml_to_項目Data()
            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = C_LOGICAL_TRUE Then         'K090:一覧で使用するXmlファイルがありません。
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' The reader is closed in the Catch as well. Closing it a second time after a
                ' failure in conversion has no further effect.
                sr.Close()
                Me.Enabled = True               'Mono は無効のフォームを閉じない
                Me.Close()
            End Try

        Else
            ' Defaults are written to disk first and then parsed exactly like a loaded file.
            Call subXML_NoFile()
            Call subXml_to_項目Data()
        End If

    End Sub

    ''' <summary>
    ''' Fills every definition string with built-in defaults and saves them as Shift_JIS XML, so
    ''' later runs load the same values. In the 店舗 record, Flag 0001, PosX 0220, PosY 0124, InitTo
    ''' 0000000099999 and NnsMaxByte 0000000005 convert to 1, 220, 124, 99999 and 5.
    ''' </summary>
    Private Sub subXML_NoFile()
        ' Xml名称 only lists the field names in order. subXml_to_項目Data never reads it.
        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,商 品 別 仕 入 推 移 表                                    ,                  ,"
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:   ,0001,003,0220,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0000,000,0220,0176,0000,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000007,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,基準日付*:     ,0001,001,0220,0202,0002,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000010,00000000,日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0220,0232,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0001,005,0220,0232,0003,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*:         ,0001,006,0220,0282,0004,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0220,0438,0000,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー*: ,0001,008,0220,0382,0006,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0001,010,0220,0332,0005,0001,0101,00001,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:     ,0000,012,0220,0554,0000,0001,0022,00001,0000,得意先　              ,000000001,0000000000000,9999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0000,011,0220,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0001,009,0220,0432,0007,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,委託   :     　,0000,019,0220,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,レポート : ,0001,015,0220,0482,0008,0001,0999,00001,0000,レポート　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。　０－９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0000,020,0220,0480,0000,0001,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' Checkbox and radio records: field 1 is the group flag, field 2 the group caption, fields
        ' 3 to 6 the position and size, then four fields (flag, X, Y, caption) for each of six
        ' boxes.
        mXml画面定義.Xmlチェック1 = "Use     ,1,プリント店舗,220,520,590,062,1,152,024,個別店舗  ,1,388,024,店舗合計  ,0,588,024,NotUse    ,0,788,024,NotUse    ,0,588,024,NotUse    ,0,588,024,box6    ,,,"
        mXml画面定義.Xmlチェック2 = "使用禁止,0,プリント店舗,222,400,590,062,1,152,024,個別店舗  ,1,388,024,店舗合計  ,0,588,024,NotUse    ,0,788,024,NotUse    ,0,588,024,NotUse    ,0,588,024,box6    ,,,"
        mXml画面定義.Xmlラジオ1 = "　Use     ,1,集計単位　　,820,114,190,200,1,040,030,分類別    ,1,040,070,部門別    ,1,040,110,メーカー別,1,040,150,クラス別  ,0,588,024,NotUse    ,0,588,024,NotUse  ,,,"
        ' Field 1 of this record is 0. subCommand_処理 compares this flag with C_True before using
        ' the command line.
        mXml画面定義.Xmlラジオ2 = "　使用禁止,0,期間指定    ,020,114,190,300,1,040,040,日 次     ,1,040,080,週        ,1,040,120,月　次    ,1,040,160,４半期    ,1,040,200,年　次    ,1,040,240,期間指定,,,"
        mXml画面定義.Xmlラジオ3 = "　使用禁止,0,集計順位    ,820,340,190,240,1,040,030,商品番号  ,1,040,070,日次数量  ,1,040,110,日次金額  ,1,040,150,月次数量  ,1,040,190,月次金額  ,0,060,240,NotUse  ,,,"


        ' For header records, field 0 is ignored and fields 1 to 30 become mstrHeaderNm1 to 30.
        ' The trailing empty fields keep the count at 31 or more.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,月,月,月,月,月,月,月,月,月,月,月,月,基準月,商品,数量,商品名称,金額,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,部門,   ,数量　,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,部門名称,金額　,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,        ,      ,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        mXml画面定義.Xmlプリンター = ""


        ' False means overwrite mode; the file is created at the full path built in
        ' subXml_画面定義_Read.
        Dim sw As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(sw, mXml画面定義)
        'ファイルを閉じる
        sw.Close()
    End Sub

    ''' <summary>
    ''' Splits each definition string at commas into the global item, checkbox, radio and header
    ''' arrays, then copies the printer name and splits the command line. Item records need 19
    ''' fields and the others 31, or an index error is raised.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        gudt項目Data(C_タイトル).mintHome = Str_Format.C_string
        Dim Ary() As String = Split(mXml画面定義.Xmlタイトル, ",")
        sub各項目定義変換処理(Ary, C_タイトル)

        Ary = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(Ary, C_店舗)

        Ary = Split(mXml画面定義.Xml年月, ",")
        sub各項目定義変換処理(Ary, C_年月)

        Ary = Split(mXml画面定義.Xml日付, ",")
        sub各項目定義変換処理(Ary, C_日付)

        Ary = Split(mXml画面定義.Xml大分類, ",")
        sub各項目定義変換処理(Ary, C_大分類)

        Ary = Split(mXml画面定義.Xml分類, ",")
        sub各項目定義変換処理(Ary, C_分類)

        Ary = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(Ary, C_部門)

        Ary = Split(mXml画面定義.Xml仕入先, ",")
        sub各項目定義変換処理(Ary, C_仕入先)

        Ary = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(Ary, C_メーカー)

        Ary = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(Ary, C_商品)

        Ary = Split(mXml画面定義.Xml得意先, ",")
        sub各項目定義変換処理(Ary, C_得意先)

        Ary = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(Ary, C_担当者)

        Ary = Split(mXml画面定義.Xmlクラス, ",")
        ' The クラス record is stored in slot C_実行. sub集計明細_共通項目作成 reads the class range flag from
        ' that same slot, so the two must change together.
        sub各項目定義変換処理(Ary, C_実行)

        Ary = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(Ary, C_委託)

        Ary = Split(mXml画面定義.Xmlレポート, ",")
        sub各項目定義変換処理(Ary, C_レポート)

        Ary = Split(mXml画面定義.Xmlレジ, ",")
        sub各項目定義変換処理(Ary, C_レジ)

        Ary = Split(mXml画面定義.Xmlチェック1, ",")
        subチェックボックス定義変換処理(Ary, C_チェック1)

        Ary = Split(mXml画面定義.Xmlチェック2, ",")
        subチェックボックス定義変換処理(Ary, C_チェック2)

        Ary = Split(mXml画面定義.Xmlラジオ1, ",")
        subラジオボックス定義変換処理(Ary, C_ラジオ1)

        Ary = Split(mXml画面定義.Xmlラジオ2, ",")
        subラジオボックス定義変換処理(Ary, C_ラジオ2)

        Ary = Split(mXml画面定義.Xmlラジオ3, ",")
        subラジオボックス定義変換処理(Ary, C_ラジオ3)

        Ary = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        sub帳票ヘッダー項目定義変換処理(Ary, C_ヘッダー1)

        Ary = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        sub帳票ヘッダー項目定義変換処理(Ary, C_ヘッダー2)

        Ary = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        sub帳票ヘッダー項目定義変換処理(Ary, C_ヘッダー3)

        Ary = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        sub帳票ヘッダー項目定義変換処理(Ary, C_ヘッダー4)

        ' The printer name is copied as stored, including a blank value.
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' Command-line values are separated by commas. For example, '2,X' puts '2' in
        ' gudtCommandData(1) and 'X' in gudtCommandData(2).
        Ary = Split(mstrCommand, ",")
        subＣｏｍｍａｎｄ項目定義変換処理(Ary)

    End Sub

    '   Command項目定義変換処理
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        ' Copies up to five command-line values by position into gudtCommandData(1 to 5). A sixth
        ' or later value is ignored, and slots beyond the given count keep their earlier content.
        Dim intI As Integer

        '   各Command項目
        For intI = 0 To strData.GetUpperBound(0)
            Select Case intI

                Case 0
                    gudtCommandData(1).mstrCommand = strData(0)

                Case 1
                    gudtCommandData(2).mstrCommand = strData(1)

                Case 2
                    gudtCommandData(3).mstrCommand = strData(2)

                Case 3
                    gudtCommandData(4).mstrCommand = strData(3)

                Case 4
                    gudtCommandData(5).mstrCommand = strData(4)

            End Select
        Next

    End Sub

    '   帳票ヘッダー項目定義変換処理
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Fields 1 to 30 map to mstrHeaderNm1 to 30 in order; field 0 is skipped.
        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
        End With

    End Sub

    '   チェックボックス項目定義変換処理
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Values are assigned straight from the split text through VB's implicit conversion.
        ' Padded defaults such as '062' still give 62 where the member is numeric.
        With gudtチェックボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)
            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10)
            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14)
            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18)
            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22)
            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26)
            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30)
        End With

    End Sub

    '   ラジオボックス項目定義変換処理
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Same layout as the checkbox records. The mblnchkNm*_Chk members that subCommand_処理 and
        ' Shown set live in these entries.
        With gudtラジオボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)
            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10)
            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14)
            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18)
            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22)
            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26)
            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30)
        End With

    End Sub


    '   各項目定義変換処理
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Fields 1 to 18 follow the legend in Xml名称, from Name through Memo2. mintFlag is what
        ' sub集計明細_共通項目作成 tests to decide whether a range filter applies.
        With gudt項目Data(intI)
            .mstrName = strData(1)
            .mintFlag = strData(2)
            .mintKey = strData(3)
            .mintPosX = strData(4)
            .mintPosY = strData(5)
            .mintIndex = strData(6)
            .mintTabStop = strData(7)
            .mintHome = strData(8)
            .mintOrder = strData(9)
            .mintNoteFlag = strData(10)
            .mstrNoteContents = strData(11)

            .mintToTxtFlag = strData(12)
            .mlngInitFrom = strData(13)
            .mlngInitTo = strData(14)
            .mintNnsMaxByte = strData(15)
            .mintCopyFlag = strData(16)
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)
        End With

    End Sub

    ''' <summary>
    ''' Writes gdtbMain to a CSV file chosen through gobjCommDB's path dialog. Title, folder, file
    ''' name and filter are set on gobjCommDB before pfcCSV_Write_Main runs, and its status decides
    ''' the branch. OK writes the lines; NG, FILE_NO and any other status each show their own
    ''' message in the footer.
    ''' </summary>
    Private Sub subＣＳＶ書出処理()

        Dim intRtn As Integer                           'SUB RETURN VALUE

#Region "　ＣＳＶ書出し　"
        With gobjCommDB
            If .FncGET_MSG(26, 26) = C_LOGICAL_TRUE Then          '26:ＣＳＶデータを書出し中...
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With

        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"

        ' The dialog starts in the last successful export folder when that setting is C_True,
        ' otherwise in the configured folder.
        If gintIniCSV_WRITE_Last = C_True Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        ' For example, the title '商 品 別 仕 入 推 移 表' gives '商品別仕入推移表_', then the program ID, then
        ' '.csv'.
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        gobjCommDB.pfcCSV_Write_Main()                              'パスサーチ処理を呼ぶ
        intRtn = gobjCommDB.mintCSV_Write_Status                           'SUB RETURN VALUE

        If intRtn = C_FILE_PATH_SELECT_OK Then                             'ファイル選択２ＵＢ正常終了
            ' A header failure has already shown message 20, so the routine just stops.
            If fncCSV_Write_Head() = False Then
                Exit Sub
            End If

            If fncCSV_Write_Item() = True Then
                With gobjCommDB
                    If .FncGET_MSG(27, 27) = C_LOGICAL_TRUE Then      '27:ＣＳＶ書き込み終了
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                ' The folder is remembered only after every row has been written. FormClosed then
                ' saves it to the settings.
                gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
            End If
            Exit Sub
        End If

        ' NG status shows message 21 in the footer, and nothing is written.
        If intRtn = C_FILE_PATH_SELECT_NG Then     'ＳＵＢ異常終了
            '21:処理が中断しました。
            With gobjCommDB
                If .FncGET_MSG(21, 21) = C_LOGICAL_TRUE Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Exit Sub
        End If

        ' FILE_NO shows message 22. Any other remaining status falls into the Else and shows
        ' message 20.
        If intRtn = C_FILE_PATH_SELECT_FILE_NO Then             '*   「ファイルが見付けません。」
            With gobjCommDB
                If .FncGET_MSG(22, 22) = C_LOGICAL_TRUE Then     '22:CSVファイルが見付けません。
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Exit Sub
        Else
            '20:ＣＳＶ書出しができませんでした。
            With gobjCommDB
                If .FncGET_MSG(20, 20) = C_LOGICAL_TRUE Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Exit Sub
        End If

#End Region
    End Sub

    ''' <summary>
    ''' Writes the report name line and then the column titles. The first write passes False to
    ''' pfcCSV_Write_Item and every later write passes True. If either write fails, False is
    ''' returned so the caller stops.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean
#Region "CSV HEADER書込み処理"

        Dim strTitle As String

        '/*** ＣＳＶ書き込み処理 ***/
        strTitle = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strTitle) = True Then    'ＣＳＶ書出処理終了
        Else
            '20:ＣＳＶ書出しができませんでした。
            With gobjCommDB
                If .FncGET_MSG(20, 20) = C_LOGICAL_TRUE Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Return False
        End If
        If fncCSV_Write_Title() = True Then
        Else
            Return False
        End If

        Return True

#End Region
    End Function

    ''' <summary>
    ''' Returns the month number of dtmDate shifted by intMonth months. It takes characters 5 and 6
    ''' of CStr(date) with slashes removed, which is the month when the short date text is
    ''' yyyy/MM/dd. For example, a date in month 3 shifted by -12 gives text yyyy/03/15, then
    ''' 'yyyy0315', and Mid gives '03', so 3.
    ''' </summary>
    Private Function fnc月取得(ByVal dtmDate As Date, ByVal intMonth As Integer) As Integer
        Dim dtmWK As Date
        Dim intWK As Integer

        ' AddMonths clamps to the month end, so the 31st moved back one month from month 3 lands
        ' on the last day of month 2. Only the month part is used here.
        dtmWK = dtmDate.AddMonths(intMonth)

        intWK = CInt(Mid(Replace(CStr(dtmWK), "/", ""), 5, 2))
        Return intWK

    End Function

    ''' <summary>
    ''' Builds the title row in the same order fncCSV_Write_Item writes values: store and product
    ''' codes and names, the seven detail columns when gintSENMON is 1, then months -12 to -1 and
    ''' 当月. Each month has a quantity column, plus an amount column when gintIni下代表示 is nonzero.
    ''' With both settings off, that gives 4 + 12 + 1 = 17 columns.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean
#Region "CSV TITLE書込み処理"
        Dim strTitleA As String
        Dim intI As Integer

        strTitleA = "店舗,店舗名称,商品,商品名称,"
        If gintSENMON = 1 Then
            strTitleA = strTitleA & "ブランド,ブランド名称,品番,カラー,カラー名称,サイズ,サイズ名称,"
        End If
        ' Month labels run oldest first, matching M_KOSU_12 down to M_KOSU_1 in the data lines.
        For intI = -12 To -1
            strTitleA = strTitleA & fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), intI) & "月＿数量,"
            If gintIni下代表示 <> 0 Then
                strTitleA = strTitleA & fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), intI) & "月＿金額,"
            End If
        Next
        strTitleA = strTitleA & "当月＿数量,"
        If gintIni下代表示 <> C_False Then
            strTitleA = strTitleA & "当月＿金額"
        End If

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strTitleA) = True Then    'ＣＳＶ書出処理終了

            Return True
        Else
            '20:ＣＳＶ書出しができませんでした。
            With gobjCommDB
                If .FncGET_MSG(20, 20) = C_LOGICAL_TRUE Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Return False
        End If

#End Region
    End Function

    ''' <summary>
    ''' Writes one CSV line per gdtbMain row in sorted order, advancing the footer progress bar for
    ''' each row. It returns True when every line is written; the first failed write shows message
    ''' 20 and returns False.
    ''' </summary>
    Private Function fncCSV_Write_Item() As Boolean
#Region "　CSV項目書込み処理　"

        Dim strSyukei As String
        Dim intLine As Integer


        intLine = 0

        '進行状況バー制御
        gFrmプリント範囲.CntFP.mcntFPintPbar(C_最大) = gdtbMain.Rows.Count
        ' The progress maximum is the row count, so the bar is full when the last row is written.
        gFrmプリント範囲.CntFP.mcntFPintPbar(C_現在) = intLine

        ' Stays True unless a write fails. An empty table writes no data lines and still returns
        ' True.
        fncCSV_Write_Item = True     '初期化

        For Each drowPrint As DataRow In gdtbMain.Rows

            '進行状況バー制御
            intLine = intLine + 1
            gFrmプリント範囲.CntFP.mcntFPintPbar(C_現在) = intLine
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(6)

            strSyukei = ""
            ' Rows keyed with C_店全 are the all-store totals built in subRowData_Syori. They get an
            ' empty store code and '店舗合計' as the name.
            If CInt(drowPrint.Item("TENPO")) = C_店全 Then
                strSyukei = strSyukei & ","
                strSyukei = strSyukei & "店舗合計,"
            Else
                strSyukei = strSyukei & drowPrint.Item("TENPO").ToString & ","
                strSyukei = strSyukei & gFnc店舗名称取得(CInt(drowPrint.Item("TENPO"))) & ","
            End If

            strSyukei = strSyukei & drowPrint.Item("SYOHN").ToString & ","
            ' The product name lookup receives the raw TENPO value, including C_店全.
            strSyukei = strSyukei & gFnc商品名称取得(CInt(drowPrint.Item("TENPO")), CLng(drowPrint.Item("SYOHN"))) & ","
            If gintSENMON = 1 Then
                ' Appends seven fields, each ending in a comma, to match the seven extra title
                ' columns.
                strSyukei = strSyukei & fncCSV_HINCOSI_GET(CInt(drowPrint.Item("TENPO")), CLng(drowPrint.Item("SYOHN")))
            End If

            ' M_*_12 is twelve months before the From date, so values run from oldest to newest
            ' and end with M_KOSU/M_DKEI for the base month.
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_12").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_12").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_11").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_11").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_10").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_10").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_9").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_9").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_8").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_8").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_7").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_7").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_6").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_6").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_5").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_5").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_4").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_4").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_3").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_3").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_2").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_2").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU_1").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI_1").ToString & ","
            End If
            strSyukei = strSyukei & drowPrint.Item("M_KOSU").ToString & ","
            If gintIni下代表示 <> 0 Then
                strSyukei = strSyukei & drowPrint.Item("M_DKEI").ToString & ","
            End If

            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strSyukei) = True Then    'ＣＳＶ書出処理終了

            Else
                '20:ＣＳＶ書出しができませんでした。
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = C_LOGICAL_TRUE Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                Return False

            End If

        Next
#End Region
    End Function

    ''' <summary>
    ''' Returns the seven detail fields for one product: maker code, maker name, item number, colour
    ''' code, colour name, size code and size name, each followed by a comma. The all-store code
    ''' C_店全 is looked up as store 0. If the product is not found, seven empty fields are returned
    ''' so the columns stay aligned.
    ''' </summary>
    Private Function fncCSV_HINCOSI_GET(ByVal intTenpo As Integer, ByVal lngJAN As Long) As String

        '品番・・・
        Dim strWK As String

        strWK = ""

        If intTenpo = C_店全 Then
            intTenpo = 0
        End If

        With gobjSyohn

            Call .sub商品_Clear_All()

            .mudtSYOHN(C_基本).mintKAISYA = gintIni会社
            .mudtSYOHN(C_基本).mintTENPO = intTenpo
            .mudtSYOHN(C_基本).mlngCD = lngJAN

            If .fnc商品_get() Then

                ' FncMAKER_GET, FncHINBAN_GET, FncCOLOR_GET and FncSIZE_GET are called while
                ' gobjSyohn still holds the product just read.
                strWK = strWK & Format$(.mudtSYOHN(C_基本).mintMAKER, "#0") & ","
                strWK = strWK & FncMAKER_GET() & ","
                strWK = strWK & FncHINBAN_GET() & ","
                ' Colour and size codes are written only when their settings equal C_False.
                ' Otherwise the code field is left empty but is still present.
                If gintColor_Select = C_False Then
                    strWK = strWK & Format$(.mudtSYOHN(C_基本).mintCOLONO, "#0") & ","
                Else
                    strWK = strWK & ","
                End If
                ' Colour and size names get a leading space inside their fields.
                strWK = strWK & " " & FncCOLOR_GET() & ","
                If gintSize_Select = C_False Then
                    strWK = strWK & Format$(.mudtSYOHN(C_基本).mintSIZENO, "#0") & ","
                Else
                    strWK = strWK & ","
                End If

                strWK = strWK & " " & FncSIZE_GET() & ","

            Else
                strWK = strWK & ",,,,,,,"
            End If
        End With



        Return strWK

    End Function

    ''' <summary>
    ''' Rebuilds gdtbMain's columns for the current grouping in gintRbnFlag1. Reset drops all
    ''' columns and rows first. TENPO, a grouping code and SYOHN form the primary key that
    ''' subRowData_Syori searches with; mode 1 adds BUNRI outside the key as its sort field. With
    ''' gintRbnFlag1 = 0, no key columns are created; the 26 month columns are added in every mode.
    ''' </summary>
    Private Sub subMainDataTable_Set()

        Dim dcPK(2) As DataColumn
        With gdtbMain
            .Reset()
            .Clear()

            Select Case gintRbnFlag1
                ' Mode 1 (分類別) still keys rows by BUMON. BUNRI holds the department's group code,
                ' and the sort uses it.
                Case 1          '分類別
                    dcPK(0) = .Columns.Add("TENPO", GetType(System.Int32))
                    dcPK(1) = .Columns.Add("BUMON", GetType(System.Int32))
                    dcPK(2) = .Columns.Add("SYOHN", GetType(System.Int64))
                    .Columns("TENPO").DefaultValue = 0
                    .Columns("BUMON").DefaultValue = 0
                    .Columns("SYOHN").DefaultValue = 0
                    .PrimaryKey = dcPK

                    .Columns.Add("BUNRI", GetType(System.Int32))

                    .Columns("BUNRI").DefaultValue = 0

                Case 2          '部門別
                    dcPK(0) = .Columns.Add("TENPO", GetType(System.Int32))
                    dcPK(1) = .Columns.Add("BUMON", GetType(System.Int32))
                    dcPK(2) = .Columns.Add("SYOHN", GetType(System.Int64))
                    .Columns("TENPO").DefaultValue = 0
                    .Columns("BUMON").DefaultValue = 0
                    .Columns("SYOHN").DefaultValue = 0
                    .PrimaryKey = dcPK

                Case 3          'メーカー別
                    dcPK(0) = .Columns.Add("TENPO", GetType(System.Int32))
                    dcPK(1) = .Columns.Add("MAKER", GetType(System.Int32))
                    dcPK(2) = .Columns.Add("SYOHN", GetType(System.Int64))
                    .Columns("TENPO").DefaultValue = 0
                    .Columns("MAKER").DefaultValue = 0
                    .Columns("SYOHN").DefaultValue = 0
                    .PrimaryKey = dcPK
                Case 4          'クラス別
                    dcPK(0) = .Columns.Add("TENPO", GetType(System.Int32))
                    dcPK(1) = .Columns.Add("CLASS", GetType(System.Int32))
                    dcPK(2) = .Columns.Add("SYOHN", GetType(System.Int64))
                    .Columns("TENPO").DefaultValue = 0
                    .Columns("CLASS").DefaultValue = 0
                    .Columns("SYOHN").DefaultValue = 0
                    .PrimaryKey = dcPK
            End Select

            ' Slot n holds the quantity and amount for the month n months before the From date.
            ' M_KOSU/M_DKEI hold the From date's own month.
            .Columns.Add("M_KOSU_1", GetType(System.Decimal))
            .Columns("M_KOSU_1").DefaultValue = 0
            .Columns.Add("M_DKEI_1", GetType(System.Decimal))
            .Columns("M_DKEI_1").DefaultValue = 0
            .Columns.Add("M_KOSU_2", GetType(System.Decimal))
            .Columns("M_KOSU_2").DefaultValue = 0
            .Columns.Add("M_DKEI_2", GetType(System.Decimal))
            .Columns("M_DKEI_2").DefaultValue = 0
            .Columns.Add("M_KOSU_3", GetType(System.Decimal))
            .Columns("M_KOSU_3").DefaultValue = 0
            .Columns.Add("M_DKEI_3", GetType(System.Decimal))
            .Columns("M_DKEI_3").DefaultValue = 0
            .Columns.Add("M_KOSU_4", GetType(System.Decimal))
            .Columns("M_KOSU_4").DefaultValue = 0
            .Columns.Add("M_DKEI_4", GetType(System.Decimal))
            .Columns("M_DKEI_4").DefaultValue = 0
            .Columns.Add("M_KOSU_5", GetType(System.Decimal))
            .Columns("M_KOSU_5").DefaultValue = 0
            .Columns.Add("M_DKEI_5", GetType(System.Decimal))
            .Columns("M_DKEI_5").DefaultValue = 0
            .Columns.Add("M_KOSU_6", GetType(System.Decimal))
            .Columns("M_KOSU_6").DefaultValue = 0
            .Columns.Add("M_DKEI_6", GetType(System.Decimal))
            .Columns("M_DKEI_6").DefaultValue = 0
            .Columns.Add("M_KOSU_7", GetType(System.Decimal))
            .Columns("M_KOSU_7").DefaultValue = 0
            .Columns.Add("M_DKEI_7", GetType(System.Decimal))
            .Columns("M_DKEI_7").DefaultValue = 0
            .Columns.Add("M_KOSU_8", GetType(System.Decimal))
            .Columns("M_KOSU_8").DefaultValue = 0
            .Columns.Add("M_DKEI_8", GetType(System.Decimal))
            .Columns("M_DKEI_8").DefaultValue = 0
            .Columns.Add("M_KOSU_9", GetType(System.Decimal))
            .Columns("M_KOSU_9").DefaultValue = 0
            .Columns.Add("M_DKEI_9", GetType(System.Decimal))
            .Columns("M_DKEI_9").DefaultValue = 0
            .Columns.Add("M_KOSU_10", GetType(System.Decimal))
            .Columns("M_KOSU_10").DefaultValue = 0
            .Columns.Add("M_DKEI_10", GetType(System.Decimal))
            .Columns("M_DKEI_10").DefaultValue = 0
            .Columns.Add("M_KOSU_11", GetType(System.Decimal))
            .Columns("M_KOSU_11").DefaultValue = 0
            .Columns.Add("M_DKEI_11", GetType(System.Decimal))
            .Columns("M_DKEI_11").DefaultValue = 0
            .Columns.Add("M_KOSU_12", GetType(System.Decimal))
            .Columns("M_KOSU_12").DefaultValue = 0
            .Columns.Add("M_DKEI_12", GetType(System.Decimal))
            .Columns("M_DKEI_12").DefaultValue = 0
            .Columns.Add("M_KOSU", GetType(System.Decimal))
            .Columns("M_KOSU").DefaultValue = 0
            .Columns.Add("M_DKEI", GetType(System.Decimal))
            .Columns("M_DKEI").DefaultValue = 0
        End With

    End Sub

    ''' <summary>
    ''' Passes every row of gFrm集計明細.gudtOutTable_1 to subRowData_Syori, with intType as the month
    ''' slot: 1 to 12 are months back and 13 is the base month. Any other value adds nothing, and
    ''' the cases differ only in the number they pass.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(ByVal intType As Integer)

        Dim intCNT As Integer
        Dim intI As Integer

        With gFrm集計明細

            Select Case intType

                Case 1
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(1, .gudtOutTable_1.Rows(intI))
                    Next

                Case 2
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(2, .gudtOutTable_1.Rows(intI))
                    Next

                Case 3
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(3, .gudtOutTable_1.Rows(intI))
                    Next

                Case 4
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(4, .gudtOutTable_1.Rows(intI))
                    Next

                Case 5
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(5, .gudtOutTable_1.Rows(intI))
                    Next

                Case 6
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(6, .gudtOutTable_1.Rows(intI))
                    Next

                Case 7
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(7, .gudtOutTable_1.Rows(intI))
                    Next

                Case 8
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(8, .gudtOutTable_1.Rows(intI))
                    Next

                Case 9
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(9, .gudtOutTable_1.Rows(intI))
                    Next

                Case 10
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(10, .gudtOutTable_1.Rows(intI))
                    Next

                Case 11
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(11, .gudtOutTable_1.Rows(intI))
                    Next

                Case 12
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(12, .gudtOutTable_1.Rows(intI))
                    Next

                Case 13
                    intCNT = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCNT - 1
                        Call subRowData_Syori(13, .gudtOutTable_1.Rows(intI))
                    Next
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Folds one aggregation row into gdtbMain under month slot intType. The amounts go into the
    ''' per-store row when gblnItemTenpo is set, and into the all-store row keyed with TENPO = C_店全
    ''' when gblnAllTenpo is set. With both set, each source row is counted once at each level.
    ''' gItemData is shared with subMain_Insert, which reads its fields, so it must be filled before
    ''' either call.
    ''' </summary>
    Private Sub subRowData_Syori(ByVal intType As Integer, ByVal dROW As DataRow)
        ' objRow is reused for both the per-store search and the all-store search.
        Dim objRow As DataRow
        Dim PrimaryKeyValues(2) As Object

        ' Source columns from the aggregation table are GTENPO, the grouping code (GBUMON, GMAKER
        ' or GCLASS), GSYOHN, and SIRALL_KOSU/SIRALL_DKEI.
        gItemData.intTENPO = dROW.Item("GTENPO")

        Select Case gintRbnFlag1
            Case 1          '分類別
                gItemData.intBumon = dROW.Item("GBUMON")
                gItemData.lngSyohn = dROW.Item("GSYOHN")
            Case 2          '部門別
                gItemData.intBumon = dROW.Item("GBUMON")
                gItemData.lngSyohn = dROW.Item("GSYOHN")
            Case 3          'メーカー別
                gItemData.intMaker = dROW.Item("GMAKER")
                gItemData.lngSyohn = dROW.Item("GSYOHN")
            Case 4          'クラス別
                gItemData.intClass = dROW.Item("GCLASS")
                gItemData.lngSyohn = dROW.Item("GSYOHN")

        End Select


        ' Quantity and amount are taken before either branch runs, so both levels add the same
        ' amounts.
        gItemData.decKosu = dROW.Item("SIRALL_KOSU")
        gItemData.decDkei = dROW.Item("SIRALL_DKEI")

        'メニュー（店舗、部門）順を求める
        If gblnItemTenpo = True Then

            'この処理は、店別を対象とした処理を行う

            PrimaryKeyValues(0) = gItemData.intTENPO
            Select Case gintRbnFlag1
                Case 1          '分類別
                    PrimaryKeyValues(1) = gItemData.intBumon
                    PrimaryKeyValues(2) = gItemData.lngSyohn
                Case 2          '部門別
                    PrimaryKeyValues(1) = gItemData.intBumon
                    PrimaryKeyValues(2) = gItemData.lngSyohn
                Case 3          'メーカー別
                    PrimaryKeyValues(1) = gItemData.intMaker
                    PrimaryKeyValues(2) = gItemData.lngSyohn
                Case 4          'クラス別
                    PrimaryKeyValues(1) = gItemData.intClass
                    PrimaryKeyValues(2) = gItemData.lngSyohn

            End Select
            ' Find expects the values in primary-key order: store, grouping code, product.
            objRow = gdtbMain.Rows.Find(PrimaryKeyValues)

            If objRow Is Nothing = True Then

                Call subMain_Insert(intType)

            Else

                Call subMain_Update(intType, objRow)

            End If

        End If

        'メニュー（全店、部門）順を求める
        If gblnAllTenpo = True Then

            'この処理は、全店舗を対象とした処理を行う

            gItemData.intTENPO = C_店全
            ' gItemData.intTENPO has just been overwritten with C_店全, so the per-store branch must
            ' run first. subMain_Insert also reads this field for the new row's TENPO.
            PrimaryKeyValues(0) = gItemData.intTENPO
            Select Case gintRbnFlag1
                Case 1          '分類別
                    PrimaryKeyValues(1) = gItemData.intBumon   '分類
                    PrimaryKeyValues(2) = gItemData.lngSyohn
                Case 2          '部門別
                    PrimaryKeyValues(1) = gItemData.intBumon   '部門
                    PrimaryKeyValues(2) = gItemData.lngSyohn
                Case 3          'メーカー別
                    PrimaryKeyValues(1) = gItemData.intMaker   'メーカー
                    PrimaryKeyValues(2) = gItemData.lngSyohn
                Case 4          'クラス別
                    PrimaryKeyValues(1) = gItemData.intClass   'クラス
                    PrimaryKeyValues(2) = gItemData.lngSyohn

            End Select
            objRow = gdtbMain.Rows.Find(PrimaryKeyValues)

            If objRow Is Nothing = True Then

                Call subMain_Insert(intType)

            Else

                Call subMain_Update(intType, objRow)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates the missing gdtbMain row from gItemData, zeroes every month column, adds the current
    ''' amounts through subMain_Update and then appends the row. Beforehand it reads the department
    ''' for gItemData.intBumon; in mode 1 the row's BUNRI is that department's group code.
    ''' </summary>
    Private Sub subMain_Insert(ByVal intType As Integer)


        Dim objRow As DataRow
        With gobjBumon
            .sub部門_Clear_All()
            gobjBunri.sub分類_Clear_All()
            .mudtBUMON(C_基本).mintKAISYA = gintIni会社
            .mudtBUMON(C_基本).mintCD = gItemData.intBumon
            If .fnc部門_get = C_LOGICAL_TRUE Then
                gobjBunri.sub分類_Clear_All()
                gobjBunri.mudtBUNRI(C_基本).mintKAISYA = gintIni会社
                gobjBunri.mudtBUNRI(C_基本).mintCD = .mudtBUMON(C_基本).mintGRUP
                gobjBunri.fnc分類_get()
            Else
                ' If the department is not found, the 分類 buffer's group is set to 0. BUNRI still
                ' comes from gobjBumon's buffer as sub部門_Clear_All left it.
                gobjBunri.mudtBUNRI(C_基本).mintGRUP = 0
            End If

        End With

        objRow = gdtbMain.NewRow()


        objRow.Item("TENPO") = gItemData.intTENPO
        Select Case gintRbnFlag1
            Case 1          '分類別
                objRow.Item("BUMON") = gItemData.intBumon
                objRow.Item("SYOHN") = gItemData.lngSyohn

                objRow.Item("BUNRI") = gobjBumon.mudtBUMON(C_基本).mintGRUP

            Case 2          '部門別
                objRow.Item("BUMON") = gItemData.intBumon
                objRow.Item("SYOHN") = gItemData.lngSyohn
            Case 3          'メーカー別
                objRow.Item("MAKER") = gItemData.intMaker
                objRow.Item("SYOHN") = gItemData.lngSyohn
            Case 4          'クラス別
                objRow.Item("CLASS") = gItemData.intClass
                objRow.Item("SYOHN") = gItemData.lngSyohn
        End Select
        ' Month columns are zeroed explicitly, so the CDec additions in subMain_Update start from
        ' 0.
        objRow.Item("M_KOSU_1") = 0
        objRow.Item("M_DKEI_1") = 0
        objRow.Item("M_KOSU_2") = 0
        objRow.Item("M_DKEI_2") = 0
        objRow.Item("M_KOSU_3") = 0
        objRow.Item("M_DKEI_3") = 0
        objRow.Item("M_KOSU_4") = 0
        objRow.Item("M_DKEI_4") = 0
        objRow.Item("M_KOSU_5") = 0
        objRow.Item("M_DKEI_5") = 0
        objRow.Item("M_KOSU_6") = 0
        objRow.Item("M_DKEI_6") = 0
        objRow.Item("M_KOSU_7") = 0
        objRow.Item("M_DKEI_7") = 0
        objRow.Item("M_KOSU_8") = 0
        objRow.Item("M_DKEI_8") = 0
        objRow.Item("M_KOSU_9") = 0
        objRow.Item("M_DKEI_9") = 0
        objRow.Item("M_KOSU_10") = 0
        objRow.Item("M_DKEI_10") = 0
        objRow.Item("M_KOSU_11") = 0
        objRow.Item("M_DKEI_11") = 0
        objRow.Item("M_KOSU_12") = 0
        objRow.Item("M_DKEI_12") = 0
        objRow.Item("M_KOSU") = 0
        objRow.Item("M_DKEI") = 0

        ' Amounts are added while the row is still detached, before Rows.Add.
        Call subMain_Update(intType, objRow)     '各号データ設定

        gdtbMain.Rows.Add(objRow)

    End Sub

    ''' <summary>
    ''' Adds gItemData's quantity and amount into the slot chosen by intType: 1 to 12 go to
    ''' M_KOSU_n/M_DKEI_n and 13 goes to M_KOSU/M_DKEI. Any other value changes nothing. For
    ''' example, M_KOSU_3 = 5 with decKosu = 2 and intType 3 gives 7.
    ''' </summary>
    Private Sub subMain_Update(ByVal intType As Integer, ByVal rowFind As DataRow)


        Select Case intType

            Case 1
                rowFind.Item("M_KOSU_1") = CDec(rowFind.Item("M_KOSU_1")) + gItemData.decKosu
                rowFind.Item("M_DKEI_1") = CDec(rowFind.Item("M_DKEI_1")) + gItemData.decDkei

            Case 2
                rowFind.Item("M_KOSU_2") = CDec(rowFind.Item("M_KOSU_2")) + gItemData.decKosu
                rowFind.Item("M_DKEI_2") = CDec(rowFind.Item("M_DKEI_2")) + gItemData.decDkei

            Case 3
                rowFind.Item("M_KOSU_3") = CDec(rowFind.Item("M_KOSU_3")) + gItemData.decKosu
                rowFind.Item("M_DKEI_3") = CDec(rowFind.Item("M_DKEI_3")) + gItemData.decDkei

            Case 4
                rowFind.Item("M_KOSU_4") = CDec(rowFind.Item("M_KOSU_4")) + gItemData.decKosu
                rowFind.Item("M_DKEI_4") = CDec(rowFind.Item("M_DKEI_4")) + gItemData.decDkei

            Case 5
                rowFind.Item("M_KOSU_5") = CDec(rowFind.Item("M_KOSU_5")) + gItemData.decKosu
                rowFind.Item("M_DKEI_5") = CDec(rowFind.Item("M_DKEI_5")) + gItemData.decDkei

            Case 6
                rowFind.Item("M_KOSU_6") = CDec(rowFind.Item("M_KOSU_6")) + gItemData.decKosu
                rowFind.Item("M_DKEI_6") = CDec(rowFind.Item("M_DKEI_6")) + gItemData.decDkei

            Case 7
                rowFind.Item("M_KOSU_7") = CDec(rowFind.Item("M_KOSU_7")) + gItemData.decKosu
                rowFind.Item("M_DKEI_7") = CDec(rowFind.Item("M_DKEI_7")) + gItemData.decDkei

            Case 8
                rowFind.Item("M_KOSU_8") = CDec(rowFind.Item("M_KOSU_8")) + gItemData.decKosu
                rowFind.Item("M_DKEI_8") = CDec(rowFind.Item("M_DKEI_8")) + gItemData.decDkei

            Case 9
                rowFind.Item("M_KOSU_9") = CDec(rowFind.Item("M_KOSU_9")) + gItemData.decKosu
                rowFind.Item("M_DKEI_9") = CDec(rowFind.Item("M_DKEI_9")) + gItemData.decDkei

            Case 10
                rowFind.Item("M_KOSU_10") = CDec(rowFind.Item("M_KOSU_10")) + gItemData.decKosu
                rowFind.Item("M_DKEI_10") = CDec(rowFind.Item("M_DKEI_10")) + gItemData.decDkei

            Case 11
                rowFind.Item("M_KOSU_11") = CDec(rowFind.Item("M_KOSU_11")) + gItemData.decKosu
                rowFind.Item("M_DKEI_11") = CDec(rowFind.Item("M_DKEI_11")) + gItemData.decDkei

            Case 12
                rowFind.Item("M_KOSU_12") = CDec(rowFind.Item("M_KOSU_12")) + gItemData.decKosu
                rowFind.Item("M_DKEI_12") = CDec(rowFind.Item("M_DKEI_12")) + gItemData.decDkei

            Case 13
                rowFind.Item("M_KOSU") = CDec(rowFind.Item("M_KOSU")) + gItemData.decKosu
                rowFind.Item("M_DKEI") = CDec(rowFind.Item("M_DKEI")) + gItemData.decDkei

        End Select

    End Sub

    ''' <summary>
    ''' Handles the dialog's function-key event. It clears progress and message, reads the grouping
    ''' from the first radio group (1 分類別 to 4 クラス別, C_False when none is checked), rebuilds
    ''' gdtbMain's columns, then dispatches on the key. The output keys check conditions, run the
    ''' thirteen-month aggregation and stop when no rows remain; gintPrintType is set to 1, 2 or 3
    ''' before mFrmRptPrint opens.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)

        Dim fPreview As mFrmRptPrint
        Dim intRtn As Integer
        Dim frm店舗取消 As FrmMT2323_設定

        With gFrmプリント範囲
#Region "　表示処理"

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 0
            Call .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""                'MSG表示内容制御処理
            Call .CntFP.cntsubFP_Disp(5)

            gintRbnFlag1 = C_False
            If gFrmプリント範囲.rbn1_1.Checked = True Then
                gintRbnFlag1 = 1
            ElseIf gFrmプリント範囲.rbn1_2.Checked = True Then
                gintRbnFlag1 = 2
            ElseIf gFrmプリント範囲.rbn1_3.Checked = True Then
                gintRbnFlag1 = 3
            ElseIf gFrmプリント範囲.rbn1_4.Checked = True Then
                gintRbnFlag1 = 4
            End If
            ' This runs for every key, including F1, so gdtbMain is rebuilt empty even when
            ' nothing is output.
            Call subMainDataTable_Set()


            Select Case e               '押されたファンクションキーの値

                Case C_F設定          '念の為

                    ' The settings dialog is created and disposed on each press, and the footer is
                    ' redrawn afterwards.
                    frm店舗取消 = New FrmMT2323_設定
                    Call frm店舗取消.ShowDialog()
                    Call frm店舗取消.Dispose()
                    frm店舗取消 = Nothing
                    Call .CntFP.cntsubFP_Disp(1)

                Case C_F終了      '終了

                    ' The operator chosen in the dialog is copied back so that FormClosed saves
                    ' it.
                    glngIni担当者 = .glngIni担当者
                    Call .Close()
                    Me.Close()

                Case C_F印刷

                    '実行条件チェック
                    If fnc実行条件チェック() = False Then Exit Sub

                    '処理実行
                    Call subプリント実行処理()

                    '実行確認チェック
                    If mdecRec_Cnt <= 0 Then
                        Exit Sub
                    End If

                    ' Type 1 is the preview path, opened only after data exists.
                    gintPrintType = 1

                    fPreview = New mFrmRptPrint()
                    Call fPreview.ShowDialog()
                    Call fPreview.Dispose()

                    fPreview = Nothing

                Case C_F即印刷


                    '実行条件チェック
                    If fnc実行条件チェック() = False Then Exit Sub

                    '処理実行
                    Call subプリント実行処理()

                    '実行確認チェック
                    If mdecRec_Cnt <= 0 Then
                        Exit Sub
                    End If

                    With gobjCommDB
                        If .FncGET_MSG(24, 24) = C_LOGICAL_TRUE Then          '24:プリンター起動中...
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If

                    End With

                    'FunctionKey制御
                    Call .CntFP.cntsubFP_Disp(5)
                    Call .CntFP.Refresh()

                    ' Direct print uses type 2. Messages 24 and 25 bracket the report form, and
                    ' Refresh makes the text appear before the modal form opens.
                    gintPrintType = 2

                    fPreview = New mFrmRptPrint()
                    Call fPreview.ShowDialog()
                    Call fPreview.Dispose()

                    fPreview = Nothing

                    With gobjCommDB
                        If .FncGET_MSG(25, 25) = C_LOGICAL_TRUE Then          '25:プリンター終了
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If

                    End With

                    'FunctionKey制御
                    Call .CntFP.cntsubFP_Disp(5)
                    Call .CntFP.Refresh()

                Case C_FＰＤＦ

                    '実行条件チェック
                    If fnc実行条件チェック() = False Then Exit Sub

                    '処理実行
                    subプリント実行処理()

                    '実行確認チェック
                    If mdecRec_Cnt <= 0 Then
                        ' On no data, PDF and CSV clear the footer message; preview and direct
                        ' print leave it as it is.
                        .CntFP.mcntFPstrMsg = ""                'MSG表示内容制御処理
                        Call .CntFP.cntsubFP_Disp(5)
                        Exit Sub
                    End If

                    With gobjCommDB
                        If .FncGET_MSG(28, 28) = C_LOGICAL_TRUE Then          '28: プリンター起動中...
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If

                    End With

                    'FunctionKey制御
                    Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                    'PDF化
                    intRtn = fncPDFFile_Out()           'PDF書き出し

                    ' Only a status of 0 from the path dialog goes on to the report form.
                    ' fncPDFFile_Out has already shown the message for any other status.
                    If intRtn <> 0 Then
                        Exit Sub
                    End If


                    gintPrintType = 3
                    fPreview = New mFrmRptPrint()
                    Call fPreview.ShowDialog()
                    Call fPreview.Dispose()
                    fPreview = Nothing

                Case C_FＣＳＶ

                    '実行条件チェック
                    If fnc実行条件チェック() = False Then Exit Sub

                    '処理実行
                    subプリント実行処理()

                    '実行確認チェック
                    If mdecRec_Cnt <= 0 Then
                        .CntFP.mcntFPstrMsg = ""                'MSG表示内容制御処理
                        Call .CntFP.cntsubFP_Disp(5)
                        Exit Sub
                    End If

                    ' The CSV is written from the aggregated, filtered and sorted gdtbMain.
                    Call subＣＳＶ書出処理()

                Case Else


            End Select

#End Region
        End With

        e = C_False

    End Sub

    ''' <summary>
    ''' Checks two preconditions: no field is flagged in error, and at least one of the two store
    ''' checkboxes is checked. With neither box checked, gblnItemTenpo and gblnAllTenpo are both
    ''' False and subRowData_Syori would add no rows. Both failures show message 17.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
#Region "　実行条件チェック処理　"
        '実行条件：処理可能エラー項目がないこと

        Dim blnEsc As Boolean

        ' Starts True; only a failed check turns it False and returns at once.
        blnEsc = C_LOGICAL_TRUE

        With gFrmプリント範囲
            If .mblnERR_On = C_LOGICAL_TRUE Then
                '設定してください
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = C_LOGICAL_TRUE Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                Call .CntFP.cntsubFP_Disp(5)
                blnEsc = C_LOGICAL_FALSE
                Return blnEsc
            End If

            If .chk1_1.Checked = C_LOGICAL_FALSE And .chk1_2.Checked = C_LOGICAL_FALSE Then
                '全てｏｒ一部でも選択して設定してください
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = C_LOGICAL_TRUE Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                Call .CntFP.cntsubFP_Disp(5)
                blnEsc = C_LOGICAL_FALSE
                Return blnEsc
            End If

        End With

        Return blnEsc

#End Region
    End Function

    ''' <summary>
    ''' Prepares gFrm集計明細 for one aggregation pass. It calls subPara_new first, then sets output
    ''' table 1, the base type, grouping levels (store, then department, maker or class, then
    ''' product), the three quantities to fetch and an index hint. Each range field whose flag is
    ''' C_True adds a From-To filter unless it covers the full range from 0. The caller sets the
    ''' date range afterwards.
    ''' </summary>
    Private Sub sub集計明細_共通項目作成()
#Region "　集計明細_共通項目作成処理　"

        With gFrm集計明細

            Call .subPara_new()

            .gintDataTableNo = 1
            .gintBaraType = C_基本
            .gblnFrmDisp = C_LOGICAL_TRUE
            .gintTanaDate = C_False

            .WindowState = FormWindowState.Minimized

            '基本 
            .gPara基本(設定店舗).intGroup = 0

            Select Case gintRbnFlag1
                Case 1          '分類別
                    ' Modes 1 and 2 both group by department. For mode 1, the 分類 level is added
                    ' later as BUNRI in subMain_Insert.
                    .gPara基本(設定部門).intGroup = 1
                    .gPara基本(設定商品).intGroup = 2

                Case 2          '部門別
                    .gPara基本(設定部門).intGroup = 1
                    .gPara基本(設定商品).intGroup = 2

                Case 3          'メーカー別
                    .gPara基本(設定メーカー).intGroup = 1
                    .gPara基本(設定商品).intGroup = 2

                Case 4          'クラス別
                    .gPara基本(設定クラス).intGroup = 1
                    .gPara基本(設定商品).intGroup = 2

            End Select

            .gPara取得(月初在庫数量).blnGetFlag = C_LOGICAL_TRUE
            .gPara明細(入庫数量).blnGetFlag = C_LOGICAL_TRUE
            .gPara明細(出庫数量).blnGetFlag = C_LOGICAL_TRUE

            '月空読み取り
            .gParaヒント(URTZM月空読込).strHinto = " /*+ INDEX(urtzm urtzm_idx_1) */ "

            ' When processing all stores, From 0 with To at or above C_店全 means every store and no
            ' filter; otherwise the typed range is used. With a single processing store, the
            ' filter is that store alone, whatever was typed.
            If gudt項目Data(C_店舗).mintFlag = C_True Then
                If gintIni処理店舗 = C_店全 Then
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= C_店全 Then
                        .gPara基本(設定店舗).blnWhereFlag = C_LOGICAL_FALSE
                    Else
                        .gPara基本(設定店舗).blnWhereFlag = C_LOGICAL_TRUE
                        .gPara基本(設定店舗).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(設定店舗).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                    End If
                Else
                    .gPara基本(設定店舗).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定店舗).lngFrom = gintIni処理店舗
                    .gPara基本(設定店舗).lngTo = gintIni処理店舗
                End If
            End If

            ' The date filter is always on. subプリント実行処理 sets its From and To after this routine
            ' returns.
            .gPara基本(設定年月日).blnWhereFlag = C_LOGICAL_TRUE

            If gudt項目Data(C_大分類).mintFlag = C_True Then
                ' A From of 0 with a To at or above the field's maximum (9999 here) leaves the
                ' field unfiltered.
                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then
                    '抽出可
                Else
                    .gPara基本(設定大分類).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定大分類).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                    .gPara基本(設定大分類).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)
                End If
            End If

            If gudt項目Data(C_分類).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then
                    '抽出可
                Else
                    .gPara基本(設定分類).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定分類).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                    .gPara基本(設定分類).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)
                End If
            End If

            If gudt項目Data(C_部門).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then
                    '抽出可
                Else
                    .gPara基本(設定部門).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定部門).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                    .gPara基本(設定部門).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                End If
            End If

            If gudt項目Data(C_仕入先).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then
                    '抽出可
                Else
                    .gPara基本(設定仕入先).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定仕入先).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                    .gPara基本(設定仕入先).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                End If
            End If

            If gudt項目Data(C_メーカー).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then
                    '抽出可
                Else
                    .gPara基本(設定メーカー).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定メーカー).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                    .gPara基本(設定メーカー).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)
                End If
            End If

            ' The class range uses slot C_実行, because subXml_to_項目Data stores the クラス record
            ' there.
            If gudt項目Data(C_実行).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then
                    '抽出可
                Else
                    .gPara基本(設定クラス).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定クラス).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                    .gPara基本(設定クラス).lngTo = CLng(gFrmプリント範囲.txtクラスTo.Text)
                End If
            End If

            If gudt項目Data(C_商品).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then
                    '抽出可
                Else
                    .gPara基本(設定商品).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定商品).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                    .gPara基本(設定商品).lngTo = CLng(gFrmプリント範囲.txt商品To.Text)
                End If
            End If

            If gudt項目Data(C_担当者).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                    '抽出可
                Else
                    .gPara基本(設定担当者).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定担当者).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                    .gPara基本(設定担当者).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                End If
            End If

            If gudt項目Data(C_得意先).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 9999999999999 Then
                    '抽出可
                Else
                    .gPara基本(設定得意先).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定得意先).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                    .gPara基本(設定得意先).lngTo = CLng(gFrmプリント範囲.txt得意先To.Text)
                End If
            End If

            If gudt項目Data(C_委託).mintFlag = C_True Then
                ' Unlike the other fields, the full-range test here needs To to equal 999999999
                ' exactly. The filter goes into gPara基本(19).
                If CLng(gFrmプリント範囲.txt委託From.Text) = 0 And CLng(gFrmプリント範囲.txt委託To.Text) = 999999999 Then
                    '抽出可
                Else
                    .gPara基本(19).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(19).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                    .gPara基本(19).lngTo = CLng(gFrmプリント範囲.txt委託To.Text)
                End If
            End If

            If gudt項目Data(C_レポート).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレポートTo.Text) >= 9999 Then
                    '抽出可
                Else
                    .gPara基本(設定レポート).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定レポート).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                    .gPara基本(設定レポート).lngTo = CLng(gFrmプリント範囲.txtレポートTo.Text)
                End If
            End If

            If gudt項目Data(C_レジ).mintFlag = C_True Then
                If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then
                    '抽出可
                Else
                    .gPara基本(設定レジ).blnWhereFlag = C_LOGICAL_TRUE
                    .gPara基本(設定レジ).lngFrom = CLng(gFrmプリント範囲.txtレジFrom.Text)
                    .gPara基本(設定レジ).lngTo = CLng(gFrmプリント範囲.txtレジTo.Text)
                End If
            End If

        End With

#End Region
    End Sub

    '   PDF出力処理
    Private Function fncPDFFile_Out() As Integer

        ' Picks the PDF output path through the same gobjCommDB dialog the CSV export uses. It
        ' always starts in the PDF folder, shows the message for the returned status and returns
        ' that status; the caller continues only on 0.
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        ' The file name follows the CSV rule with '.PDF': '商品別仕入推移表_', then the program ID, then
        ' '.PDF'.
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()                            'パスサーチ処理を呼ぶ
        Dim intRtn As Integer = gobjCommDB.mintCSV_Write_Status

        If intRtn = C_FILE_PATH_SELECT_OK Then                     'ファイル選択２ＵＢ正常終了
            With gobjCommDB
                If .FncGET_MSG(29, 29) = C_LOGICAL_TRUE Then          '29:ＰＤＦ書出完了
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intRtn = C_FILE_PATH_SELECT_NG Then     'ＳＵＢ異常終了
            With gobjCommDB
                If .FncGET_MSG(21, 21) = C_LOGICAL_TRUE Then          '21:処理が中断しました。
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            'FunctionKey制御
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intRtn = C_FILE_PATH_SELECT_FILE_NO Then           '23:Warning:PDFファイルが見付けません。

            With gobjCommDB
                If .FncGET_MSG(23, 23) = C_LOGICAL_TRUE Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            'FunctionKey制御
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        Else
            '20:CSVパス選択処理でエラーが発生しました。
            With gobjCommDB
                If .FncGET_MSG(20, 20) = C_LOGICAL_TRUE Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            'FunctionKey制御
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        End If

        Return intRtn

    End Function

    ''' <summary>
    ''' Builds the report data in gdtbMain. It clears the table, reads the two store checkboxes and
    ''' runs gFrm集計明細 for each n from 1 to 12 over the month n months before the From date, adding
    ''' the rows into slot n. The From date's own month then goes into slot 13. Rows without a
    ''' product are dropped, the rest are sorted, and the no-data message is shown if nothing is
    ''' left.
    ''' </summary>
    Private Sub subプリント実行処理()

        Dim strSORT As String
        Dim dtmStart As Date
        Dim dtmEnd As Date

        With gFrmプリント範囲


            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_最大) = 28
            .CntFP.mcntFPintPbar(C_現在) = 1           '　１件目
            Call .CntFP.cntsubFP_Disp(6)
            With gobjCommDB
                If .FncGET_MSG(37, 37) = C_LOGICAL_TRUE Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            End With

            ' Sort order depends on the grouping. Mode 1 (分類別) sorts by BUNRI, not by the BUMON
            ' key.
            strSORT = ""
            Select Case gintRbnFlag1
                Case 1          '分類別
                    strSORT = "TENPO , BUNRI , SYOHN "
                Case 2          '部門別
                    strSORT = "TENPO , BUMON , SYOHN "
                Case 3          'メーカー別
                    strSORT = "TENPO , MAKER , SYOHN "
                Case 4          'クラス別
                    strSORT = "TENPO , CLASS , SYOHN "

            End Select

            ' Read once here; subRowData_Syori checks them for every source row.
            gblnItemTenpo = .chk1_1.Checked
            gblnAllTenpo = .chk1_2.Checked

            Call gdtbMain.Clear()

            ' Adds up the raw source-row counts of all passes until sub印刷対象ﾃﾞｰﾀ抽出 replaces the
            ' total.
            mdecRec_Cnt = 0


            ' Week start, period start and closing day are reset on the date manager before every
            ' pass.
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            ' Start and end are the same day, one month back. AddMonths clamps, so the 31st in
            ' month 3 becomes the last day of month 2. gobj日付管理 turns that day into the month
            ' range read back from mintStart月日付 and mintEnd月日付.
            dtmStart = dtmStart.AddMonths(-1)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-1)
            ' CStr of the date with '/' removed gives an eight-digit yyyyMMdd number when the
            ' short date text is yyyy/MM/dd. For example, yyyy/02/28 becomes yyyy0228.
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            ' This must come before the date range below, because it starts with subPara_new and
            ' sets every other parameter.
            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 2
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付

            ' The aggregation form runs modally, and its rows are read from gudtOutTable_1 after
            ' it returns.
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(1)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 3
            Call .CntFP.cntsubFP_Disp(6)
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            ' Each later pass repeats the same steps: pass n uses AddMonths(-n) and fills slot n.
            dtmStart = dtmStart.AddMonths(-2)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-2)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))


            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 4
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付

            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(2)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 5
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-3)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-3)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 6
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(3)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 7
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-4)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-4)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 8
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(4)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 9
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-5)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-5)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 10
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(5)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 11
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-6)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-6)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 12
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(6)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 13
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-7)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-7)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 14
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(7)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 15
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-8)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-8)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 16
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(8)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 17
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-9)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-9)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 18
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(9)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 19
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-10)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-10)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 20
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(10)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 21
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmStart = dtmStart.AddMonths(-11)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-11)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 22
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(11)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 23
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            dtmStart = CDate(gFrmプリント範囲.txt日付From.Text)
            ' Twelve months back goes into slot 12, which is the oldest column in the CSV.
            dtmStart = dtmStart.AddMonths(-12)
            dtmEnd = CDate(gFrmプリント範囲.txt日付From.Text)
            dtmEnd = dtmEnd.AddMonths(-12)
            gobj日付管理.mintStartDate = CInt(Replace(CStr(dtmStart), "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(CStr(dtmEnd), "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 24
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            Call subdtbData_To_dtbMain_Syori(12)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 25
            Call .CntFP.cntsubFP_Disp(6)

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            ' The base month takes the From text directly with slashes removed, without converting
            ' through Date. The text must therefore already be in yyyy/MM/dd form for CInt to give
            ' yyyyMMdd.
            gobj日付管理.mintStartDate = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
            gobj日付管理.mintEndDate = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))

            Call gobj日付管理.Fnc日付範囲取得()
            Call gobj日付管理.Fnc年月範囲取得()

            Call sub集計明細_共通項目作成()
            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 26
            Call .CntFP.cntsubFP_Disp(6)

            gFrm集計明細.gPara基本(設定年月日).lngFrom = gobj日付管理.mintStart月日付
            gFrm集計明細.gPara基本(設定年月日).lngTo = gobj日付管理.mintEnd月日付
            gFrm集計明細.ShowDialog()

            mdecRec_Cnt = mdecRec_Cnt + gFrm集計明細.gudtOutTable_1.Rows.Count
            ' Slot 13 fills M_KOSU/M_DKEI, the 当月 columns.
            Call subdtbData_To_dtbMain_Syori(13)


            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 27
            Call .CntFP.cntsubFP_Disp(6)

            '進行状況バー制御
            .CntFP.mcntFPintPbar(C_現在) = 28
            Call .CntFP.cntsubFP_Disp(6)

            ' Drops rows whose product code is 0 or less and resets mdecRec_Cnt to the number of
            ' rows kept.
            Call sub印刷対象ﾃﾞｰﾀ抽出()

            ' The sorted view is copied row by row into a clone with the same columns and key, and
            ' the clone then replaces gdtbMain.
            Dim dtvSORTED As DataView = gdtbMain.DefaultView
            Dim dtbSORTED As DataTable = gdtbMain.Clone()

            dtvSORTED.Sort = strSORT
            For Each drowView As DataRowView In dtvSORTED
                dtbSORTED.ImportRow(drowView.Row)
            Next

            gdtbMain.Clear()
            gdtbMain = dtbSORTED

            .CntFP.mcntFPstrMsg = ""                'MSG表示内容制御処理
            Call .CntFP.cntsubFP_Disp(5)
            ' Checked after filtering, so a run whose source rows all had product 0 also counts as
            ' having no data.
            If mdecRec_Cnt = 0 Then
                '15:対象データがありません。
                With gobjCommDB
                    If .FncGET_MSG(15, 15) = C_LOGICAL_TRUE Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' Focus goes to the store From field when it can take input, otherwise to the date
                ' field.
                If .txt店舗From.Enabled = True Then
                    .txt店舗From.Focus()
                Else
                    .txt日付From.Focus()
                End If
                .CntFP.mcntFPintPbar(C_現在) = 0
                Call .CntFP.cntsubFP_Disp(6)
            End If


        End With
    End Sub

    ''' <summary>
    ''' Keeps only rows whose SYOHN is above 0 by copying them into a clone, then swaps the clone in
    ''' and recounts. Rows keep their current order; sorting happens afterwards in subプリント実行処理.
    ''' </summary>
    Private Sub sub印刷対象ﾃﾞｰﾀ抽出()
        Dim drow As DataRow

        Dim dtbTmp As DataTable = gdtbMain.Clone
        Dim intI As Integer

        For intI = 0 To gdtbMain.Rows.Count - 1

            If gdtbMain.Rows.Count - 1 < intI Then Exit For
            drow = gdtbMain.Rows(intI)
            If CLng(drow.Item("SYOHN")) > 0 Then
                dtbTmp.ImportRow(drow)
            End If

        Next

        gdtbMain.Clear()
        gdtbMain = dtbTmp
        mdecRec_Cnt = gdtbMain.Rows.Count

    End Sub

End Class
