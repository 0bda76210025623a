' 代替品（スタンドイン）: 市販の帳票エンジンの出来上がった文書の代わり。ページに記録された文字と線を
' 日本語フォントで画像にし、ビューア（ページ送りで見る）、PDF 書出し（PDFsharp でページ画像を貼る）、
' 印刷を持つ。プリンターはないので、印刷はページを PNG にしてプログラムのフォルダの PRINT（プリンター名が
' あればその下のフォルダ）に書き、何ページをどこへ出したかを 1 行コンソールに出す。
Namespace DataDynamics.ActiveReports.Document

    Public Class Document
        Private Const C_DPI As Integer = 150           '画像の解像度

        Friend Width As Single                         '用紙（インチ）
        Friend Height As Single
        Friend FontName As String
        Public ReadOnly Property Pages As New List(Of Page)
        Friend ReadOnly Bookmarks As New List(Of String)

        ''' <summary>
        ''' ページ intI の画像を作る。
        ''' </summary>
        Friend Function RenderPage(ByVal intI As Integer) As Bitmap
            Dim bmp As New Bitmap(CInt(Width * C_DPI), CInt(Height * C_DPI))
            bmp.SetResolution(C_DPI, C_DPI)
            Using g As Graphics = Graphics.FromImage(bmp), pen As New Pen(Color.Black, 1), sf As New StringFormat(StringFormatFlags.NoWrap)
                g.Clear(Color.White)
                sf.LineAlignment = StringAlignment.Center
                For Each itm In Pages(intI).Items
                    Dim rc As New RectangleF(itm.X * C_DPI, itm.Y * C_DPI, itm.W * C_DPI, itm.H * C_DPI)
                    If Not itm.Fill.IsEmpty Then
                        Using br As New SolidBrush(itm.Fill)
                            g.FillRectangle(br, rc)
                        End Using
                    ElseIf itm.IsLine Then
                        g.DrawLine(pen, rc.Left, rc.Top, rc.Right, rc.Bottom)
                    ElseIf itm.Text <> "" Then
                        Using fnt As New Font(FontName, itm.Size * C_DPI / 72, If(itm.Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Pixel)
                            sf.Alignment = itm.Align
                            g.DrawString(itm.Text, fnt, Brushes.Black, rc, sf)
                        End Using
                    End If
                Next
            End Using
            Return bmp
        End Function

        ''' <summary>
        ''' 印刷の代わり: ページを PNG で StartupPath\PRINT[\プリンター名] に書く。
        ''' </summary>
        Public Sub Print(ByVal strPrinter As String)
            Dim strDir As String = IO.Path.Combine(Application.StartupPath, "PRINT", strPrinter & "")
            Dim strJob As String = Now.ToString("yyyyMMddHHmmss")
            IO.Directory.CreateDirectory(strDir)
            For intI As Integer = 0 To Pages.Count - 1
                Using bmp As Bitmap = RenderPage(intI)
                    bmp.Save(IO.Path.Combine(strDir, strJob & "_" & Format(intI + 1, "000") & ".png"), Imaging.ImageFormat.Png)
                End Using
            Next
            Console.WriteLine("PRINT: " & Pages.Count & " page(s) -> " & strDir)
        End Sub

        ''' <summary>
        ''' ページ画像を JPEG にして 1 ページずつ貼った PDF を書く。
        ''' </summary>
        Public Sub ExportPdf(ByVal strFile As String)
            Using pdf As New PdfSharp.Pdf.PdfDocument
                For intI As Integer = 0 To Pages.Count - 1
                    Dim pg As PdfSharp.Pdf.PdfPage = pdf.AddPage()
                    pg.Width = PdfSharp.Drawing.XUnit.FromInch(Width)
                    pg.Height = PdfSharp.Drawing.XUnit.FromInch(Height)
                    Using bmp As Bitmap = RenderPage(intI), ms As New IO.MemoryStream, xg = PdfSharp.Drawing.XGraphics.FromPdfPage(pg)
                        ' Each page goes into the PDF as a JPEG picture, so its text cannot be
                        ' selected or searched. The library's PDF export writes the text itself.
                        bmp.Save(ms, Imaging.ImageFormat.Jpeg)
                        xg.DrawImage(PdfSharp.Drawing.XImage.FromStream(ms), 0, 0, pg.Width, pg.Height)
                    End Using
                Next
                pdf.Save(strFile)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' 1 ページ分の記録（位置はインチ）。
    ''' </summary>
    Public Class Page
        Public ReadOnly Property Items As New List(Of PageItem)
    End Class

    ''' <summary>
    ''' ページ上の文字、線（IsLine）、塗り（Fill）のどれか 1 つ。PageNo が 0 以上ならページ番号の欄。
    ''' </summary>
    Public Class PageItem
        Public Property X As Single
        Public Property Y As Single
        Friend W As Single
        Friend H As Single
        Public Property Text As String
        Friend Size As Single
        Friend Bold As Boolean
        Friend Align As StringAlignment
        Friend IsLine As Boolean
        Friend Fill As Color
        Friend PageNo As Integer = -1
    End Class

    ''' <summary>
    ''' ビューア: 上のボタンでページを送り、ページ画像をスクロールして見る。
    ''' </summary>
    Public Class PageViewer
        Inherits UserControl

        Private mDoc As Document
        Private mintPage As Integer
        Private mPic As New PictureBox With {.SizeMode = PictureBoxSizeMode.AutoSize}
        Private mLbl As New ToolStripLabel

        Public Sub New(ByVal doc As Document)
            Dim pnl As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
            Dim bar As New ToolStrip
            mDoc = doc
            bar.Items.Add("◀ 前頁", Nothing, Sub() subShow(mintPage - 1))
            bar.Items.Add("次頁 ▶", Nothing, Sub() subShow(mintPage + 1))
            bar.Items.Add(mLbl)
            pnl.Controls.Add(mPic)
            Controls.Add(pnl)
            Controls.Add(bar)
            subShow(0)
        End Sub

        Private Sub subShow(ByVal intPage As Integer)
            If intPage < 0 OrElse intPage >= mDoc.Pages.Count Then Exit Sub
            mintPage = intPage
            If mPic.Image IsNot Nothing Then mPic.Image.Dispose()
            mPic.Image = mDoc.RenderPage(intPage)
            mLbl.Text = (intPage + 1) & " / " & mDoc.Pages.Count
        End Sub
    End Class

End Namespace
