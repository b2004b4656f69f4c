Imports Frmプリント範囲

'************************************************************************
'   J8 設定 (キー 17) と J9 担当者 (キー 13)
'************************************************************************
Public Class J8J9_設定担当者Test

    Public Sub New()
        subDB準備()
    End Sub

    <Fact>
    Public Sub 設定でタグプリンターを選び_次の起動でも使う()
        Dim strPrinters As New List(Of String)
        Dim strCancel As String = Nothing, strOK As String = Nothing, strNext As String = Nothing
        sub起動(Sub(frm)
                  ' The first answer picks PDF but cancels, so both the global printer name and
                  ' header item 11 stay empty and strCancel is "|".
                  subダイアログ応答(Sub(dlg)
                                  Dim frm設定 As SK5112.FrmSK5112_設定 = CType(dlg, SK5112.FrmSK5112_設定)
                                  strPrinters.AddRange(frm設定.cboプリンター.Items.Cast(Of String))
                                  frm設定.cboプリンター.SelectedItem = "PDF"
                                  frm設定.btnCancel.PerformClick()
                              End Sub)
                  ' Key 17 opens the settings screen that the handler above answers.
                  frm.CntFP.cntFkey_Down_Chk(17)
                  ' gstrPrinterNm and header item 11 are joined so that one string checks both.
                  strCancel = SK5112.gstrPrinterNm & "|" & frm.CntHP.mcntHP_NAME(11)
                  subダイアログ応答(Sub(dlg)
                                  Dim frm設定 As SK5112.FrmSK5112_設定 = CType(dlg, SK5112.FrmSK5112_設定)
                                  frm設定.cboプリンター.SelectedItem = "PDF"
                                  frm設定.btnOK.PerformClick()
                              End Sub)
                  frm.CntFP.cntFkey_Down_Chk(17)
                  strOK = SK5112.gstrPrinterNm & "|" & frm.CntHP.mcntHP_NAME(11)
              End Sub)
        ' No subDB準備 runs between these starts, so the screen definition file is kept and the PDF
        ' chosen with OK is read back.
        sub起動(Sub(frm) strNext = SK5112.gstrPrinterNm & "|" & frm.CntHP.mcntHP_NAME(11))
        ' 以前の版の画面定義 (プリンターの要素なし) でも画面が開く
        Dim strDef As String = IO.Path.Combine(gstrINI_Path, "SK5112_タグ簡易印刷.xml")
        Dim encSJIS As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' Removes the printer element, rewriting the file in Shift_JIS just as it was read. The
        ' program must still start, and then it has no printer.
        IO.File.WriteAllText(strDef, IO.File.ReadAllText(strDef, encSJIS).Replace("<Xmlプリンター>PDF</Xmlプリンター>", ""), encSJIS)
        Dim strOld As String = Nothing
        sub起動(Sub(frm) strOld = SK5112.gstrPrinterNm & "|" & frm.CntHP.mcntHP_NAME(11))
        Assert.Contains("PDF", strPrinters)
        Assert.Equal("|", strCancel)
        Assert.Equal("PDF|PDF", strOK)
        Assert.Equal("PDF|PDF", strNext)
        Assert.Equal("|", strOld)
    End Sub

    ''' <summary>
    ''' Answers the dialog that key 13 opens by typing the code into its first NnsTextBox and
    ''' pressing its accept button.
    ''' </summary>
    Private Sub sub担当者入力(ByVal frm As mFrmプリント範囲, ByVal strCD As String)
        subダイアログ応答(Sub(dlg)
                        dlg.Controls.OfType(Of NnsTextBox.NnsTextBox).First.Text = strCD
                        CType(dlg.AcceptButton, Button).PerformClick()
                    End Sub)
        frm.CntFP.cntFkey_Down_Chk(13)
    End Sub

    <Fact>
    Public Sub 担当者を変えて保存し_未登録は断る()
        Dim colMsg As List(Of String) = Nothing
        Dim str未登録 As String = Nothing, str変更 As String = Nothing
        sub起動(Sub(frm)
                  colMsg = fncメッセージ一覧(Sub() sub担当者入力(frm, "99"))
                  ' The refused code 99 leaves the header at staff 1, shown zero-padded to five
                  ' digits as 00001.
                  str未登録 = frm.CntHP.mcntHP_NAME(8)
                  sub担当者入力(frm, "42")
                  str変更 = frm.CntHP.mcntHP_NAME(8)
              End Sub)
        Assert.Equal({"担当者コード: 99 は登録されていません。"}, colMsg)
        Assert.Equal("00001", str未登録)
        Assert.Equal("00042", str変更)
        ' Afterwards the settings file holds 42, so the change is saved and not only shown.
        Assert.Equal("42", fnc設定("Xml担当者"))
    End Sub

End Class
