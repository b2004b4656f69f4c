'************************************************************************
'   clsCommDB.clsCommDB  共通DB・設定クラス
'   起動パス下の INI\初期設定.xml を Xml初期設定 に読み書きし、データベースを開き、
'   DB の日付時刻、メッセージ (INI\メッセージ.txt) とエラーログを扱う。
'************************************************************************
Imports System.Data.OracleClient
Imports System.Xml.Serialization

Namespace Global.clsCommDB

    ''' <summary>
    ''' Call pfc共通開始 first: the connection string and log path come from the settings it loads.
    ''' </summary>
    Public Class clsCommDB

        '============================
        '   設定ファイルの構造 (要素ごとに 1 値)
        '============================
        Public Structure XmlIniData
            ''' <summary>
            ''' Element names in the settings file match these field names, so renaming a field
            ''' changes the file format.
            ''' </summary>
            Dim Xml会社 As String
            Dim Xml店舗 As String
            Dim Xml名称 As String
            Dim Xml端末 As String
            Dim Xml端末名称 As String
            Dim Xml担当者 As String
            Dim Xml複数起動 As String
            Dim Xmlオラクル As String
            Dim XmlCSV_READ_PATH As String
            Dim XmlCSV_READ_PATHLast As String
            Dim XmlCSV_READ_Last As String
            Dim XmlCSV_WRITE_PATH As String
            Dim XmlCSV_WRITE_PATHLast As String
            Dim XmlCSV_WRITE_Last As String
            Dim XmlEXCEL_PATH As String
            Dim XmlPDF_PATH As String
            Dim XmlLOG_PATH As String
            Dim XmlLOG As String
            Dim Xml端末Level As String
            Dim Xml担当Level As String
            Dim XmlメンテMode As String
            Dim Xml実行チェック As String
            Dim XmlSuperPassWord As String
            Dim XmlPrintNo As String
            Dim Xml検索 As String
            Dim Xml処理店舗 As String
            Dim Xmlプリンター As String
            Dim Xml週開始曜日 As String
            Dim Xml下代表示 As String
            Dim XmlTotalPage As String
        End Structure

        '-- 公開変数 -------------------------------------------------------
        Public mstrPATH As String = ""
        ''' <summary>
        ''' Holds default values until pfc共通開始 reads the file.
        ''' </summary>
        Public Xml初期設定 As XmlIniData
        ''' <summary>
        ''' One shared connection. pfcGetSysdate needs it opened by pfcDBOpen.
        ''' </summary>
        Public mcnnMate As New OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String = ""
        Public mstrLOG_Path As String = ""
        Public mstrMs_Log As String = ""

        Private Const C_初期設定_File As String = "初期設定.xml"
        Private Const C_メッセージ_File As String = "メッセージ.txt"
        ''' <summary>
        ''' The same serializer reads the file in pfc共通開始 and writes it in psb共通終了.
        ''' </summary>
        Private mserializer As New XmlSerializer(GetType(XmlIniData))

        Private Function fncINI_Path(ByVal strFile As String) As String
            Return IO.Path.Combine(mstrPATH, "INI", strFile)
        End Function

        '============================
        '   開始処理  設定ファイルを読む (読めなければ False)
        '============================
        Public Function pfc共通開始(ByVal objOption As Object) As Boolean
            Try
                ' Read with StreamReader's default UTF-8 handling, matching the BOM-less UTF-8
                ' that psb共通終了 writes.
                Using rdr As New IO.StreamReader(fncINI_Path(C_初期設定_File))
                    Xml初期設定 = CType(mserializer.Deserialize(rdr), XmlIniData)
                End Using
                ' A missing XmlLOG_PATH becomes "", so the log folder is mstrPATH itself.
                mstrLOG_Path = IO.Path.Combine(mstrPATH, If(Xml初期設定.XmlLOG_PATH, ""))
                mstrMs_Log = Xml初期設定.XmlLOG
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        '============================
        '   終了処理  Xml初期設定 を設定ファイルへ書き戻す
        '============================
        Public Sub psb共通終了()
            ' Overwrites the whole file with the current Xml初期設定.
            Using wtr As New IO.StreamWriter(fncINI_Path(C_初期設定_File), False, New System.Text.UTF8Encoding(False))
                mserializer.Serialize(wtr, Xml初期設定)
            End Using
        End Sub

        '============================
        '   データベース接続 (設定の Xmlオラクル)
        '============================
        Public Function pfcDBOpen() As Boolean
            Try
                ' The connection string is taken as-is from the settings file.
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                ' The failure is logged with "DBOpen" in the SQL column.
                psbログ出力ERR("clsCommDB", "DBOpen", ex)
                Return False
            End Try
        End Function

        '============================
        '   DB のシステム日付 (yyyymmdd) と時刻 (hhmmss)
        '============================
        Public Sub pfcGetSysdate()
            ' Date and time come from the database server's clock, not the local one.
            Using cmd As New OracleCommand("SELECT TO_CHAR(SYSDATE,'YYYYMMDD') AS D, TO_CHAR(SYSDATE,'HH24MISS') AS T FROM DUAL", mcnnMate)
                Dim drd As OracleDataReader = cmd.ExecuteReader()
                ' With no row returned, both fields keep their previous values.
                If drd.Read() Then
                    mintSYSDATE = CInt(drd("D"))
                    ' The leading zero is lost in the conversion, so 093005 becomes 93005.
                    mintSYSDATE_Time = CInt(drd("T"))
                End If
                drd.Close()
            End Using
        End Sub

        '============================
        '   メッセージ取得  番号 intNo1 の文を mstrMsg_1 へ (見つかれば True)
        '============================
        Public Function FncGET_MSG(ByVal intNo1 As Integer, ByVal intNo2 As Integer) As Boolean
            ' Cleared first, so a failed lookup leaves an empty message.
            mstrMsg_1 = ""
            ' The file is re-read on every call, and a missing file raises an exception to the
            ' caller.
            For Each strLine As String In IO.File.ReadAllLines(fncINI_Path(C_メッセージ_File))
                ' Split into at most two parts, so commas inside the message text are kept. For
                ' example, "12,A, B" gives number 12 and text "A, B".
                Dim strPart() As String = strLine.Split(New Char() {","c}, 2)
                ' The first matching line wins. Lines without a comma are skipped.
                If strPart.Length = 2 AndAlso Val(strPart(0)) = intNo1 Then
                    mstrMsg_1 = strPart(1)
                    Return True
                End If
            Next
            Return False
        End Function

        '============================
        '   エラーログ出力  mstrLOG_Path の ERR.log へ 1 行追記
        '============================
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal objErr As Object)
            ' Every failure is swallowed, so writing a log entry never throws to the caller.
            Try
                ' Creates the log folder if it is missing.
                IO.Directory.CreateDirectory(mstrLOG_Path)
                ' One line per entry: time, tab, program id, tab, SQL or place name, and when an
                ' error object is given, a tab and its text with line feeds turned into spaces.
                IO.File.AppendAllText(IO.Path.Combine(mstrLOG_Path, "ERR.log"),
                                      Format(Now, "yyyy/MM/dd HH:mm:ss") & vbTab & strPGMID & vbTab & strSQL &
                                      If(objErr Is Nothing, "", vbTab & objErr.ToString.Replace(vbLf, " ")) & vbLf)
            Catch ex As Exception
            End Try
        End Sub

    End Class

End Namespace
