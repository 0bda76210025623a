'帳票出力画面：集計後にモーダルで開き、商品仕入推移表を作って gintPrintType の方法で出す
'（1:表示 はビューアで閉じるまで見せる、2:即印字 と 3:ＰＤＦ は出力して自分で閉じる）
Public Class mFrmRptPrint

#Region "　帳票出力処理　"

    ''' <summary>
    ''' Runs once the form is visible. The report is built before the output kind is chosen, and a
    ''' gintPrintType outside 1 to 3 leaves the form open and empty.
    ''' </summary>
    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim objRpt As RptMT2323_Out

        objRpt = New RptMT2323_Out
        Call objRpt.Run()

        With objRpt.Document
            Select Case gintPrintType
                Case 1          '表示
                    ' The viewer fills the form, and the form stays open until the user closes it.
                    Me.Controls.Add(New DataDynamics.ActiveReports.Document.PageViewer(objRpt.Document) With {.Dock = DockStyle.Fill})
                Case 2          '即印字
                    Call .Print(gstrPrinterNm)
                    Me.Close()
                Case 3          'ＰＤＦ
                    Call .ExportPdf(gobjCommDB.mstrCSV_Write_File_Name)
                    Me.Close()
            End Select
        End With

    End Sub

#End Region

End Class
