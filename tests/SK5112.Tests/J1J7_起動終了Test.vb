Imports Frmプリント範囲

'************************************************************************
'   J1 起動 と J7 終了
'************************************************************************
Public Class J1J7_起動終了Test

    Public Sub New()
        subDB準備()
    End Sub

    <Fact>
    Public Sub 起動で画面定義を作り_F1で閉じて担当者を保存する()
        ' subDB準備 in the constructor deletes this screen definition file, so finding it afterwards
        ' shows that starting the program wrote it.
        Dim strDef As String = IO.Path.Combine(gstrINI_Path, "SK5112_タグ簡易印刷.xml")
        Dim strTitle As String = Nothing, strHeader() As String = Nothing
        Dim blnKey(24) As Boolean, blnFocus As Boolean, pnt商品 As Point
        sub起動(Sub(frm)
                  strTitle = frm.Text
                  strHeader = CType(frm.CntHP.mcntHP_NAME.Clone, String())
                  blnKey = CType(frm.CntFP.mcntFPintF_FUNC.Clone, Boolean())
                  blnFocus = frm.txt商品From.Focused
                  pnt商品 = frm.txt商品From.Location
                  ' This is changed while the form is open. The check at the end expects 42 in the
                  ' settings file once the F1 that sub起動 presses after these steps has closed the
                  ' form.
                  frm.glngIni担当者 = 42
              End Sub)
        Assert.Equal("SK5112タグ簡易発行処理", strTitle)
        Assert.Equal("タグ簡易発行処理", strHeader(0))
        Assert.Equal("本店", strHeader(1))
        Assert.Equal("1", strHeader(4))
        Assert.Equal("00001", strHeader(8))
        ' Keys are indexed by number: 1, 3, 11, 13 and 17 start enabled, while 5 to 8 start
        ' disabled.
        Assert.True(blnKey(1) AndAlso blnKey(3) AndAlso blnKey(11) AndAlso blnKey(13) AndAlso blnKey(17))
        Assert.False(blnKey(5) OrElse blnKey(6) OrElse blnKey(7) OrElse blnKey(8))
        Assert.True(blnFocus)
        Assert.Equal(New Point(50 + 120, 150), pnt商品)
        Assert.True(IO.File.Exists(strDef))
        Assert.Equal("42", fnc設定("Xml担当者"))
    End Sub

End Class
