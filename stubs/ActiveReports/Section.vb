' 代替品（スタンドイン）: 市販の帳票エンジンの代わり。セクション（ページヘッダー、グループヘッダー、明細、
' グループフッター、ページフッター）とコントロール（ラベル、テキスト、線）。RptMT2323_Out が使う所だけ。
Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' テキストの集計の範囲。ページ番号のテキストでは All がそのページまでの番号、None が総ページ数。
    ''' </summary>
    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    ''' <summary>
    ''' セクション。レイアウトの要素名で種類が決まり、高さはインチ。
    ''' </summary>
    Public MustInherit Class Section
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

        Public Property Name As String
        Public Property Height As Single
        Public Property BackColor As Color
        Public ReadOnly Property Controls As New List(Of ReportControl)
        Private mRpt As ActiveReport

        ''' <summary>
        ''' しおりを文書に記録する（\ で階層を区切る）。
        ''' </summary>
        Public Sub AddBookmark(ByVal strText As String)
            ' Bookmarks are only added to a list here. Neither this viewer nor the PDF export
            ' shows them, unlike the library, where they form the document's table of contents.
            mRpt.Document.Bookmarks.Add(strText)
        End Sub

        ''' <summary>
        ''' セクション要素から作る。groupheader の group は改グループに使うフィールド、repeat="1" は
        ''' 各ページの先頭に繰り返す、newpage="1" はグループごとに改ページする。
        ''' </summary>
        Friend Shared Function Load(ByVal xmlSec As Xml.XmlElement, ByVal sngSize As Single, ByVal rpt As ActiveReport) As Section
            Dim sec As Section
            Select Case xmlSec.Name
                Case "pageheader" : sec = New PageHeader
                Case "groupheader" : sec = New GroupHeader With {.GroupField = xmlSec.GetAttribute("group"), .Repeat = xmlSec.GetAttribute("repeat") = "1", .NewPage = xmlSec.GetAttribute("newpage") = "1"}
                Case "detail" : sec = New Detail
                Case "groupfooter" : sec = New GroupFooter
                Case Else : sec = New PageFooter
            End Select
            sec.Name = xmlSec.GetAttribute("name")
            sec.Height = Val(xmlSec.GetAttribute("height"))
            sec.mRpt = rpt
            For Each xmlCtl As Xml.XmlElement In xmlSec.SelectNodes("*")
                sec.Controls.Add(ReportControl.Load(xmlCtl, sngSize))
            Next
            Return sec
        End Function

        Friend Overridable Sub subFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

        Friend Sub subBind(ByVal objFields As FieldCollection)
            For Each ctl In Controls
                ctl.subBind(objFields)
            Next
        End Sub

        ''' <summary>
        ''' 背景色と見えるコントロールを、ページの（sngX, sngY）を原点として記録する。
        ''' </summary>
        Friend Sub subDraw(ByVal pg As Document.Page, ByVal sngX As Single, ByVal sngY As Single)
            If Not BackColor.IsEmpty Then pg.Items.Add(New Document.PageItem With {.X = sngX, .Y = sngY, .W = mRpt.Document.Width - sngX * 2, .H = Height, .Fill = BackColor})
            For Each ctl In Controls
                If ctl.Visible Then pg.Items.Add(ctl.fncItem(sngX, sngY))
            Next
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class GroupHeader
        Inherits Section
        Friend GroupField As String
        Friend Repeat As Boolean
        Friend NewPage As Boolean
        Friend mstrValue As String                   '今のグループの値
        Friend mblnOpen As Boolean                   '一度置かれたか
    End Class

    Public Class Detail
        Inherits Section
    End Class

    ''' <summary>
    ''' グループフッター。sum のあるテキストは、グループの明細のフィールド値（"1,234" のような書式付きの
    ''' 数字）を足し、Format の前にその書式で入れ、0 に戻す。
    ''' </summary>
    Public Class GroupFooter
        Inherits Section

        Friend Sub subAdd(ByVal objFields As FieldCollection)
            For Each ctl In Controls
                If TypeOf ctl Is TextBox AndAlso CType(ctl, TextBox).mstrSum <> "" Then
                    CType(ctl, TextBox).mdecSum += Decimal.Parse(CStr(objFields(ctl.DataField).Value), Globalization.NumberStyles.Number)
                End If
            Next
        End Sub

        Friend Overrides Sub subFormat()
            For Each ctl In Controls
                If TypeOf ctl Is TextBox AndAlso CType(ctl, TextBox).mstrSum <> "" Then
                    ctl.Text = Strings.Format(CType(ctl, TextBox).mdecSum, CType(ctl, TextBox).mstrSum)
                    CType(ctl, TextBox).mdecSum = 0
                End If
            Next
            MyBase.subFormat()
        End Sub
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    ''' <summary>
    ''' コントロール。位置と大きさはセクション内のインチ（box="左 上 幅 高さ"）。
    ''' </summary>
    Public MustInherit Class ReportControl
        Public Property Left As Single
        Public Property Text As String
        Public Property DataField As String
        Public Property Visible As Boolean
        Friend msngTop As Single
        Friend msngWidth As Single
        Friend msngHeight As Single
        Friend msngSize As Single
        Friend mblnBold As Boolean
        Friend mAlign As StringAlignment

        ''' <summary>
        ''' コントロール要素（label text line）から作る。属性: box text field hidden size bold
        ''' align（left center right）、text だけ sum（合計の書式）page running（SummaryRunning）。
        ''' </summary>
        Friend Shared Function Load(ByVal x As Xml.XmlElement, ByVal sngSize As Single) As ReportControl
            Dim ctl As ReportControl
            Select Case x.Name
                Case "label" : ctl = New Label
                Case "text" : ctl = New TextBox With {.mstrSum = x.GetAttribute("sum"), .mblnPage = x.GetAttribute("page") = "1"}
                Case Else : ctl = New Line
            End Select
            If x.HasAttribute("running") Then CType(ctl, TextBox).SummaryRunning = [Enum].Parse(GetType(SummaryRunning), x.GetAttribute("running"))
            Dim strBox() As String = Split(x.GetAttribute("box"))
            With ctl
                .Left = Val(strBox(0))
                .msngTop = Val(strBox(1))
                .msngWidth = Val(strBox(2))
                .msngHeight = Val(strBox(3))
                .Text = x.GetAttribute("text")
                .DataField = x.GetAttribute("field")
                .Visible = x.GetAttribute("hidden") <> "1"
                .msngSize = If(x.HasAttribute("size"), Val(x.GetAttribute("size")), sngSize)
                .mblnBold = x.GetAttribute("bold") = "1"
                .mAlign = If(x.GetAttribute("align") = "right", StringAlignment.Far, If(x.GetAttribute("align") = "center", StringAlignment.Center, StringAlignment.Near))
            End With
            Return ctl
        End Function

        Friend Overridable Sub subBind(ByVal objFields As FieldCollection)
            If DataField <> "" Then Text = CStr(objFields(DataField).Value)
        End Sub

        Friend Overridable Function fncItem(ByVal sngX As Single, ByVal sngY As Single) As Document.PageItem
            Return New Document.PageItem With {.X = sngX + Left, .Y = sngY + msngTop, .W = msngWidth, .H = msngHeight, .Text = Text, .Size = msngSize, .Bold = mblnBold, .Align = mAlign}
        End Function
    End Class

    Public Class Label
        Inherits ReportControl
    End Class

    Public Class TextBox
        Inherits ReportControl
        Public Property SummaryRunning As SummaryRunning
        Friend mstrSum As String                     'グループ合計の書式（空なら合計しない）
        Friend mdecSum As Decimal
        Friend mblnPage As Boolean                   'ページ番号を入れる

        Friend Overrides Sub subBind(ByVal objFields As FieldCollection)
            If mstrSum = "" Then MyBase.subBind(objFields)
        End Sub

        Friend Overrides Function fncItem(ByVal sngX As Single, ByVal sngY As Single) As Document.PageItem
            fncItem = MyBase.fncItem(sngX, sngY)
            If mblnPage Then fncItem.PageNo = SummaryRunning
        End Function
    End Class

    ''' <summary>
    ''' 線。box の（左, 上）から（左+幅, 上+高さ）まで。
    ''' </summary>
    Public Class Line
        Inherits ReportControl

        Friend Overrides Function fncItem(ByVal sngX As Single, ByVal sngY As Single) As Document.PageItem
            fncItem = MyBase.fncItem(sngX, sngY)
            fncItem.IsLine = True
        End Function
    End Class

End Namespace
