Imports System.Xml.Serialization

'************************************************************************
'   FrmSK5112_設定  設定画面 (キー 17)
'   タグプリンターを導入済みのプリンターから選ぶ。OK で gstrPrinterNm、画面定義ファイルの
'   Xmlプリンター (mFrmSK5112 と同じ XmlData・Shift_JIS) とヘッダーの 11 番へ入れる。
'   キャンセルでは何も変えない。
'************************************************************************
Public Class FrmSK5112_設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public so the caller can inspect or preset the list. DropDownList allows only installed
    ''' printer names, never free text.
    ''' </summary>
    Public cboプリンター As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' The button's DialogResult closes the dialog with OK after btnOK_Click has run.
    ''' </summary>
    Public WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Public btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}

    ''' <summary>
    ''' Same encoding as the definition file is written in, so reading and writing it back
    ''' round-trip its text.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    Public Sub New()
        Me.Text = "SK5112 設定"
        Me.Font = New Font("ＭＳ ゴシック", 9.75!)
        Me.ClientSize = New Size(420, 100)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Controls.Add(New Label With {.Text = "タグプリンター:", .Location = New Point(12, 18), .Size = New Size(120, 20)})
        cboプリンター.SetBounds(136, 14, 270, 20)
        btnOK.SetBounds(226, 60, 80, 28)
        btnCancel.SetBounds(316, 60, 90, 28)
        Me.Controls.AddRange(New Control() {cboプリンター, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Filled from the printers installed on this machine each time the form loads.
        For Each strPrinter As String In Printing.PrinterSettings.InstalledPrinters
            cboプリンター.Items.Add(strPrinter)
        Next
        ' If the saved name is not among the installed printers, the combo is left with no
        ' selection.
        cboプリンター.SelectedItem = gstrPrinterNm
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' With nothing selected, no global, file or header value changes.
        If cboプリンター.SelectedItem Is Nothing Then Exit Sub
        gstrPrinterNm = cboプリンター.SelectedItem.ToString

        Dim serializer As New XmlSerializer(GetType(mFrmSK5112.XmlData))
        ' The file name comes from gFrmプリント範囲, so that form's mstr画面定義_File must already be set.
        Dim strFile As String = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        Dim udt画面定義 As mFrmSK5112.XmlData
        ' Read, change one field, write back: every other field of the definition survives, and
        ' only Xmlプリンター is replaced.
        Using rdr As New IO.StreamReader(strFile, Shift_JIS)
            udt画面定義 = CType(serializer.Deserialize(rdr), mFrmSK5112.XmlData)
        End Using
        udt画面定義.Xmlプリンター = gstrPrinterNm
        ' Append = False, so the whole file is overwritten with the updated definition.
        Using wtr As New IO.StreamWriter(strFile, False, Shift_JIS)
            serializer.Serialize(wtr, udt画面定義)
        End Using

        ' Header slot 11 holds the printer name. mcntHP_Disp redraws it so the open print range
        ' screen shows the new printer at once.
        With gFrmプリント範囲.CntHP
            .mcntHP_NAME(11) = gstrPrinterNm
            .mcntHP_Disp()
        End With
    End Sub

End Class
