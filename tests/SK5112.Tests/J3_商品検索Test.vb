Imports Frmプリント範囲

'************************************************************************
'   J3 商品検索 (F11) と J3b ブランドの名称・参照画面
'************************************************************************
Public Class J3_商品検索Test

    Public Sub New()
        subDB準備()
    End Sub

    <Fact>
    Public Sub 店舗なしは断り_ブランドと品番で一覧して選んだ商品を引く()
        Dim colMsg As List(Of String) = Nothing
        Dim strRows As New List(Of String)
        Dim strTenpo As String = Nothing, str商品 As String = Nothing, str名称 As String = Nothing
        sub起動(Sub(frm)
                  ' With no store, the F11 search is refused with a message before any selection
                  ' screen opens.
                  frm.txt店舗From.Text = ""
                  colMsg = fncメッセージ一覧(Sub() frm.CntFP.cntFkey_Down_Chk(11))
                  frm.txt店舗From.Text = "1"
                  ' This is registered before F11 is pressed at the end, because F11 shows the
                  ' selection screen modally. The handler is found by a timer that ticks inside
                  ' that modal loop.
                  subダイアログ応答(Sub(dlg)
                                  Dim sel As SK5112.mFrmSYOHN_Select = CType(dlg, SK5112.mFrmSYOHN_Select)
                                  strTenpo = sel.txt店舗.Text & " " & sel.lbl店舗名.Text
                                  sel.txtMAKER.Text = "101"
                                  sel.txtHINBAN.Text = "A-100"
                                  ' Maker 101 with part number A-100 matches the two seeded
                                  ' shirts, 123456 and 123457.
                                  sel.CntFP.cntFkey_Down_Chk(11)
                                  For Each row As DataGridViewRow In sel.dgvSYOHN.Rows
                                      strRows.Add(String.Join("|", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.FormattedValue))))
                                  Next
                                  ' Row 1 is the second row, 123457, which F12 takes back to the
                                  ' main form.
                                  sel.dgvSYOHN.CurrentCell = sel.dgvSYOHN.Rows(1).Cells(0)
                                  sel.CntFP.cntFkey_Down_Chk(12)
                              End Sub)
                  frm.CntFP.cntFkey_Down_Chk(11)
                  str商品 = frm.txt商品From.Text
                  ' This field shows the season name; 123457 has season 2, so it shows 秋冬.
                  str名称 = frm.txt仕入先To.Text
              End Sub)
        Assert.Equal({"店舗を指定してください。"}, colMsg)
        Assert.Equal("1 本店", strTenpo)
        ' The seeded date 20260301 is shown as 2026/03/01, followed by the stock counts 5 and 2.
        ' The empty size of 123457 comes out as a single space here.
        Assert.Equal({"123456|オックスフォードシャツ|ホワイト|M|2026/03/01|5|選択",
                      "123457|オックスフォードシャツ|ネイビー| |2026/09/15|2|選択"}, strRows)
        Assert.Equal("123457", str商品)
        Assert.Equal("秋冬", str名称)
    End Sub

    <Fact>
    Public Sub 条件不足と該当なしを知らせ_ブランド名と参照画面で選ぶ()
        Dim colMsg As New List(Of String)
        Dim strName As New List(Of String)
        Dim blnPick As Boolean
        sub起動(Sub(frm)
                  subダイアログ応答(Sub(dlg)
                                  Dim sel As SK5112.mFrmSYOHN_Select = CType(dlg, SK5112.mFrmSYOHN_Select)
                                  sel.txtHINBAN.Text = "A-100"
                                  colMsg.AddRange(fncメッセージ一覧(Sub() sel.CntFP.cntFkey_Down_Chk(11)))
                                  sel.txtMAKER.Text = "101"
                                  ' A part number of one space counts as missing, so this gives
                                  ' the same message as the missing maker before it.
                                  sel.txtHINBAN.Text = " "
                                  colMsg.AddRange(fncメッセージ一覧(Sub() sel.CntFP.cntFkey_Down_Chk(11)))
                                  sel.txtMAKER.Text = "202"
                                  sel.txtHINBAN.Text = "A-100"
                                  ' この画面で初めての検索がデータベースの障害で失敗する
                                  SK5112.mcnnMate.Close()
                                  colMsg.AddRange(fncメッセージ一覧(Sub() sel.CntFP.cntFkey_Down_Chk(11)))
                                  SK5112.mcnnMate.Open()
                                  colMsg.AddRange(fncメッセージ一覧(Sub() sel.CntFP.cntFkey_Down_Chk(11)))
                                  ' ブランドの欄を離れると名称、未登録なら空
                                  For Each strCD As String In {"202", "999"}
                                      sel.txtMAKER.Focus()
                                      sel.txtMAKER.Text = strCD
                                      sel.txtHINBAN.Focus()
                                      ' Moving focus raises the leave handling of the maker field,
                                      ' and DoEvents lets it run before the label is read. This
                                      ' gives ブランドB for 202 and an empty label for the unseeded
                                      ' 999.
                                      Application.DoEvents()
                                      strName.Add(sel.lblメーカー名F.Text)
                                  Next
                                  ' Home でブランド参照画面: 2 行目 (202) を選ぶ
                                  subダイアログ応答(Sub(ms)
                                                  Dim dgv As DataGridView = CType(ms.Controls(0), DataGridView)
                                                  dgv.CurrentCell = dgv.Rows(1).Cells(0)
                                                  ms.GetType.GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ms, {New KeyEventArgs(Keys.Enter)})
                                              End Sub)
                                  ' The Home key handler is private, so it is called by
                                  ' reflection. It opens the brand list answered just above, where
                                  ' Enter on the second row returns 202.
                                  sel.GetType.GetMethod("txtMaker_From_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sel, {sel.txtMAKER, New KeyEventArgs(Keys.Home)})
                                  strName.Add(sel.txtMAKER.Text & " " & sel.lblメーカー名F.Text)
                                  ' F1 closes the selection screen without taking a product, so
                                  ' mblnOutFlag stays False.
                                  sel.CntFP.cntFkey_Down_Chk(1)
                                  blnPick = sel.mblnOutFlag
                              End Sub)
                  frm.CntFP.cntFkey_Down_Chk(11)
              End Sub)
        Assert.Equal({"商品検索条件を確認してください。", "商品検索条件を確認してください。", "商品マスタを読み込めませんでした。",
                      "品番に対する商品は検出されませんでした。"}, colMsg)
        Assert.Equal({"ブランドB", "", "202 ブランドB"}, strName)
        Assert.False(blnPick)
    End Sub

End Class
