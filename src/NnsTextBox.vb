'************************************************************************
'   NnsTextBox.NnsTextBox  共通テキストボックス
'   ONLY_NUM は数字のみ、NnsMaxByte は Shift_JIS のバイト数で長さを制限、
'   NnsSelAll は入った時に全選択、NnsNextFocus は Enter で次のコントロールへ。
'   その他の Nns* プロパティは設定された値を保持する。
'************************************************************************
Namespace Global.NnsTextBox

    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        Public Enum USE_MODE
            TEXT
            FREE
            ONLY_NUM
        End Enum

        Public Enum CHAR_MODE
            All_MODE
        End Enum

        '-- プロパティ ---------------------------------------------------
        Public Property NnsMode As USE_MODE = USE_MODE.FREE
        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.All_MODE
        ''' <summary>
        ''' 0 means no byte limit.
        ''' </summary>
        Public Property NnsMaxByte As Integer = 0
        Public Property NnsSelAll As Boolean = False
        Public Property NnsNextFocus As Boolean = False
        Public Property NnsDecimal As Integer = 0
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean = False
        Public Property NnsExitCheck As Boolean = False
        Public Property NnsFormat As String = ""
        Public Property NnsMaxValue As Decimal = 0
        Public Property NnsMinValue As Decimal = 0
        Public Property NnsMsg As String = ""
        Public Property NnsOnlyChar As String = ""
        Public Property Nnsﾏｲﾅｽ As Boolean = False

        Private Shared ReadOnly Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        '============================
        '   入力文字の制限
        '============================
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' Control characters such as Backspace always pass, so deleting is never blocked.
            If Not Char.IsControl(e.KeyChar) Then
                ' Checked before the byte limit. Char.IsDigit also accepts other Unicode decimal
                ' digits, such as full-width ones.
                If NnsMode = USE_MODE.ONLY_NUM AndAlso Not Char.IsDigit(e.KeyChar) Then
                    e.Handled = True
                ElseIf NnsMaxByte > 0 Then
                    ' The text as it would be after the key: selection removed, character added.
                    ' Only the byte count matters, so where the character goes does not.
                    Dim strNew As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength) & e.KeyChar
                    ' Counted in Shift_JIS bytes. With a limit of 5, "1234" accepts one more
                    ' half-width digit but not a two-byte full-width character.
                    If Shift_JIS.GetByteCount(strNew) > NnsMaxByte Then
                        e.Handled = True
                    End If
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        '============================
        '   Enter で次のコントロールへ
        '============================
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            ' The base call comes first, so a KeyDown handler that sets Handled stops the move.
            MyBase.OnKeyDown(e)
            If e.KeyCode = System.Windows.Forms.Keys.Enter AndAlso NnsNextFocus AndAlso Not e.Handled Then
                ' Suppressed so the Enter does not also reach KeyPress.
                e.SuppressKeyPress = True
                ' Shift+Enter moves backward. Only tab-stop controls are chosen, nested ones
                ' included, wrapping at the ends.
                Me.FindForm().SelectNextControl(Me, Not e.Shift, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then
                Me.SelectAll()
            End If
        End Sub

    End Class

End Namespace
