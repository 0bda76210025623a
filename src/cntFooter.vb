'プリント範囲画面のフッター：ファンクションキーボタン・メッセージ・進行状況バー
Namespace Frmプリント範囲

    ''' <summary>
    ''' Other code sets the public key arrays and then calls cntsubFP_Disp(1) to build the twelve
    ''' buttons. Clicks come back as key numbers through cntFP_Click.
    ''' </summary>
    Public Class cntFooter
        Inherits System.Windows.Forms.UserControl

#Region "　宣言　"

        'キーボタン押下（押されたキー番号 1–24）
        Public Event cntFP_Click(ByVal intKey As Integer)

        'キー定義 0–24（13–24 は Shift＋F1–F12）
        Public mcntFPintF_FUNC(24) As Boolean
        ''' <summary>
        ''' The button text is the L name and the B name joined by a space.
        ''' </summary>
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As System.Drawing.Color
        Public mcntFPcolFColor(24) As System.Drawing.Color
        Public mcntFPstrMsg As String
        ''' <summary>
        ''' The maximum and current values are indexed by C_最大 and C_現在.
        ''' </summary>
        Public mcntFPintPbar(1) As Integer              '0:最大 1:現在

        ''' <summary>
        ''' Entries 1–12 match the button positions. Entry 0 stays Nothing.
        ''' </summary>
        Private mbtnKey(12) As System.Windows.Forms.Button
        Private mlblMsg As New System.Windows.Forms.Label
        Private mpbrBar As New System.Windows.Forms.ProgressBar

#End Region

#Region "　初期化　"

        Public Sub New()
            Dim intI As Integer

            Me.Size = New System.Drawing.Size(1040, 80)
            Me.BackColor = System.Drawing.Color.LightSteelBlue
            With mlblMsg
                .SetBounds(10, 6, 700, 20)
                .BackColor = System.Drawing.Color.White
                .ForeColor = System.Drawing.Color.Black
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            End With
            mpbrBar.SetBounds(730, 6, 290, 20)
            Me.Controls.Add(mlblMsg)
            Me.Controls.Add(mpbrBar)
            For intI = 1 To 12
                mbtnKey(intI) = New System.Windows.Forms.Button
                With mbtnKey(intI)
                    ' Buttons are 82 apart with an extra 16 after every fourth. For example,
                    ' button 5 sits at 10 + 4*82 + 16 = 354.
                    .SetBounds(10 + (intI - 1) * 82 + ((intI - 1) \ 4) * 16, 32, 78, 40)
                    .TabStop = False
                    ' Hidden until subKey表示 assigns a key.
                    .Visible = False
                End With
                AddHandler mbtnKey(intI).Click, AddressOf btnKey_Click
                Me.Controls.Add(mbtnKey(intI))
            Next
            Call mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            Dim intI As Integer
            For intI = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = System.Drawing.SystemColors.Control
                mcntFPcolFColor(intI) = System.Drawing.SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(C_最大) = 0
            mcntFPintPbar(C_現在) = 0
        End Sub

#End Region

#Region "　表示　"

        '1:キーボタン 5:メッセージ 6:進行状況バー
        Public Sub cntsubFP_Disp(ByVal intType As Integer)
            ' Type values other than 1, 5 and 6 do nothing.
            Select Case intType
                Case 1
                    Call subKey表示()
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                    mlblMsg.Refresh()
                Case 6
                    With mpbrBar
                        ' Both values are clamped into range, because a ProgressBar throws when
                        ' Value falls outside its bounds. For example, a maximum of 100 and a
                        ' current value of 150 show 100, and a negative maximum becomes 0.
                        .Value = 0
                        .Maximum = Math.Max(mcntFPintPbar(C_最大), 0)
                        .Value = Math.Min(Math.Max(mcntFPintPbar(C_現在), 0), .Maximum)
                        .Refresh()
                    End With
            End Select
        End Sub

        'ボタン位置 n には F_FUNC が立っているキー n か、なければ Shift キー n+12 を表示する
        Private Sub subKey表示()
            Dim intI As Integer
            Dim intKey As Integer

            For intI = 1 To 12
                intKey = 0
                ' The unshifted key wins. For example, with key 3 off and key 15 on, button 3
                ' shows key 15.
                If mcntFPintF_FUNC(intI) Then
                    intKey = intI
                ElseIf mcntFPintF_FUNC(intI + 12) Then
                    intKey = intI + 12
                End If
                With mbtnKey(intI)
                    ' Tag 0 marks a button with no key.
                    .Tag = intKey
                    .Visible = (intKey > 0)
                    If intKey > 0 Then
                        .Text = mcntFPstrL_NAME(intKey) & " " & mcntFPstrB_NAME(intKey)
                        .BackColor = mcntFPcolBColor(intKey)
                        .ForeColor = mcntFPcolFColor(intKey)
                    End If
                End With
            Next
        End Sub

        'キーごとの使用可否をボタンへ反映する
        Public Sub cntsubFP_Enabled(ByVal blnFkey() As Boolean)
            Dim intI As Integer
            For intI = 1 To 12
                ' Tag is Nothing before subKey表示 runs, and CInt(Nothing) gives 0, so blnFkey(0) is
                ' read. The array must have at least 25 entries.
                mbtnKey(intI).Enabled = blnFkey(CInt(mbtnKey(intI).Tag))
            Next
        End Sub

#End Region

#Region "　キーボタン押下　"

        Private Sub btnKey_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Sends the key the button currently shows, which may be a Shift key from 13 to 24.
            RaiseEvent cntFP_Click(CInt(CType(sender, System.Windows.Forms.Button).Tag))
        End Sub

#End Region

    End Class

End Namespace
