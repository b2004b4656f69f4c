'************************************************************************
'   mFrmRptPrint  タグの表示・印字画面
'   キーを押すたびに作られるので、作る時には何もしない。表示された時に RptSK5112_Out を
'   実行し、gintPrintType 1 ならビューアに表示、2 なら gstrPrinterNm (空なら既定の
'   プリンター) へ印字して閉じる。
'************************************************************************
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    Public Viewer1 As New DataDynamics.ActiveReports.Viewer.Viewer
    Public mrptTag As RptSK5112_Out

    Public Sub New()
        Me.Text = "タグ表示"
        Me.ClientSize = New Size(360, 420)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.KeyPreview = True
        Viewer1.Dock = DockStyle.Fill
        Me.Controls.Add(Viewer1)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' The report is built and run each time the form is shown, after it becomes visible, so
        ' even the print-only case shows the window briefly before closing it.
        mrptTag = New RptSK5112_Out
        mrptTag.Run()
        ' Any value other than 2 goes to the viewer, not only 1.
        If gintPrintType = 2 Then
            mrptTag.Document.Print(gstrPrinterNm)
            Me.Close()
        Else
            Viewer1.Document = mrptTag.Document
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F1 Then Me.Close()
    End Sub

End Class
