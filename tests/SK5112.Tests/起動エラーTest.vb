'************************************************************************
'   起動の異常: 設定ファイル・データベース・画面定義
'************************************************************************
Public Class 起動エラーTest

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the database setup runs again before every
    ''' test.
    ''' </summary>
    Public Sub New()
        subDB準備()
    End Sub

    <Fact>
    Public Sub 読めない設定ファイルと繋がらないデータベースは失敗を返す()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "SK5112_起動エラー")
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "INI"))
        ' The file holds unfinished XML, so reading the settings must fail and startup is expected
        ' to return False.
        IO.File.WriteAllText(IO.Path.Combine(strDir, "INI", "初期設定.xml"), "<壊れた")
        Dim objCommDB As New clsCommDB.clsCommDB With {.mstrPATH = strDir}
        Assert.False(objCommDB.pfc共通開始(Nothing))

        ' Pointing back at the directory of gstrINI_Path lets startup succeed, so the later
        ' failure comes only from the connection string.
        objCommDB.mstrPATH = IO.Path.GetDirectoryName(gstrINI_Path)
        Assert.True(objCommDB.pfc共通開始(Nothing))
        ' Port 1 on localhost is used so that opening the database is expected to fail.
        objCommDB.Xml初期設定.Xmlオラクル = "Data Source=localhost:1/SK5112;User ID=sk5112;Password=sk5112"
        Assert.False(objCommDB.pfcDBOpen())
    End Sub

    <Fact>
    Public Sub 壊れた画面定義はメッセージ90で閉じる()
        IO.File.WriteAllText(IO.Path.Combine(gstrINI_Path, "SK5112_タグ簡易印刷.xml"), "<XmlData><Xmlタイトル>壊れた,行</Xmlタイトル></XmlData>",
                             Text.Encoding.GetEncoding("Shift_JIS"))
        Dim blnShown As Boolean
        ' The callback only sets blnShown; the test requires exactly one message and no form
        ' shown.
        Dim colMsg As List(Of String) = fncメッセージ一覧(Sub() sub起動(Sub(frm) blnShown = True))
        Assert.Equal({"画面定義ファイルが読み込めません。"}, colMsg)
        Assert.False(blnShown)
    End Sub

End Class
