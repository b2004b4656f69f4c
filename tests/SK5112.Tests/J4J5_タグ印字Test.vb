Imports Frmプリント範囲

'************************************************************************
'   J4 タグ表示 (F5) と J5 即印字 (F6)
'************************************************************************
Public Class J4J5_タグ印字Test

    Public Sub New()
        subDB準備()
    End Sub

    ''' <summary>
    ''' Checks that the viewer shows the report's own document, then maps each control on page 0 by
    ''' name to its text.
    ''' </summary>
    Private Function fncタグ(ByVal dlg As Form) As Dictionary(Of String, String)
        Dim prt As SK5112.mFrmRptPrint = CType(dlg, SK5112.mFrmRptPrint)
        Assert.Same(prt.mrptTag.Document, prt.Viewer1.Document)
        Return prt.mrptTag.Document.Pages(0).ToDictionary(Function(c) c.Name, Function(c) c.Text)
    End Function

    <Fact>
    Public Sub F5で引いた商品のタグを表示する()
        Dim tag1 As Dictionary(Of String, String) = Nothing, tag2 As Dictionary(Of String, String) = Nothing
        sub起動(Sub(frm)
                  sub商品入力(frm, "123456")
                  subダイアログ応答(Sub(dlg) tag1 = fncタグ(dlg))
                  frm.CntFP.cntFkey_Down_Chk(5)
                  ' F3 clears the first product before 555 is read for the second tag.
                  frm.CntFP.cntFkey_Down_Chk(3)
                  sub商品入力(frm, "555")
                  subダイアログ応答(Sub(dlg) tag2 = fncタグ(dlg))
                  frm.CntFP.cntFkey_Down_Chk(5)
              End Sub)
        Assert.Equal("オックスフォードシャツ", tag1("lblNM"))
        Assert.Equal("ホワイト|M|シャツ|101|カイ|春夏|20260301|定番|A-100",
                     String.Join("|", {"lblCOLOR", "lblSIZE", "lblbumon", "lblmaker", "lblitak", "lblkisetu", "lblssdate", "lblhinkubn", "lblhinban"}.Select(Function(s) tag1(s))))
        ' The 6-digit code 123456 is padded with zeros to 13 digits for the barcode.
        Assert.Equal("0000000123456", tag1("barCD"))
        Assert.Equal("123456", tag1("lblCD"))
        ' Both prices carry a leading backslash character and thousands separators, from the
        ' seeded values 1980 and 1800.
        Assert.Equal("\1,980", tag1("lblUkins"))
        Assert.Equal("\1,800", tag1("lblukin"))
        ' 100000 未満のコードはバーコードにしない
        Assert.Equal("", tag2("barCD"))
        Assert.Equal("555", tag2("lblCD"))
        Assert.Equal("イ", tag2("lblitak"))
    End Sub

    <Fact>
    Public Sub F6でタグを既定のプリンターへ印字して終了を知らせる()
        ' The test expects the PDF printer to write into HOME/PDF. Files already there are noted,
        ' so only the one from this run is read.
        Dim strPDF As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        IO.Directory.CreateDirectory(strPDF)
        Dim colBefore As New HashSet(Of String)(IO.Directory.GetFiles(strPDF))
        Dim strMsg As String = Nothing
        sub起動(Sub(frm)
                  sub商品入力(frm, "123456")
                  frm.CntFP.cntFkey_Down_Chk(6)
                  strMsg = frm.CntFP.mcntFPstrMsg
              End Sub)
        Assert.Equal("タグの印字が終了しました。", strMsg)
        Dim strNew As String = Nothing
        ' Polls up to 60 times at 500 ms, so for about 30 seconds, waiting for a new file.
        For intI As Integer = 1 To 60
            strNew = IO.Directory.GetFiles(strPDF).FirstOrDefault(Function(f) Not colBefore.Contains(f))
            If strNew IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(strNew)
        ' Waits one more second before pdftotext reads the file, as a file can appear before it is
        ' fully written.
        Threading.Thread.Sleep(1000)
        ' pdftotext with - as the output writes the text to standard output, which is read here.
        Dim psi As New ProcessStartInfo("pdftotext", """" & strNew & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim strText As String = Process.Start(psi).StandardOutput.ReadToEnd()
        Assert.Contains("オックスフォードシャツ", strText)
    End Sub

End Class
