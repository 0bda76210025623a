'プリント範囲画面のヘッダー：タイトル・名称・バージョン・店舗・端末・担当者・プリンター
Namespace Frmプリント範囲

    Public Class cntHeader
        Inherits System.Windows.Forms.UserControl

#Region "　宣言　"

        '表示内容 0:タイトル 1:名称 2:バージョン 3,4:店舗 5,6:端末 7,8:担当者 11:プリンター
        Public mcntHP_NAME(11) As String

        ''' <summary>
        ''' One label per slot of mcntHP_NAME, at the same index. The labels are created once in
        ''' New, and only their Text changes after that.
        ''' </summary>
        Private mlblHP(11) As System.Windows.Forms.Label

#End Region

#Region "　初期化　"

        Public Sub New()
            ' Parallel position tables indexed by slot. Slot 0 (the title) sits at x=300, y=28 and
            ' is 440 wide. Slots 3 to 11 share the row at y=72. Every label is 20 high until slot
            ' 0 is made 36 high below.
            Dim intX() As Integer = {300, 10, 860, 10, 80, 150, 220, 290, 350, 420, 490, 640}
            Dim intY() As Integer = {28, 6, 6, 72, 72, 72, 72, 72, 72, 72, 72, 72}
            Dim intW() As Integer = {440, 400, 170, 70, 60, 70, 60, 60, 60, 60, 60, 390}
            Dim intI As Integer

            Me.Size = New System.Drawing.Size(1040, 100)
            Me.BackColor = System.Drawing.Color.LightSteelBlue
            For intI = 0 To 11
                mlblHP(intI) = New System.Windows.Forms.Label
                With mlblHP(intI)
                    .SetBounds(intX(intI), intY(intI), intW(intI), 20)
                    .ForeColor = System.Drawing.Color.Black
                End With
                Me.Controls.Add(mlblHP(intI))
            Next
            With mlblHP(0)
                .Height = 36
                .Font = New System.Drawing.Font(Me.Font.FontFamily, 16, System.Drawing.FontStyle.Bold)
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            End With
            mlblHP(2).TextAlign = System.Drawing.ContentAlignment.TopRight
            mlblHP(11).TextAlign = System.Drawing.ContentAlignment.TopRight
            ' Only the names are cleared here. The labels keep empty text until mcntHP_Disp copies
            ' the array into them.
            Call mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            Dim intI As Integer
            For intI = 0 To 11
                mcntHP_NAME(intI) = ""
            Next
        End Sub

#End Region

#Region "　表示　"

        ''' <summary>
        ''' Setting mcntHP_NAME alone does not change the screen. Call this afterwards so each
        ''' label's Text takes the matching entry, e.g. slot 11 goes to the right-aligned label at
        ''' x=640.
        ''' </summary>
        Public Sub mcntHP_Disp()
            Dim intI As Integer
            For intI = 0 To 11
                mlblHP(intI).Text = mcntHP_NAME(intI)
            Next
        End Sub

#End Region

    End Class

End Namespace
