'設定画面（Shift+F5）：開いて閉じるだけの画面
Public Class FrmMT2323_設定

#Region "　閉じる　"

    ''' <summary>
    ''' Closing the form is the only action on this screen, with nothing read or saved.
    ''' </summary>
    Private Sub btn閉じる_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

#End Region

End Class
