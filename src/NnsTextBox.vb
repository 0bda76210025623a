'入力項目用テキストボックス（プリント範囲画面の From/To 項目）
Namespace Global.NnsTextBox

    ''' <summary>
    ''' Adds no members, so it behaves exactly like the standard TextBox it inherits.
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox
    End Class

End Namespace
