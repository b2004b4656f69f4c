'************************************************************************
'   cntFkeyPanel86.cntFkeyPanel86  ファンクションキーパネル
'   メッセージ行・プログレスバーと、12 個ずつ 2 段のキー (1–12, 13–24)。
'   有効なキーが押されると cntFkey_Down(キー番号) を上げる。
'************************************************************************
Namespace Global.cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits System.Windows.Forms.UserControl

        '-- 呼び元が設定する配列 (0 To 24) ---------------------------------
        Public mcntFPintF_FUNC(24) As Boolean
        ''' <summary>
        ''' Top and bottom lines of each key's caption, joined by a line break when drawn; index 0
        ''' is reset by mcntFP_Init but no key shows it.
        ''' </summary>
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPintPbar(1) As Integer      '(0):現在値 (1):最大値
        Public mcntFPstrMsg As String = ""

        ''' <summary>
        ''' Raised only through cntFkey_Down_Chk, so a handler never sees a disabled or out-of-range
        ''' key.
        ''' </summary>
        Public Event cntFkey_Down(ByVal e As Integer)

        Private mlblKey(24) As Label
        Private mlblMsg As New Label
        Private mpgbBar As New ProgressBar

        Public Sub New()
            Me.AutoScaleMode = AutoScaleMode.None
            ' Setting Size raises OnResize before the key labels exist, which is why OnResize
            ' checks mlblKey(24) first.
            Me.Size = New Size(796, 92)
            With mlblMsg
                .ForeColor = Color.Blue
                .TextAlign = ContentAlignment.MiddleLeft
            End With
            mpgbBar.Visible = False
            Me.Controls.Add(mpgbBar)
            Me.Controls.Add(mlblMsg)
            For intI As Integer = 1 To 24
                mlblKey(intI) = New Label
                With mlblKey(intI)
                    .BorderStyle = BorderStyle.Fixed3D
                    .TextAlign = ContentAlignment.MiddleCenter
                    ' Tag carries the key number, so one handler serves all 24 labels.
                    .Tag = intI
                    AddHandler .Click, AddressOf subKey_Click
                End With
                Me.Controls.Add(mlblKey(intI))
            Next
            mcntFP_Init()
            subLayout()
        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(CType(sender, Label).Tag))
        End Sub

        '============================
        '   初期化
        '============================
        Public Sub mcntFP_Init()
            ' Every key ends up disabled and blank; nothing on screen changes until cntsubFP_Disp
            ' is called.
            For intI As Integer = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = Color.LightGray
                mcntFPcolFColor(intI) = Color.Black
            Next
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            mcntFPstrMsg = ""
        End Sub

        '============================
        '   表示  1:キー 5:メッセージ 6:プログレスバー
        '============================
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            ' Callers change the public arrays first and then call this with the part to redraw;
            ' modes other than 1, 5 and 6 do nothing.
            Select Case intMode
                Case 1
                    For intI As Integer = 1 To 24
                        With mlblKey(intI)
                            .Text = mcntFPstrL_NAME(intI) & vbCrLf & mcntFPstrB_NAME(intI)
                            ' A disabled key ignores its configured colours and is greyed out, but
                            ' it still shows its caption.
                            If mcntFPintF_FUNC(intI) Then
                                .BackColor = mcntFPcolBColor(intI)
                                .ForeColor = mcntFPcolFColor(intI)
                            Else
                                .BackColor = SystemColors.Control
                                .ForeColor = SystemColors.GrayText
                            End If
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpgbBar.Visible = mcntFPintPbar(1) > 0
                    ' Maximum is kept at least 1, and Value is clamped to 0..Maximum before it is
                    ' set, so a current value of 150 against a maximum of 100 shows a full bar
                    ' instead of throwing ArgumentOutOfRangeException.
                    mpgbBar.Maximum = Math.Max(mcntFPintPbar(1), 1)
                    mpgbBar.Value = Math.Min(Math.Max(mcntFPintPbar(0), 0), mpgbBar.Maximum)
            End Select
        End Sub

        ''' <summary>
        ''' キー intKey が有効なら cntFkey_Down を上げる。
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            ' Public, so code other than the click handler can fire a key through the same enable
            ' check.
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If mlblKey(24) IsNot Nothing Then subLayout()
        End Sub

        Private Sub subLayout()
            ' With the default 796×92 size, each key slot is 796\12 = 66 wide (64 drawn), and rows
            ' are (92-22)\2 = 35 high, so keys 1–12 sit at top 22 and keys 13–24 at top 57, under
            ' a 20-pixel strip shared by the message and the bar.
            Dim intW As Integer = Me.Width \ 12
            Dim intH As Integer = (Me.Height - 22) \ 2
            mlblMsg.SetBounds(0, 0, Me.Width \ 2, 20)
            mpgbBar.SetBounds(Me.Width \ 2, 2, Me.Width \ 2 - 4, 16)
            For intI As Integer = 1 To 24
                mlblKey(intI).SetBounds(((intI - 1) Mod 12) * intW, 22 + ((intI - 1) \ 12) * intH, intW - 2, intH - 2)
            Next
        End Sub

    End Class

End Namespace
