' 代替品（スタンドイン）: 市販の帳票エンジンの代わり。登録先から入手できないため、RptMT2323_Out が呼ぶ
' 部分だけを持つ。レイアウト（独自の簡単な XML）を読み、DataInitialize と FetchData を呼び、グループの
' 切替え・合計とページ分けをして、各ページの文字と線を Document に記録する。
Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' 帳票の基底クラス。LoadLayout でセクションとコントロールを作り、Run で全ページを組む。
    ''' </summary>
    Public Class ActiveReport

        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public ReadOnly Property Sections As New SectionCollection
        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Document As New Global.DataDynamics.ActiveReports.Document.Document

        Private msngMargin As Single                 '余白（インチ）
        Private msngY As Single                      '次のセクションを置く位置
        Private msngBottom As Single                 'ページフッターの上端
        Private mblnUsed As Boolean                  'このページに明細を置いたか
        Private mPage As Global.DataDynamics.ActiveReports.Document.Page

        ''' <summary>
        ''' FetchData の引数。EOF が True のまま戻るとデータの終わりとみなす。
        ''' </summary>
        Public Class FetchEventArgs
            Inherits EventArgs
            Public Property EOF As Boolean
        End Class

        ''' <summary>
        ''' 型のアセンブリに埋め込まれたレイアウトを読む。ルート要素が用紙（width height margin font
        ''' size）、その子が上から順のセクション、孫がコントロール。
        ''' </summary>
        Public Sub LoadLayout(ByVal t As Type, ByVal strName As String)
            Dim xmlDoc As New Xml.XmlDocument
            xmlDoc.Load(t.Assembly.GetManifestResourceStream(strName))
            With xmlDoc.DocumentElement
                Document.Width = Val(.GetAttribute("width"))
                Document.Height = Val(.GetAttribute("height"))
                Document.FontName = .GetAttribute("font")
                msngMargin = Val(.GetAttribute("margin"))
                For Each xmlSec As Xml.XmlElement In .SelectNodes("*")
                    Sections.Add(Section.Load(xmlSec, Val(.GetAttribute("size")), Me))
                Next
            End With
        End Sub

        ''' <summary>
        ''' DataInitialize を一度、FetchData を EOF まで呼び、グループの値が変わる所で内側からフッターを
        ''' 閉じてヘッダーを開き、明細を置く。最後にページ番号を入れる。
        ''' </summary>
        Public Sub Run()
            Dim lstHead As New List(Of GroupHeader)
            Dim lstFoot As New List(Of GroupFooter)
            Dim secDetail As Section = Nothing
            For Each sec As Section In Sections
                If TypeOf sec Is Detail Then secDetail = sec
                If TypeOf sec Is GroupHeader Then lstHead.Add(sec)
                If TypeOf sec Is GroupFooter Then lstFoot.Insert(0, sec)
            Next
            Dim e As New FetchEventArgs
            Dim blnFirst As Boolean = True
            Dim intLvl As Integer

            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Do
                e.EOF = True
                RaiseEvent FetchData(Me, e)
                ' 値の変わった一番外側のグループ（データの終わりでは全グループ）から内側を閉じる
                intLvl = 0
                Do While Not e.EOF AndAlso Not blnFirst AndAlso intLvl < lstHead.Count
                    If lstHead(intLvl).GroupField <> "" AndAlso lstHead(intLvl).mstrValue <> CStr(Fields(lstHead(intLvl).GroupField).Value) Then Exit Do
                    intLvl += 1
                Loop
                If Not blnFirst Then
                    For intI As Integer = lstHead.Count - 1 To intLvl Step -1
                        subPut(lstFoot(intI))
                    Next
                End If
                If e.EOF Then Exit Do

                For Each sec As Section In Sections
                    sec.subBind(Fields)
                Next
                For intI As Integer = intLvl To lstHead.Count - 1
                    If lstHead(intI).GroupField <> "" Then lstHead(intI).mstrValue = CStr(Fields(lstHead(intI).GroupField).Value)
                    subPut(lstHead(intI))
                Next
                subPut(secDetail)
                For Each sec As GroupFooter In lstFoot
                    sec.subAdd(Fields)
                Next
                blnFirst = False
            Loop
            If mPage Is Nothing Then subNewPage()

            For Each pg In Document.Pages
                For Each itm In pg.Items
                    If itm.PageNo = SummaryRunning.All Then itm.Text = CStr(Document.Pages.IndexOf(pg) + 1)
                    If itm.PageNo = SummaryRunning.None Then itm.Text = CStr(Document.Pages.Count)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Format を起こしてからセクションを今のページに置く。入りきらなければ改ページする。
        ''' </summary>
        Private Sub subPut(ByVal sec As Section)
            sec.subFormat()
            If TypeOf sec Is GroupHeader AndAlso CType(sec, GroupHeader).NewPage AndAlso mblnUsed Then subNewPage()
            If sec.Height = 0 Then Exit Sub
            If mPage Is Nothing OrElse msngY + sec.Height > msngBottom Then subNewPage()
            sec.subDraw(mPage, msngMargin, msngY)
            msngY += sec.Height
            If TypeOf sec Is GroupHeader Then CType(sec, GroupHeader).mblnOpen = True
            If TypeOf sec Is Detail Then mblnUsed = True
        End Sub

        ''' <summary>
        ''' 新しいページを作り、ページフッター、ページヘッダー、開いている繰り返しヘッダーを置く。
        ''' </summary>
        Private Sub subNewPage()
            mPage = New Global.DataDynamics.ActiveReports.Document.Page
            Document.Pages.Add(mPage)
            mblnUsed = False
            msngY = msngMargin
            msngBottom = Document.Height - msngMargin
            For Each sec As Section In Sections
                If TypeOf sec Is PageFooter Then msngBottom -= sec.Height : sec.subDraw(mPage, msngMargin, msngBottom)
                If TypeOf sec Is PageHeader OrElse (TypeOf sec Is GroupHeader AndAlso CType(sec, GroupHeader).Repeat AndAlso CType(sec, GroupHeader).mblnOpen) Then
                    sec.subDraw(mPage, msngMargin, msngY)
                    msngY += sec.Height
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' FetchData が値を入れる非連結フィールド。
    ''' </summary>
    Public Class Field
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class FieldCollection
        Inherits Collections.ObjectModel.KeyedCollection(Of String, Field)
        Public Overloads Sub Add(ByVal strName As String)
            Add(New Field With {.Name = strName})
        End Sub
        Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
            Return item.Name
        End Function
    End Class

    Public Class SectionCollection
        Inherits Collections.ObjectModel.KeyedCollection(Of String, Section)
        Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
            Return item.Name
        End Function
    End Class

End Namespace
