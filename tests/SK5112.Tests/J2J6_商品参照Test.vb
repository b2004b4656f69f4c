Imports Frmプリント範囲

'************************************************************************
'   J2 商品参照 と J6 中止 (F3)
'************************************************************************
Public Class J2J6_商品参照Test

    Public Sub New()
        subDB準備()
    End Sub

    ''' <summary>
    ''' The order here matches the expected arrays below. Element 0 is the product name label, which
    ''' the F3 check leaves out.
    ''' </summary>
    Private Function fnc表示欄(ByVal frm As mFrmプリント範囲) As String()
        With frm
            Return {.lbl商品NmFrom.Text, .txt大分類From.Text, .txt分類From.Text, .txt分類To.Text, .txt部門From.Text,
                    .txtメーカーFrom.Text, .txt仕入先From.Text, .txt仕入先To.Text, .txt日付From.Text, .txt得意先From.Text,
                    .txt担当者From.Text, .txtレポートFrom.Text, .txtクラスFrom.Text, .txt委託From.Text}
        End With
    End Function

    <Fact>
    Public Sub 二つの商品を引いて表示し_F3で消す()
        Dim str商品1() As String = Nothing, str商品2() As String = Nothing, str中止() As String = Nothing
        Dim blnKey() As Boolean = Nothing, blnKey中止() As Boolean = Nothing, str商品欄 As String = Nothing
        sub起動(Sub(frm)
                  sub商品入力(frm, "123456")
                  str商品1 = fnc表示欄(frm)
                  blnKey = CType(frm.Fkey.Clone, Boolean())
                  sub商品入力(frm, "123457")
                  str商品2 = fnc表示欄(frm)
                  frm.CntFP.cntFkey_Down_Chk(3)
                  str中止 = fnc表示欄(frm)
                  str商品欄 = frm.txt商品From.Text
                  blnKey中止 = CType(frm.Fkey.Clone, Boolean())
              End Sub)
        ' Traced from the rows seeded by subDB準備: 123456 has colour 1 and size 2, shown as ホワイト
        ' and M, and prices 1980 and 1800, shown with thousands separators. 123457 has size 0,
        ' shown as an empty field.
        Assert.Equal({"オックスフォードシャツ", "オックスフォードシャツ", "ホワイト", "M", "シャツ", "101", "カイ", "春夏",
                      "20260301", "定番", "A-100", "123456", "1,980", "1,800"}, str商品1)
        Assert.Equal({"オックスフォードシャツ", "オックスフォードシャツ", "ネイビー", "", "シャツ", "101", "イ", "秋冬",
                      "20260915", "定番", "A-100", "123457", "10,800", "9,818"}, str商品2)
        ' After a product is read, keys 5 and 6 are on and 11, 13 and 17 are off; F3 turns this
        ' around.
        Assert.True(blnKey(5) AndAlso blnKey(6))
        Assert.False(blnKey(11) OrElse blnKey(13) OrElse blnKey(17))
        Assert.All(str中止.Skip(1), Sub(str) Assert.Equal("", str))
        ' F3 empties the other fields but puts 0 into the product code field.
        Assert.Equal("0", str商品欄)
        Assert.True(blnKey中止(11) AndAlso blnKey中止(13) AndAlso blnKey中止(17))
        Assert.False(blnKey中止(5) OrElse blnKey中止(6))
    End Sub

    <Fact>
    Public Sub 未登録と削除済みの商品は一度だけ知らせ_空や0では何もしない()
        Dim colMsg As New List(Of String)
        sub起動(Sub(frm)
                  colMsg.AddRange(fncメッセージ一覧(Sub() sub商品入力(frm, "999")))
                  colMsg.AddRange(fncメッセージ一覧(Sub() sub商品入力(frm, "777")))
                  colMsg.AddRange(fncメッセージ一覧(Sub() sub商品入力(frm, "")))
                  colMsg.AddRange(fncメッセージ一覧(Sub() sub商品入力(frm, "0")))
              End Sub)
        ' 777 is seeded with a non-zero DELDATE, yet it gets the same not-registered message as
        ' 999, which has no row. The empty and 0 entries raise no message.
        Assert.Equal({"商品コード: 999 は登録されていません。", "商品コード: 777 は登録されていません。"}, colMsg)
    End Sub

End Class
