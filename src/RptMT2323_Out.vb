' Builds an ActiveReports report that feeds itself from the shared table gdtbMain, one row per
' FetchData call, using the GrpHead, GrpHTENPO and GrpHBUMON headers and the GrpFBUMON and
' GrpFTENPO footers loaded from the layout. DataInitialize runs first. It sets page-number and
' column visibility, writes the search conditions and column headings into the GrpHead labels,
' registers every unbound field name and resets the counters. FetchData then copies each row's
' TENPO, grouping key, product and KOSU/DKEI values into those fields as formatted strings,
' advances mintI and the shared progress display, and sets EOF once mintI reaches the row count
' taken when the report was constructed. Detail_Format adds a bookmark for each row and shades
' alternate rows, and GrpFBUMON_Format restarts that alternation for each key group.
Option Strict Off
Option Explicit On

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' One instance drives one run. The section and control fields come from InitializeReport, while
''' the row cursor, the row count and the shading counter live in the fields below and change in the
''' order the engine raises its events.
''' </summary>
Public Class RptMT2323_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index of the next gdtbMain row for FetchData. It only grows, by one per fetched row, and
    ''' after each increment it also fills the progress display's current slot. DataInitialize does
    ''' not reset it, so fetching starts at row 0 only for a new instance.
    ''' </summary>
    Dim mintI As Integer = 0
    ''' <summary>
    ''' Row counter for alternate shading in Detail_Format. Its starting 1 is replaced with 0 in
    ''' DataInitialize, and GrpFBUMON_Format puts it back to 0 after each key group.
    ''' </summary>
    Dim mint明細行 As Integer = 1
    Dim mintGyo As Integer
    Dim mintDataMax As Integer
    ''' <summary>
    ''' This initializer reads gdtbMain.Rows.Count when the instance is constructed, before
    ''' InitializeReport runs, so gdtbMain must already exist and hold all its rows then. Rows added
    ''' later are not fetched. The same number becomes the progress maximum in DataInitialize and
    ''' the end test in FetchData.
    ''' </summary>
    Dim mintDetailMax As Integer = gdtbMain.Rows.Count
    Dim mintMaxPage As Integer
    Dim mintPage As Integer
    Dim mbln1LinePrint As Boolean

    'データソース参照用
    Dim mRow_Main As DataRow

    ''' <summary>
    ''' Under VB rules the field initializers, including the gdtbMain row count, run right after
    ''' MyBase.New(). InitializeReport then loads the layout and binds the section and control
    ''' fields that the event handlers use.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' The section fields are WithEvents, so the Handles clauses on Detail_Format and
    ''' GrpFBUMON_Format attach only when InitializeReport assigns Detail and GrpFBUMON from the
    ''' loaded layout. Until then they are Nothing and no handler is connected.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHBUMON As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFBUMON As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    ''' <summary>
    ''' Controls in the GrpHead section. lblH1 to lblH30 take the column headings from
    ''' subヘッダー項目設定処理, and the lbl1 to lbl10 groups further down take the search conditions.
    ''' </summary>
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' txtPage, txtTotalPage, Label5 and Label6 are the page-number controls that DataInitialize
    ''' rearranges when gintIniTotalPage is 1.
    ''' </summary>
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    Private lblH27 As DataDynamics.ActiveReports.Label
    Private lblH28 As DataDynamics.ActiveReports.Label
    Private lblH29 As DataDynamics.ActiveReports.Label
    Private lblH30 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Ten condition slots. Each is a name label lblN, a From label lblNFrom and an optional
    ''' lblNKara plus lblNTo pair. Sub検索条件設定 fills slot N from the sorted condition row with index
    ''' N-1.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl11 receives the radio-group caption and the chosen option name, and both subヘッダー項目設定処理
    ''' and sub検索条件設定処理 write it.
    ''' </summary>
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private Line11 As DataDynamics.ActiveReports.Line
    Private Line10 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Detail-row text boxes: one KOSU and one DKEI box per suffix 1 to 12 plus the unsuffixed
    ''' pair, the product code and name, the key, the TENPO key and HINCOSI. The DKEI boxes are
    ''' hidden together when gintIni下代表示 is 0.
    ''' </summary>
    Private txtKOSU_12 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_11 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_11 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_12 As DataDynamics.ActiveReports.TextBox
    Private txtSYOHN_CD As DataDynamics.ActiveReports.TextBox
    Private txtSYOHN_NM As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KEY As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_10 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_9 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_10 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_9 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_6 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_8 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_7 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_7 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_8 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_6 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_4 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_5 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_5 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_4 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_3 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_3 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_2 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_2 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_1 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI_1 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU As DataDynamics.ActiveReports.TextBox
    Private txtDKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KEY_NM As DataDynamics.ActiveReports.TextBox
    Private txtKEY_NM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private txtHINCOSI As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Key-group footer controls for GrpFBUMON, laid out like the detail boxes, plus txtBUMON_CD,
    ''' txtBUMON_NM and txtSub_NM. FetchData sets txtSub_NM's caption directly on every row.
    ''' </summary>
    Private txtBUMON_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_1 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_1 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_2 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_2 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_3 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_3 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_4 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_4 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_6 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_5 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_5 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_6 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_9 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_12 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_11 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_11 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_12 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_10 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_10 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_9 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_7 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_8 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_DKEI_8 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_KOSU_7 As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_CD As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_NM As DataDynamics.ActiveReports.TextBox
    Private txtSub_NM As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' TENPO-group footer controls for GrpFTENPO, with the same KOSU/DKEI set plus the TENPO code
    ''' and name.
    ''' </summary>
    Private txtTENPO_KOSU_2 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_1 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_2 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_3 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_4 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_5 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_6 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_12 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_11 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_11 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_12 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_10 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_9 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_8 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_DKEI_8 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_7 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_CD As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line

    Public Sub InitializeReport()
        ' LoadLayout reads the embedded layout resource named here from this type's assembly. The
        ' section names and control order that the rest of this method relies on come from that
        ' layout, so the resource name and its contents must stay in step with the bindings below.
        Me.LoadLayout(Me.GetType, "MT2323.RptMT2323_Out.rpx")

        ' Sections are looked up by name, so each name here must match a section name in the
        ' layout exactly, or the WithEvents field gets no usable section and its handler is not
        ' attached.
        PageHeader = CType(Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        GrpHead = CType(Sections.Item("GrpHead"), DataDynamics.ActiveReports.GroupHeader)
        GrpHTENPO = CType(Sections.Item("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        GrpHBUMON = CType(Sections.Item("GrpHBUMON"), DataDynamics.ActiveReports.GroupHeader)
        Detail = CType(Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        GrpFBUMON = CType(Sections.Item("GrpFBUMON"), DataDynamics.ActiveReports.GroupFooter)
        GrpFTENPO = CType(Sections.Item("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        GroupFooter1 = CType(Sections.Item("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        PageFooter = CType(Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Controls are bound by position in each section's Controls collection, not by name, and
        ' GrpHead uses indexes 0 to 90. Adding, removing or reordering a control in the layout
        ' shifts every later index. CType then throws InvalidCastException when a Label slot now
        ' holds a TextBox or Line, or silently binds the wrong control when the types agree.
        lblH5 = CType(GrpHead.Controls.Item(0), DataDynamics.ActiveReports.Label)
        lblH26 = CType(GrpHead.Controls.Item(1), DataDynamics.ActiveReports.Label)
        lblH25 = CType(GrpHead.Controls.Item(2), DataDynamics.ActiveReports.Label)
        lblH24 = CType(GrpHead.Controls.Item(3), DataDynamics.ActiveReports.Label)
        lblH23 = CType(GrpHead.Controls.Item(4), DataDynamics.ActiveReports.Label)
        lblH22 = CType(GrpHead.Controls.Item(5), DataDynamics.ActiveReports.Label)
        lblH21 = CType(GrpHead.Controls.Item(6), DataDynamics.ActiveReports.Label)
        lblH1 = CType(GrpHead.Controls.Item(7), DataDynamics.ActiveReports.Label)
        lblH2 = CType(GrpHead.Controls.Item(8), DataDynamics.ActiveReports.Label)
        lblH3 = CType(GrpHead.Controls.Item(9), DataDynamics.ActiveReports.Label)
        lblH14 = CType(GrpHead.Controls.Item(10), DataDynamics.ActiveReports.Label)
        lblH13 = CType(GrpHead.Controls.Item(11), DataDynamics.ActiveReports.Label)
        lblH12 = CType(GrpHead.Controls.Item(12), DataDynamics.ActiveReports.Label)
        lblH11 = CType(GrpHead.Controls.Item(13), DataDynamics.ActiveReports.Label)
        lblH10 = CType(GrpHead.Controls.Item(14), DataDynamics.ActiveReports.Label)
        lblH9 = CType(GrpHead.Controls.Item(15), DataDynamics.ActiveReports.Label)
        lblH8 = CType(GrpHead.Controls.Item(16), DataDynamics.ActiveReports.Label)
        lblH7 = CType(GrpHead.Controls.Item(17), DataDynamics.ActiveReports.Label)
        lblH6 = CType(GrpHead.Controls.Item(18), DataDynamics.ActiveReports.Label)
        lblH4 = CType(GrpHead.Controls.Item(19), DataDynamics.ActiveReports.Label)
        lblH15 = CType(GrpHead.Controls.Item(20), DataDynamics.ActiveReports.Label)
        lblH16 = CType(GrpHead.Controls.Item(21), DataDynamics.ActiveReports.Label)
        lblH17 = CType(GrpHead.Controls.Item(22), DataDynamics.ActiveReports.Label)
        lblH18 = CType(GrpHead.Controls.Item(23), DataDynamics.ActiveReports.Label)
        lblH20 = CType(GrpHead.Controls.Item(24), DataDynamics.ActiveReports.Label)
        lblH19 = CType(GrpHead.Controls.Item(25), DataDynamics.ActiveReports.Label)
        txtHead = CType(GrpHead.Controls.Item(26), DataDynamics.ActiveReports.TextBox)
        lblDATE = CType(GrpHead.Controls.Item(27), DataDynamics.ActiveReports.Label)
        Label1 = CType(GrpHead.Controls.Item(28), DataDynamics.ActiveReports.Label)
        Label3 = CType(GrpHead.Controls.Item(29), DataDynamics.ActiveReports.Label)
        Label4 = CType(GrpHead.Controls.Item(30), DataDynamics.ActiveReports.Label)
        txtPGMID = CType(GrpHead.Controls.Item(31), DataDynamics.ActiveReports.TextBox)
        txtVer = CType(GrpHead.Controls.Item(32), DataDynamics.ActiveReports.TextBox)
        txtSEQ = CType(GrpHead.Controls.Item(33), DataDynamics.ActiveReports.TextBox)
        txtPage = CType(GrpHead.Controls.Item(34), DataDynamics.ActiveReports.TextBox)
        txtTotalPage = CType(GrpHead.Controls.Item(35), DataDynamics.ActiveReports.TextBox)
        Label5 = CType(GrpHead.Controls.Item(36), DataDynamics.ActiveReports.Label)
        Label6 = CType(GrpHead.Controls.Item(37), DataDynamics.ActiveReports.Label)
        Line1 = CType(GrpHead.Controls.Item(38), DataDynamics.ActiveReports.Line)
        Label19 = CType(GrpHead.Controls.Item(39), DataDynamics.ActiveReports.Label)
        lblH_TENPO_CD = CType(GrpHead.Controls.Item(40), DataDynamics.ActiveReports.Label)
        lblH_TENPO_NM = CType(GrpHead.Controls.Item(41), DataDynamics.ActiveReports.Label)
        lblH27 = CType(GrpHead.Controls.Item(42), DataDynamics.ActiveReports.Label)
        lblH28 = CType(GrpHead.Controls.Item(43), DataDynamics.ActiveReports.Label)
        lblH29 = CType(GrpHead.Controls.Item(44), DataDynamics.ActiveReports.Label)
        lblH30 = CType(GrpHead.Controls.Item(45), DataDynamics.ActiveReports.Label)
        lbl1 = CType(GrpHead.Controls.Item(46), DataDynamics.ActiveReports.Label)
        lbl2 = CType(GrpHead.Controls.Item(47), DataDynamics.ActiveReports.Label)
        lbl3 = CType(GrpHead.Controls.Item(48), DataDynamics.ActiveReports.Label)
        lbl4 = CType(GrpHead.Controls.Item(49), DataDynamics.ActiveReports.Label)
        lbl5 = CType(GrpHead.Controls.Item(50), DataDynamics.ActiveReports.Label)
        lbl6 = CType(GrpHead.Controls.Item(51), DataDynamics.ActiveReports.Label)
        lbl1Kara = CType(GrpHead.Controls.Item(52), DataDynamics.ActiveReports.Label)
        lbl2Kara = CType(GrpHead.Controls.Item(53), DataDynamics.ActiveReports.Label)
        lbl4Kara = CType(GrpHead.Controls.Item(54), DataDynamics.ActiveReports.Label)
        lbl3Kara = CType(GrpHead.Controls.Item(55), DataDynamics.ActiveReports.Label)
        lbl1From = CType(GrpHead.Controls.Item(56), DataDynamics.ActiveReports.Label)
        lbl1To = CType(GrpHead.Controls.Item(57), DataDynamics.ActiveReports.Label)
        lbl2From = CType(GrpHead.Controls.Item(58), DataDynamics.ActiveReports.Label)
        lbl2To = CType(GrpHead.Controls.Item(59), DataDynamics.ActiveReports.Label)
        lbl3From = CType(GrpHead.Controls.Item(60), DataDynamics.ActiveReports.Label)
        lbl4From = CType(GrpHead.Controls.Item(61), DataDynamics.ActiveReports.Label)
        lbl3To = CType(GrpHead.Controls.Item(62), DataDynamics.ActiveReports.Label)
        lbl4To = CType(GrpHead.Controls.Item(63), DataDynamics.ActiveReports.Label)
        lbl5Kara = CType(GrpHead.Controls.Item(64), DataDynamics.ActiveReports.Label)
        lbl6Kara = CType(GrpHead.Controls.Item(65), DataDynamics.ActiveReports.Label)
        lbl5From = CType(GrpHead.Controls.Item(66), DataDynamics.ActiveReports.Label)
        lbl6From = CType(GrpHead.Controls.Item(67), DataDynamics.ActiveReports.Label)
        lbl5To = CType(GrpHead.Controls.Item(68), DataDynamics.ActiveReports.Label)
        lbl6To = CType(GrpHead.Controls.Item(69), DataDynamics.ActiveReports.Label)
        lbl7 = CType(GrpHead.Controls.Item(70), DataDynamics.ActiveReports.Label)
        lbl8 = CType(GrpHead.Controls.Item(71), DataDynamics.ActiveReports.Label)
        lbl7Kara = CType(GrpHead.Controls.Item(72), DataDynamics.ActiveReports.Label)
        lbl8Kara = CType(GrpHead.Controls.Item(73), DataDynamics.ActiveReports.Label)
        lbl7From = CType(GrpHead.Controls.Item(74), DataDynamics.ActiveReports.Label)
        lbl8From = CType(GrpHead.Controls.Item(75), DataDynamics.ActiveReports.Label)
        lbl7To = CType(GrpHead.Controls.Item(76), DataDynamics.ActiveReports.Label)
        lbl8To = CType(GrpHead.Controls.Item(77), DataDynamics.ActiveReports.Label)
        lbl9 = CType(GrpHead.Controls.Item(78), DataDynamics.ActiveReports.Label)
        lbl10 = CType(GrpHead.Controls.Item(79), DataDynamics.ActiveReports.Label)
        lbl9Kara = CType(GrpHead.Controls.Item(80), DataDynamics.ActiveReports.Label)
        lbl9From = CType(GrpHead.Controls.Item(81), DataDynamics.ActiveReports.Label)
        lbl10From = CType(GrpHead.Controls.Item(82), DataDynamics.ActiveReports.Label)
        lbl9To = CType(GrpHead.Controls.Item(83), DataDynamics.ActiveReports.Label)
        lbl10To = CType(GrpHead.Controls.Item(84), DataDynamics.ActiveReports.Label)
        lbl10Kara = CType(GrpHead.Controls.Item(85), DataDynamics.ActiveReports.Label)
        LineHead = CType(GrpHead.Controls.Item(86), DataDynamics.ActiveReports.Line)
        lbl12 = CType(GrpHead.Controls.Item(87), DataDynamics.ActiveReports.Label)
        lbl11 = CType(GrpHead.Controls.Item(88), DataDynamics.ActiveReports.Label)
        Line11 = CType(GrpHead.Controls.Item(89), DataDynamics.ActiveReports.Line)
        Line10 = CType(GrpHead.Controls.Item(90), DataDynamics.ActiveReports.Line)

        ' Detail uses indexes 0 to 32 under the same positional rule. The order follows the
        ' layout, not the numeric order of the suffixes, which is why txtKOSU_12 is item 0.
        txtKOSU_12 = CType(Detail.Controls.Item(0), DataDynamics.ActiveReports.TextBox)
        txtDKEI_11 = CType(Detail.Controls.Item(1), DataDynamics.ActiveReports.TextBox)
        txtKOSU_11 = CType(Detail.Controls.Item(2), DataDynamics.ActiveReports.TextBox)
        txtDKEI_12 = CType(Detail.Controls.Item(3), DataDynamics.ActiveReports.TextBox)
        txtSYOHN_CD = CType(Detail.Controls.Item(4), DataDynamics.ActiveReports.TextBox)
        txtSYOHN_NM = CType(Detail.Controls.Item(5), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KEY = CType(Detail.Controls.Item(6), DataDynamics.ActiveReports.TextBox)
        txtKOSU_10 = CType(Detail.Controls.Item(7), DataDynamics.ActiveReports.TextBox)
        txtDKEI_9 = CType(Detail.Controls.Item(8), DataDynamics.ActiveReports.TextBox)
        txtDKEI_10 = CType(Detail.Controls.Item(9), DataDynamics.ActiveReports.TextBox)
        txtKOSU_9 = CType(Detail.Controls.Item(10), DataDynamics.ActiveReports.TextBox)
        txtDKEI_6 = CType(Detail.Controls.Item(11), DataDynamics.ActiveReports.TextBox)
        txtKOSU_8 = CType(Detail.Controls.Item(12), DataDynamics.ActiveReports.TextBox)
        txtDKEI_7 = CType(Detail.Controls.Item(13), DataDynamics.ActiveReports.TextBox)
        txtKOSU_7 = CType(Detail.Controls.Item(14), DataDynamics.ActiveReports.TextBox)
        txtDKEI_8 = CType(Detail.Controls.Item(15), DataDynamics.ActiveReports.TextBox)
        txtKOSU_6 = CType(Detail.Controls.Item(16), DataDynamics.ActiveReports.TextBox)
        txtDKEI_4 = CType(Detail.Controls.Item(17), DataDynamics.ActiveReports.TextBox)
        txtKOSU_5 = CType(Detail.Controls.Item(18), DataDynamics.ActiveReports.TextBox)
        txtDKEI_5 = CType(Detail.Controls.Item(19), DataDynamics.ActiveReports.TextBox)
        txtKOSU_4 = CType(Detail.Controls.Item(20), DataDynamics.ActiveReports.TextBox)
        txtKOSU_3 = CType(Detail.Controls.Item(21), DataDynamics.ActiveReports.TextBox)
        txtDKEI_3 = CType(Detail.Controls.Item(22), DataDynamics.ActiveReports.TextBox)
        txtKOSU_2 = CType(Detail.Controls.Item(23), DataDynamics.ActiveReports.TextBox)
        txtDKEI_2 = CType(Detail.Controls.Item(24), DataDynamics.ActiveReports.TextBox)
        txtKOSU_1 = CType(Detail.Controls.Item(25), DataDynamics.ActiveReports.TextBox)
        txtDKEI_1 = CType(Detail.Controls.Item(26), DataDynamics.ActiveReports.TextBox)
        txtKOSU = CType(Detail.Controls.Item(27), DataDynamics.ActiveReports.TextBox)
        txtDKEI = CType(Detail.Controls.Item(28), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KEY_NM = CType(Detail.Controls.Item(29), DataDynamics.ActiveReports.TextBox)
        txtKEY_NM = CType(Detail.Controls.Item(30), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KEY = CType(Detail.Controls.Item(31), DataDynamics.ActiveReports.TextBox)
        txtHINCOSI = CType(Detail.Controls.Item(32), DataDynamics.ActiveReports.TextBox)
        ' GrpFBUMON indexes 0 to 29 and GrpFTENPO indexes 0 to 29 use the same positional binding.
        ' PageHeader, GrpHTENPO, GrpHBUMON, GroupFooter1 and PageFooter get no control fields
        ' here.
        txtBUMON_KOSU = CType(GrpFBUMON.Controls.Item(0), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI = CType(GrpFBUMON.Controls.Item(1), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_1 = CType(GrpFBUMON.Controls.Item(2), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_1 = CType(GrpFBUMON.Controls.Item(3), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_2 = CType(GrpFBUMON.Controls.Item(4), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_2 = CType(GrpFBUMON.Controls.Item(5), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_3 = CType(GrpFBUMON.Controls.Item(6), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_3 = CType(GrpFBUMON.Controls.Item(7), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_4 = CType(GrpFBUMON.Controls.Item(8), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_4 = CType(GrpFBUMON.Controls.Item(9), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_6 = CType(GrpFBUMON.Controls.Item(10), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_5 = CType(GrpFBUMON.Controls.Item(11), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_5 = CType(GrpFBUMON.Controls.Item(12), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_6 = CType(GrpFBUMON.Controls.Item(13), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_9 = CType(GrpFBUMON.Controls.Item(14), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_12 = CType(GrpFBUMON.Controls.Item(15), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_11 = CType(GrpFBUMON.Controls.Item(16), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_11 = CType(GrpFBUMON.Controls.Item(17), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_12 = CType(GrpFBUMON.Controls.Item(18), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_10 = CType(GrpFBUMON.Controls.Item(19), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_10 = CType(GrpFBUMON.Controls.Item(20), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_9 = CType(GrpFBUMON.Controls.Item(21), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_7 = CType(GrpFBUMON.Controls.Item(22), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_8 = CType(GrpFBUMON.Controls.Item(23), DataDynamics.ActiveReports.TextBox)
        txtBUMON_DKEI_8 = CType(GrpFBUMON.Controls.Item(24), DataDynamics.ActiveReports.TextBox)
        txtBUMON_KOSU_7 = CType(GrpFBUMON.Controls.Item(25), DataDynamics.ActiveReports.TextBox)
        txtBUMON_CD = CType(GrpFBUMON.Controls.Item(26), DataDynamics.ActiveReports.TextBox)
        txtBUMON_NM = CType(GrpFBUMON.Controls.Item(27), DataDynamics.ActiveReports.TextBox)
        txtSub_NM = CType(GrpFBUMON.Controls.Item(28), DataDynamics.ActiveReports.TextBox)
        Line = CType(GrpFBUMON.Controls.Item(29), DataDynamics.ActiveReports.Line)
        txtTENPO_KOSU_2 = CType(GrpFTENPO.Controls.Item(0), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU = CType(GrpFTENPO.Controls.Item(1), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI = CType(GrpFTENPO.Controls.Item(2), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_1 = CType(GrpFTENPO.Controls.Item(3), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_1 = CType(GrpFTENPO.Controls.Item(4), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_2 = CType(GrpFTENPO.Controls.Item(5), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_3 = CType(GrpFTENPO.Controls.Item(6), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_3 = CType(GrpFTENPO.Controls.Item(7), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_4 = CType(GrpFTENPO.Controls.Item(8), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_4 = CType(GrpFTENPO.Controls.Item(9), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_6 = CType(GrpFTENPO.Controls.Item(10), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_5 = CType(GrpFTENPO.Controls.Item(11), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_5 = CType(GrpFTENPO.Controls.Item(12), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_6 = CType(GrpFTENPO.Controls.Item(13), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_9 = CType(GrpFTENPO.Controls.Item(14), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_12 = CType(GrpFTENPO.Controls.Item(15), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_11 = CType(GrpFTENPO.Controls.Item(16), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_11 = CType(GrpFTENPO.Controls.Item(17), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_12 = CType(GrpFTENPO.Controls.Item(18), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_10 = CType(GrpFTENPO.Controls.Item(19), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_10 = CType(GrpFTENPO.Controls.Item(20), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_9 = CType(GrpFTENPO.Controls.Item(21), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_7 = CType(GrpFTENPO.Controls.Item(22), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_8 = CType(GrpFTENPO.Controls.Item(23), DataDynamics.ActiveReports.TextBox)
        txtTENPO_DKEI_8 = CType(GrpFTENPO.Controls.Item(24), DataDynamics.ActiveReports.TextBox)
        txtTENPO_KOSU_7 = CType(GrpFTENPO.Controls.Item(25), DataDynamics.ActiveReports.TextBox)
        txtTENPO_CD = CType(GrpFTENPO.Controls.Item(26), DataDynamics.ActiveReports.TextBox)
        txtTENPO_NM = CType(GrpFTENPO.Controls.Item(27), DataDynamics.ActiveReports.TextBox)
        TextBox1 = CType(GrpFTENPO.Controls.Item(28), DataDynamics.ActiveReports.TextBox)
        Line2 = CType(GrpFTENPO.Controls.Item(29), DataDynamics.ActiveReports.Line)
    End Sub

    ''' <summary>
    ''' Runs once at the start of the report run, before the first FetchData, so every layout change
    ''' and field registration the fetch relies on happens here. Order matters inside: the field
    ''' values assigned near the end need the Fields.Add calls above them.
    ''' </summary>
    Private Sub RptMT2323_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        'ページが１ならトータルページを表示しない
        If gintIniTotalPage = 1 Then
            ' When gintIniTotalPage equals 1, Label6 moves to the fixed left position 9.66,
            ' txtTotalPage's summary runs over the whole report, and txtPage and Label5 are
            ' hidden. For any other value the layout's own settings stay.
            Label6.Left = 9.66
            txtTotalPage.SummaryRunning = SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If

        ' txtHINCOSI is only ever turned on here, never off. For any other gintSENMON value it
        ' keeps the layout's visibility, and FetchData fills HINCOSI with an empty string.
        If gintSENMON = 1 Then
            txtHINCOSI.Visible = True
        End If
        ' Search conditions are written before the headings. Both routines set lbl11 by the same
        ' rule from gudtラジオボックス項目Data(1), so the result is the same whichever writes last. Both
        ' read gFrmプリント範囲, so that form's controls must still hold their values while the report
        ' initializes.
        Call sub検索条件設定処理()

        Call subヘッダー項目設定処理()

        ' When gintIni下代表示 is 0, every DKEI box in the detail, the key footer and the TENPO footer
        ' is hidden, 13 in each (the unsuffixed box and suffixes 1 to 12), along with the heading
        ' lblH17. FetchData still fills the DKEI fields, so only the display changes.
        If gintIni下代表示 = 0 Then
            lblH17.Visible = False
            txtDKEI.Visible = False
            txtDKEI_1.Visible = False
            txtDKEI_2.Visible = False
            txtDKEI_3.Visible = False
            txtDKEI_4.Visible = False
            txtDKEI_5.Visible = False
            txtDKEI_6.Visible = False
            txtDKEI_7.Visible = False
            txtDKEI_8.Visible = False
            txtDKEI_9.Visible = False
            txtDKEI_10.Visible = False
            txtDKEI_11.Visible = False
            txtDKEI_12.Visible = False
            txtBUMON_DKEI.Visible = False
            txtBUMON_DKEI_1.Visible = False
            txtBUMON_DKEI_2.Visible = False
            txtBUMON_DKEI_3.Visible = False
            txtBUMON_DKEI_4.Visible = False
            txtBUMON_DKEI_5.Visible = False
            txtBUMON_DKEI_6.Visible = False
            txtBUMON_DKEI_7.Visible = False
            txtBUMON_DKEI_8.Visible = False
            txtBUMON_DKEI_9.Visible = False
            txtBUMON_DKEI_10.Visible = False
            txtBUMON_DKEI_11.Visible = False
            txtBUMON_DKEI_12.Visible = False
            txtTENPO_DKEI.Visible = False
            txtTENPO_DKEI_1.Visible = False
            txtTENPO_DKEI_2.Visible = False
            txtTENPO_DKEI_3.Visible = False
            txtTENPO_DKEI_4.Visible = False
            txtTENPO_DKEI_5.Visible = False
            txtTENPO_DKEI_6.Visible = False
            txtTENPO_DKEI_7.Visible = False
            txtTENPO_DKEI_8.Visible = False
            txtTENPO_DKEI_9.Visible = False
            txtTENPO_DKEI_10.Visible = False
            txtTENPO_DKEI_11.Visible = False
            txtTENPO_DKEI_12.Visible = False
        End If

        'ヘッダーコントロールへの値のセット

        Fields.Add("PGMID")
        ' These unbound field names, with PGMID just above, are the ones FetchData and the lines
        ' below assign through Fields(name).Value. Any new name assigned there must be added in
        ' this list first.
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        Fields.Add("H_TENPO_CD")
        Fields.Add("H_TENPO_NM")
        Fields.Add("BUMON_KEY")
        Fields.Add("BUMON_KEY_NM")
        Fields.Add("TENPO_KEY")

        ' Suffixed KOSU and DKEI fields 1 to 12 and the unsuffixed pair match the M_KOSU_n,
        ' M_DKEI_n, M_KOSU and M_DKEI columns that FetchData reads from each gdtbMain row.
        Fields.Add("KOSU_1")
        Fields.Add("KOSU_2")
        Fields.Add("KOSU_3")
        Fields.Add("KOSU_4")
        Fields.Add("KOSU_5")
        Fields.Add("KOSU_6")
        Fields.Add("KOSU_7")
        Fields.Add("KOSU_8")
        Fields.Add("KOSU_9")
        Fields.Add("KOSU_10")
        Fields.Add("KOSU_11")
        Fields.Add("KOSU_12")
        Fields.Add("KOSU")
        Fields.Add("DKEI_1")
        Fields.Add("DKEI_2")
        Fields.Add("DKEI_3")
        Fields.Add("DKEI_4")
        Fields.Add("DKEI_5")
        Fields.Add("DKEI_6")
        Fields.Add("DKEI_7")
        Fields.Add("DKEI_8")
        Fields.Add("DKEI_9")
        Fields.Add("DKEI_10")
        Fields.Add("DKEI_11")
        Fields.Add("DKEI_12")
        Fields.Add("DKEI")
        Fields.Add("SYOHN_CD")
        Fields.Add("SYOHN_NM")
        Fields.Add("BUMON_CD")
        Fields.Add("BUMON_NM")
        Fields.Add("BUNRI_CD")
        Fields.Add("BUNRI_NM")
        Fields.Add("CLASS_CD")
        Fields.Add("CLASS_NM")
        Fields.Add("MAKER_CD")
        Fields.Add("MAKER_NM")
        Fields.Add("TENPO_CD")
        Fields.Add("TENPO_NM")
        Fields.Add("HINCOSI")

        ' Setting mint明細行 to 0 here makes the first detail row of the report even, and therefore shaded.
        mint明細行 = 0
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        ' These header fields are set once here and keep their values for the whole run, because
        ' FetchData never assigns them.
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' The pattern #######0 prints the sequence number without grouping and with at least one
        ' digit, so 0 prints as 0 and 1234 as 1234.
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Now is formatted once, so every page carries the same print time. The Japanese text in
        ' the pattern contains no format letters and passes through as literal text, while yyyy,
        ' MM, dd, HH, mm and ss become a 24-hour time stamp.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' The progress display's maximum slot gets the same row count FetchData uses as its end,
        ' so the current slot reaches this maximum on the last row.
        gcntFP.mcntFPintPbar(C_最大) = mintDetailMax
    End Sub

    '明細に表示するデータ
    Private Sub RptMT2323_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' The report engine calls this once per record until EOF is set. Each call copies one
        ' gdtbMain row into the registered fields as formatted strings, and the controls bound to
        ' those fields show them. intBUMON and strBUMON_NM start as 0 and an empty string on every
        ' call and keep those values when gintRbnFlag1 is outside 1 to 4.
        Dim intBUMON As Integer

        Dim strBUMON_NM As String = ""

        'データがなくなった場合はEOF
        If mintI > mintDetailMax - 1 Then
            ' mintI greater than mintDetailMax - 1 means every row is done. With 3 rows, the calls
            ' with mintI 0, 1 and 2 fetch, and the fourth call sees 3 > 2 and ends. With an empty
            ' table the first call ends at once and no detail rows print.
            eArgs.EOF = True
            Exit Sub
        End If

        ' The row is held in mRow_Main, and every value below is read from it before mintI moves
        ' on.
        mRow_Main = gdtbMain.Rows(mintI)

        '---------------------------------------------
        '合計セット()
        '---------------------------------------------
        Fields("TITLE").Value = gHeaderTitle

        ' gintRbnFlag1 chooses which gdtbMain column serves as the grouping key: 1 is BUNRI, 2
        ' BUMON, 3 MAKER and 4 CLASS. The footer caption txtSub_NM and the detail caption
        ' txtKEY_NM are set directly on the controls. Any other value leaves the key field and
        ' both captions as they were.
        Select Case gintRbnFlag1
            Case 1
                ' ###0 prints integers without grouping and keeps a 0 for zero. 7 prints as 7, and
                ' 12345 still prints in full as 12345.
                Fields("BUMON_KEY").Value = Format(mRow_Main("BUNRI"), "###0") '分類
                txtSub_NM.Text = "[分類計]"
                txtKEY_NM.Text = "分類"
            Case 2
                Fields("BUMON_KEY").Value = Format(mRow_Main("BUMON"), "###0") '部門
                txtSub_NM.Text = "[部門計]"
                txtKEY_NM.Text = "部門"
            Case 3
                ' The MAKER pattern ########0 behaves the same way: no grouping separators, a lone
                ' 0 for zero, and no digits dropped from longer values.
                Fields("BUMON_KEY").Value = Format(mRow_Main("MAKER"), "########0") 'メーカー
                txtSub_NM.Text = "[メーカー計]"
                txtKEY_NM.Text = "メーカー"
            Case 4
                Fields("BUMON_KEY").Value = Format(mRow_Main("CLASS"), "###0") 'クラス
                txtSub_NM.Text = "[クラス計]"
                txtKEY_NM.Text = "クラス"
        End Select
        ' TENPO_KEY always carries the numeric TENPO code, even for the C_店全 row whose printed
        ' code is blanked below. Detail_Format uses it in the bookmark.
        Fields("TENPO_KEY").Value = Format(mRow_Main("TENPO"), "####0")
        ' CInt needs TENPO to hold a value convertible to Integer, and a DBNull there throws
        ' InvalidCastException. Rows whose TENPO equals C_店全 get a blank code and the literal name
        ' 店舗合計 in both the header and footer fields.
        If CInt(mRow_Main("TENPO")) = C_店全 Then
            Fields("H_TENPO_CD").Value = ""
            Fields("H_TENPO_NM").Value = "店舗合計"
            Fields("TENPO_CD").Value = ""
            Fields("TENPO_NM").Value = "店舗合計"
        Else
            Fields("H_TENPO_CD").Value = Format(mRow_Main("TENPO"), "####0")
            ' Other rows look the name up through gFnc店舗名称取得. It is called twice per row with the
            ' same TENPO value, once for the header field and once for the footer field.
            Fields("H_TENPO_NM").Value = gFnc店舗名称取得(mRow_Main("TENPO"))
            Fields("TENPO_CD").Value = Format(mRow_Main("TENPO"), "####0")
            Fields("TENPO_NM").Value = gFnc店舗名称取得(mRow_Main("TENPO"))
        End If

        '分類ごとの分類名を取得
        Select Case gintRbnFlag1
            ' Same switch as above, now putting the raw key value into intBUMON (an implicit
            ' conversion under Option Strict Off) and fetching its name through the matching
            ' lookup. For values outside 1 to 4 the code stays 0 and the name stays empty.
            Case 1
                intBUMON = mRow_Main("BUNRI")
                strBUMON_NM = gFnc分類名称取得(mRow_Main("BUNRI"))
            Case 2
                intBUMON = mRow_Main("BUMON")
                strBUMON_NM = gFnc部門名称取得(mRow_Main("BUMON"))
            Case 3
                intBUMON = mRow_Main("MAKER")
                strBUMON_NM = gFncﾒｰｶｰ名称取得(mRow_Main("MAKER"))
            Case 4
                intBUMON = mRow_Main("CLASS")
                strBUMON_NM = gFncｸﾗｽ名称取得(mRow_Main("CLASS"))
        End Select

        ' #0 prints the key without separators. BUMON_CD and BUMON_NM feed the key footer, while
        ' BUMON_KEY_NM holds the same name for the detail row.
        Fields("BUMON_CD").Value = Format(intBUMON, "#0")
        Fields("BUMON_NM").Value = strBUMON_NM
        Fields("BUMON_KEY_NM").Value = strBUMON_NM
        ' The product code prints without grouping and with a lone 0 for zero. The name lookup
        ' below is given the TENPO value as well as SYOHN.
        Fields("SYOHN_CD").Value = Format(mRow_Main("SYOHN"), "############0")
        Fields("SYOHN_NM").Value = gFnc商品名称取得(mRow_Main("TENPO"), mRow_Main("SYOHN"))

        ' HINCOSI is looked up only when gintSENMON is 1, the same flag that makes txtHINCOSI
        ' visible. Otherwise it is set to an empty string, so no earlier row's value remains in
        ' the field.
        If gintSENMON = 1 Then
            Fields("HINCOSI").Value = FncHINCOSI_GET(mRow_Main("TENPO"), mRow_Main("SYOHN"))
        Else
            Fields("HINCOSI").Value = ""
        End If


        ' ####,##0 groups thousands and keeps a 0 for zero: 1234567 prints as 1,234,567, 0 as 0
        ' and -1500 as -1,500. The fields receive these formatted strings, not numbers.
        Fields("KOSU_12").Value = Format(mRow_Main("M_KOSU_12"), "####,##0")
        Fields("DKEI_12").Value = Format(mRow_Main("M_DKEI_12"), "####,##0")
        Fields("KOSU_11").Value = Format(mRow_Main("M_KOSU_11"), "####,##0")
        Fields("DKEI_11").Value = Format(mRow_Main("M_DKEI_11"), "####,##0")
        Fields("KOSU_10").Value = Format(mRow_Main("M_KOSU_10"), "####,##0")
        Fields("DKEI_10").Value = Format(mRow_Main("M_DKEI_10"), "####,##0")
        Fields("KOSU_9").Value = Format(mRow_Main("M_KOSU_9"), "####,##0")
        Fields("DKEI_9").Value = Format(mRow_Main("M_DKEI_9"), "####,##0")
        Fields("KOSU_8").Value = Format(mRow_Main("M_KOSU_8"), "####,##0")
        Fields("DKEI_8").Value = Format(mRow_Main("M_DKEI_8"), "####,##0")
        Fields("KOSU_7").Value = Format(mRow_Main("M_KOSU_7"), "####,##0")
        Fields("DKEI_7").Value = Format(mRow_Main("M_DKEI_7"), "####,##0")
        Fields("KOSU_6").Value = Format(mRow_Main("M_KOSU_6"), "####,##0")
        Fields("DKEI_6").Value = Format(mRow_Main("M_DKEI_6"), "####,##0")
        Fields("KOSU_5").Value = Format(mRow_Main("M_KOSU_5"), "####,##0")
        Fields("DKEI_5").Value = Format(mRow_Main("M_DKEI_5"), "####,##0")
        Fields("KOSU_4").Value = Format(mRow_Main("M_KOSU_4"), "####,##0")
        Fields("DKEI_4").Value = Format(mRow_Main("M_DKEI_4"), "####,##0")
        Fields("KOSU_3").Value = Format(mRow_Main("M_KOSU_3"), "####,##0")
        Fields("DKEI_3").Value = Format(mRow_Main("M_DKEI_3"), "####,##0")
        Fields("KOSU_2").Value = Format(mRow_Main("M_KOSU_2"), "####,##0")
        Fields("DKEI_2").Value = Format(mRow_Main("M_DKEI_2"), "####,##0")
        Fields("KOSU_1").Value = Format(mRow_Main("M_KOSU_1"), "####,##0")
        Fields("DKEI_1").Value = Format(mRow_Main("M_DKEI_1"), "####,##0")
        Fields("KOSU").Value = Format(mRow_Main("M_KOSU"), "####,##0")
        Fields("DKEI").Value = Format(mRow_Main("M_DKEI"), "####,##0")

        ' The cursor moves only after every read of mRow_Main in this call, so the next call
        ' fetches the next row and the EOF test above sees the new count.
        mintI = mintI + 1

        ' Slot 1 receives the count of rows done after the increment, so the last row reports
        ' mintDetailMax of mintDetailMax. cntsubFP_Disp is called for every row fetched.
        gcntFP.mcntFPintPbar(C_現在) = mintI
        gcntFP.cntsubFP_Disp(6)

        ' EOF False tells the engine that a record was supplied, so it formats a detail row and
        ' then calls FetchData again.
        eArgs.EOF = False '取得成功

        Exit Sub

    End Sub

    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The bookmark text joins three levels with backslashes, which ActiveReports treats as
        ' level separators: TENPO, then key, then product. Each detail row therefore sits under
        ' its TENPO and key in the bookmark tree. The text boxes already hold this row's values
        ' when Format runs. For TENPO 12, key caption 部門, key 5 and product 123, the text is
        ' (店舗：12) and the TENPO name label, then \(部門 :5) and the key name, then \(商品：123) and the
        ' product name.
        Detail.AddBookmark("(店舗：" & txtTENPO_KEY.Text & ")" & lblH_TENPO_NM.Text & "\(" & txtKEY_NM.Text.Trim & " :" & txtBUMON_KEY.Text & ")" & txtBUMON_KEY_NM.Text.Trim & "\(商品：" & txtSYOHN_CD.Text & ")" & txtSYOHN_NM.Text)
        ' Even counts get Gainsboro and odd counts stay plain. Because mint明細行 goes back to 0 after
        ' every key footer, the first, third and fifth rows of each key group are shaded.
        If mint明細行 Mod 2 = 0 Then
            Detail.BackColor = System.Drawing.Color.Gainsboro
        Else
            ' Detail is a single section object reused for every row, so odd rows must clear the
            ' colour set on the row before. Nothing here gives the empty Color, which leaves the
            ' row unshaded.
            Detail.BackColor = Nothing
        End If

        ' The count goes up after the colour is chosen, so the row that sees mint明細行 = 0 is the first
        ' one after a reset.
        mint明細行 = mint明細行 + 1
    End Sub


    ''' <summary>
    ''' Returns the month number, 1 to 12, of dtmDate moved by intMonth months. subヘッダー項目設定処理 calls
    ''' it with -12 to -1 to label the month columns. AddMonths keeps the day where it can and
    ''' otherwise moves it back to the month's last day, so day 31 moved into a 30-day month lands
    ''' on day 30 and the month is still right.
    ''' </summary>
    Private Function fnc月取得(ByVal dtmDate As Date, ByVal intMonth As Integer) As Integer

        ' Datetime型変数
        Dim dtDateTime As Date = dtmDate.AddMonths(intMonth)

        ' The month is cut from the Date's default string, which Option Strict Off produces
        ' implicitly using the current culture. With slashes removed, characters 5 and 6 are the
        ' month only when that string starts with a four-digit year and a two-digit month, as in
        ' yyyy/MM/dd. CInt then turns 03 into 3.
        Dim intMonthNow As Integer

        '月を取得
        intMonthNow = CInt(Mid(Replace(dtDateTime, "/", ""), 5, 2))

        Return intMonthNow

    End Function

    ''' <summary>
    ''' This runs when a key group footer is formatted, after the group's last detail row. The reset
    ''' makes the first row of the next group see mint明細行 = 0 and be shaded again.
    ''' </summary>
    Private Sub GrpFBUMON_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpFBUMON.Format
        mint明細行 = 0
    End Sub

    ''' <summary>
    ''' Writes the GrpHead column headings from gudt帳票ヘッダー項目Data(1) and the radio caption into
    ''' lbl11. DataInitialize calls it after the search conditions have been written.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()
        Dim intI As Integer

        ' lblH1 to lblH12 each get a month number followed by the stored heading text, with lblH1
        ' using the month 12 months before the From date and lblH12 the month 1 before. With a
        ' From date in April, lblH1 starts with 4 (April a year earlier) and lblH12 with 3. The
        ' From text is parsed with CDate on every line, so it must be a valid date when the report
        ' initializes.
        intI = 1

        '画面から前12ヶ月
        lblH1.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -12) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm1
        lblH2.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -11) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2
        lblH3.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -10) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm3
        lblH4.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -9) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm4
        lblH5.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -8) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm5
        lblH6.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -7) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm6
        lblH7.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -6) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm7
        lblH8.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -5) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm8
        lblH9.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -4) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm9
        lblH10.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -3) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm10
        lblH11.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -2) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm11
        lblH12.Text = fnc月取得(CDate(gFrmプリント範囲.txt日付From.Text), -1) & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm12
        ' lblH13 to lblH30 take their headings unchanged, with no month prefix.
        lblH13.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm13
        lblH14.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm14
        lblH15.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm15
        lblH16.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm16
        lblH17.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm17
        lblH18.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm18
        lblH19.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm19
        lblH20.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm20
        lblH21.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm21
        lblH22.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm22
        lblH23.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm23
        lblH24.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm24
        lblH25.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm25
        lblH26.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm26
        lblH27.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm27
        lblH28.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm28
        lblH29.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm29
        lblH30.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm30

        'ラジオボタン
        'ラジオボタン項目にフラッグを立ててる
        intI = 1
        ' lbl11 changes only when the first radio entry's flag is 1. Otherwise it keeps its layout
        ' text and visibility.
        If gudtラジオボックス項目Data(intI).mintFlag = 1 Then  'intI 1=>ラジオボタン

            lbl11.Visible = True

            ' gintRbnFlag1 picks which of the eight option names follows the group name, joined by
            ' two spaces. A value outside 1 to 8 leaves lbl11 visible but with its layout text.
            ' FetchData acts only on the values 1 to 4.
            Select Case gintRbnFlag1
                Case 1
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm1
                Case 2
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm2
                Case 3
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm3
                Case 4
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm4
                Case 5
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm5
                Case 6
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm6
                Case 7
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm7
                Case 8
                    lbl11.Text = gudtラジオボックス項目Data(intI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intI).mstrchkNm8
            End Select
        End If
    End Sub

    Private Sub sub検索条件設定処理()
        ' Collects the printable search conditions into a table, orders them by POSY, places them
        ' into the lbl1 to lbl10 slots in that order, and then writes lbl11.
        Dim i As Integer
        Dim intmax As Integer
        Dim dtbTitle As DataTable
        Dim dtbTitle_New As New DataTable
        Dim strSort As String = " POSY "
        Call subdtbTitle_New_Set(dtbTitle_New)
        ' intmax starts at -1, and Sub検索条件格納 adds one for each row it appends, so it ends as the
        ' highest row index. Three rows leave it at 2. No rows leave it at -1, and the placement
        ' loop then does nothing.
        intmax = -1
        Call Sub検索条件格納(dtbTitle_New, intmax)
        Dim dvTitle As DataView = dtbTitle_New.DefaultView
        ' Clone copies the columns but no rows, so the sorted rows can be imported into an empty
        ' table of the same shape.
        dtbTitle = dtbTitle_New.Clone()
        ' The DataView sorts ascending by POSY. Importing its rows in view order gives a table
        ' whose row indexes follow POSY, which Sub検索条件設定 depends on. Rows with POSY 30, 10 and 20
        ' become indexes 0, 1 and 2 holding 10, 20 and 30.
        dvTitle.Sort = strSort
        Dim drvTitle As DataRowView
        For Each drvTitle In dvTitle
            dtbTitle.ImportRow(drvTitle.Row)
        Next
        ' The unsorted table is emptied and replaced by the sorted copy before placement.
        dtbTitle_New.Clear()
        dtbTitle_New = dtbTitle
        Sub検索条件設定(dtbTitle_New, intmax)
        dtbTitle_New = Nothing
        'ラジオボタン
        'ラジオボタン項目にフラッグを立ててる
        i = 1
        ' Same lbl11 rule as at the end of subヘッダー項目設定処理, which runs afterwards and writes the
        ' label again.
        If gudtラジオボックス項目Data(i).mintFlag = 1 Then  'intI 1=>ラジオボタン

            lbl11.Visible = True

            Select Case gintRbnFlag1
                Case 1
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm1
                Case 2
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm2
                Case 3
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm3
                Case 4
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm4
                Case 5
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm5
                Case 6
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm6
                Case 7
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm7
                Case 8
                    lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm8
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Gives the condition table its five columns. The defaults matter: a row that never sets TO or
    ''' TOFLAG gets an empty string and 0, and TOFLAG 0 keeps that slot's range part unshown.
    ''' </summary>
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)
        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", GetType(String))
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        dtbtitle.Columns.Add("FROM", GetType(String))
        ' The column is named To, while rows are written as TO. DataColumnCollection lookup by
        ' name falls back to a case-insensitive match, so both refer to this column as long as no
        ' other column differs from it only by case.
        dtbtitle.Columns.Add("To", GetType(String))
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))

        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0
    End Sub
    ''' <summary>
    ''' Appends one row for each search item that should print, reading flags, names and POSY from
    ''' gFrmプリント範囲.gudt項目Data and the From/To text from that form's text boxes. It counts the
    ''' appended rows in intJ, which is passed by reference. Each row's NAME is the item name with
    ''' every * removed.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim i As Integer
        Dim dtrTitle As DataRow

        ' Items 1 to 15 are visited, so gudt項目Data must hold entries up to index 15.
        For i = 1 To 15
            With gFrmプリント範囲
                Select Case (i)
                    Case 1
                        ' Item 1 prints when its flag is 1 or when gintIni処理店舗 is anything other
                        ' than C_店全. The To part is written only when gintIni処理店舗 is C_店全.
                        ' Otherwise the defaults leave TOFLAG at 0, so only the From text shows.
                        If .gudt項目Data(i).mintFlag = 1 _
                        Or gintIni処理店舗 <> C_店全 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt店舗From.Text
                            If gintIni処理店舗 = C_店全 Then
                                dtrTitle.Item("TO") = gFrmプリント範囲.txt店舗To.Text
                                dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            End If

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        ' Flags 10 and 11 add a row whose From reads 自由選択, with no range. For item
                        ' 1 this row can come on top of the one above, since that row also prints
                        ' whenever gintIni処理店舗 is not C_店全, giving two rows with the same POSY.
                        If .gudt項目Data(i).mintFlag = 10 _
                        Or .gudt項目Data(i).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 2
                        ' Item 2 is chosen by whether the form's lbl年月 label is visible, not by
                        ' its flag.
                        If gFrmプリント範囲.lbl年月.Visible = True Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 3
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' The date row shows its To part only when the form's txt日付To is
                            ' visible, and then TOFLAG is forced to 1 instead of being taken from
                            ' mintToTxtFlag.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                dtrTitle.Item("TO") = gFrmプリント範囲.txt日付To.Text
                                dtrTitle.Item("TOFLAG") = 1
                            End If
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 4
                        ' Items 4 to 15 follow one pattern: flag 1 appends a row with the item's
                        ' From/To text and its mintToTxtFlag as TOFLAG. Items 6, 7 and 8 also take
                        ' the 自由選択 row for flags 10 and 11.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt大分類To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 5
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt分類From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt分類To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 6
                        ' An item's flag holds a single value, so for items 6, 7 and 8 at most one
                        ' of the two branches adds a row.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt部門From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt部門To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(i).mintFlag = 10 _
                        Or .gudt項目Data(i).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 7
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(i).mintFlag = 10 _
                        Or .gudt項目Data(i).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 8
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(i).mintFlag = 10 _
                        Or .gudt項目Data(i).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 9
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt商品From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt商品To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 10
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt得意先To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 11
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt担当者To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 12
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 13
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt委託From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt委託To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 14
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 15
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtレジTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 16
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt品番From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt品番To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 17
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 18
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 19
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt季節From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt季節To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(i).mintFlag = 10 _
                        Or .gudt項目Data(i).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 20
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 21
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日２To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 22
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日３To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 23
                        If .gudt項目Data(i).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow
                            dtrTitle.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日４To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                End Select
            End With
        Next
    End Sub

    ''' <summary>
    ''' Places sorted condition rows 0 to intmax into the ten label slots, with row i going to slot
    ''' i+1 (row 0 fills lbl1, lbl1From, lbl1Kara and lbl1To). It only makes labels visible and sets
    ''' their text, never hides them, so slots with no row keep the visibility the layout gives
    ''' them.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, _
                           ByVal intmax As Integer)
        Dim i As Integer
        Dim dtrTitle As DataRow

        ' intmax must not exceed the table's last index, because Rows(i) is read before the
        ' Select. Rows past index 9 are read but match no case, so at most ten conditions print.
        For i = 0 To intmax
            dtrTitle = dtbTitle.Rows(i)
            Select Case (i)
                Case 0
                    ' TOFLAG 1 shows the separator lblNKara and the To text. Any other value
                    ' leaves both as laid out, so TO appears only when TOFLAG is 1.
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl1Kara.Visible = True
                        lbl1To.Visible = True
                        lbl1To.Text = dtrTitle.Item("TO")
                    End If
                    ' The name and From labels are shown for every placed row, whatever its
                    ' TOFLAG.
                    lbl1.Visible = True
                    lbl1From.Visible = True
                    lbl1.Text = dtrTitle.Item("NAME")
                    lbl1From.Text = dtrTitle.Item("FROM")

                Case 1
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl2Kara.Visible = True
                        lbl2To.Visible = True
                        lbl2To.Text = dtrTitle.Item("TO")
                    End If
                    lbl2.Visible = True
                    lbl2From.Visible = True
                    lbl2.Text = dtrTitle.Item("NAME")
                    lbl2From.Text = dtrTitle.Item("FROM")

                Case 2
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl3Kara.Visible = True
                        lbl3To.Visible = True
                        lbl3To.Text = dtrTitle.Item("TO")
                    End If
                    lbl3.Visible = True
                    lbl3From.Visible = True
                    lbl3.Text = dtrTitle.Item("NAME")
                    lbl3From.Text = dtrTitle.Item("FROM")

                Case 3
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl4Kara.Visible = True
                        lbl4To.Visible = True
                        lbl4To.Text = dtrTitle.Item("TO")
                    End If
                    lbl4.Visible = True
                    lbl4From.Visible = True
                    lbl4.Text = dtrTitle.Item("NAME")
                    lbl4From.Text = dtrTitle.Item("FROM")

                Case 4
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl5Kara.Visible = True
                        lbl5To.Visible = True
                        lbl5To.Text = dtrTitle.Item("TO")
                    End If
                    lbl5.Visible = True
                    lbl5From.Visible = True
                    lbl5.Text = dtrTitle.Item("NAME")
                    lbl5From.Text = dtrTitle.Item("FROM")

                Case 5
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl6Kara.Visible = True
                        lbl6To.Visible = True
                        lbl6To.Text = dtrTitle.Item("TO")
                    End If
                    lbl6.Visible = True
                    lbl6From.Visible = True
                    lbl6.Text = dtrTitle.Item("NAME")
                    lbl6From.Text = dtrTitle.Item("FROM")

                Case 6
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl7Kara.Visible = True
                        lbl7To.Visible = True
                        lbl7To.Text = dtrTitle.Item("TO")
                    End If
                    lbl7.Visible = True
                    lbl7From.Visible = True
                    lbl7.Text = dtrTitle.Item("NAME")
                    lbl7From.Text = dtrTitle.Item("FROM")

                Case 7
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl8Kara.Visible = True
                        lbl8To.Visible = True
                        lbl8To.Text = dtrTitle.Item("TO")
                    End If
                    lbl8.Visible = True
                    lbl8From.Visible = True
                    lbl8.Text = dtrTitle.Item("NAME")
                    lbl8From.Text = dtrTitle.Item("FROM")

                Case 8
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl9Kara.Visible = True
                        lbl9To.Visible = True
                        lbl9To.Text = dtrTitle.Item("TO")
                    End If
                    lbl9.Visible = True
                    lbl9From.Visible = True
                    lbl9.Text = dtrTitle.Item("NAME")
                    lbl9From.Text = dtrTitle.Item("FROM")

                ' The tenth slot is the last. Another slot would need both new controls, bound by
                ' index in InitializeReport, and a new case here.
                Case 9
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        lbl10Kara.Visible = True
                        lbl10To.Visible = True
                        lbl10To.Text = dtrTitle.Item("TO")
                    End If
                    lbl10.Visible = True
                    lbl10From.Visible = True
                    lbl10.Text = dtrTitle.Item("NAME")
                    lbl10From.Text = dtrTitle.Item("FROM")
            End Select
        Next
    End Sub
End Class
