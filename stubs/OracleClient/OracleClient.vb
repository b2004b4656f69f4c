'************************************************************************
'   System.Data.OracleClient の代替 (stubs)
'   Oracle サーバもクライアントも無い環境のための置き換え。呼ばれるメンバーだけを持ち、
'   実際の処理は MySqlConnector 経由で MariaDB (sql_mode=ORACLE) に渡す。
'   自前で変換するのは :NAME パラメータと Oracle の (+) 外部結合の二つ。
'   接続文字列は Oracle の形 (Data Source=host:port/db;User ID=…;Password=…) のまま読む。
'************************************************************************
Imports MySqlConnector

Namespace System.Data.OracleClient

    '============================
    '   接続
    '============================
    Public Class OracleConnection
        Implements IDisposable

        Friend mcnnMy As New MySqlConnection
        Private mstrConnect As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnect As String)
            ConnectionString = strConnect
        End Sub

        ''' <summary>
        ''' Oracle 形式の接続文字列。Data Source の host:port/db を MariaDB の項目に分けて渡す。
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return mstrConnect
            End Get
            Set(ByVal value As String)
                ' Unlike the library, which hands Data Source to the Oracle client as is, this
                ' setter reads it as host[:port][/database] for MySqlConnector. For example,
                ' "db:3307/mate" gives Server db, Port 3307 and Database mate, while "db" alone
                ' leaves the port and database at the builder defaults.
                mstrConnect = value
                Dim objOra As New Common.DbConnectionStringBuilder
                objOra.ConnectionString = value
                Dim objMy As New MySqlConnectionStringBuilder
                With objMy
                    Dim strSource As String = CStr(objOra("Data Source"))
                    Dim mtc As Match = Regex.Match(strSource, "^([^:/]+)(?::(\d+))?(?:/(.+))?$")
                    .Server = mtc.Groups(1).Value
                    If mtc.Groups(2).Success Then .Port = CUInt(mtc.Groups(2).Value)
                    If mtc.Groups(3).Success Then .Database = mtc.Groups(3).Value
                    If objOra.ContainsKey("User ID") Then .UserID = CStr(objOra("User ID"))
                    If objOra.ContainsKey("Password") Then .Password = CStr(objOra("Password"))
                    .CharacterSet = "utf8mb4"
                End With
                mcnnMy.ConnectionString = objMy.ConnectionString
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return mcnnMy.State
            End Get
        End Property

        ''' <summary>
        ''' 開くたびにセッションを Oracle 互換モードにする。
        ''' </summary>
        Public Sub Open()
            mcnnMy.Open()
            Using cmd As New MySqlCommand("SET SESSION sql_mode='ORACLE'", mcnnMy)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            mcnnMy.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mcnnMy.Dispose()
        End Sub

    End Class

    '============================
    '   パラメータ
    '============================
    Public Class OracleParameterCollection
        Friend mcolPrm As New Dictionary(Of String, Object)

        Public Sub Clear()
            mcolPrm.Clear()
        End Sub

        Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
            ' Returns nothing, unlike the library's AddWithValue, which returns the
            ' OracleParameter it adds. Only the name, without its leading colon, and the value are
            ' kept here, and a repeated name replaces the earlier value.
            mcolPrm(strName.TrimStart(":"c)) = objValue
        End Sub
    End Class

    '============================
    '   コマンド
    '============================
    Public Class OracleCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As OracleConnection
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(fncMyCommand().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As MySqlCommand = fncMyCommand()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Function fncMyCommand() As MySqlCommand
            Dim cmd As New MySqlCommand(pfcSQL変換(CommandText), Connection.mcnnMy)
            For Each kv As KeyValuePair(Of String, Object) In Parameters.mcolPrm
                cmd.Parameters.AddWithValue("@" & kv.Key, kv.Value)
            Next
            Return cmd
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        '============================
        '   Oracle 方言の変換
        '   :NAME → @NAME (文字列リテラルの中は触らない)、(+) 外部結合 → LEFT JOIN … ON
        '============================
        Public Shared Function pfcSQL変換(ByVal strSQL As String) As String
            ' The library sends CommandText to Oracle unchanged. Here quoted literals are matched
            ' first and returned as they are, so only a :NAME outside them becomes @NAME: "CD =
            ' :CD AND NM = ':X'" gives "CD = @CD AND NM = ':X'". The colons in "a::b" stay,
            ' because each follows a word character or a colon.
            strSQL = Regex.Replace(strSQL, "'(?:[^']|'')*'|(?<![\w:]):(\w+)",
                                   Function(m As Match) If(m.Groups(1).Success, "@" & m.Groups(1).Value, m.Value))
            If strSQL.Contains("(+)") Then
                strSQL = pfc外部結合変換(strSQL)
            End If
            Return strSQL
        End Function

        Private Shared Function pfc外部結合変換(ByVal strSQL As String) As String
            ' The library leaves (+) to Oracle; here a query without both FROM and WHERE comes
            ' back unchanged. For "SELECT * FROM A a, B b WHERE a.CD = b.CD(+) AND a.X = 1", the
            ' b.CD(+) condition goes to alias b, giving "SELECT * FROM A a LEFT JOIN B b ON a.CD =
            ' b.CD WHERE a.X = 1 ".
            Dim mtc As Match = Regex.Match(strSQL, "^(?<sel>.*?\bFROM\b)(?<from>.*?)\bWHERE\b(?<where>.*?)(?<tail>\b(?:GROUP|ORDER)\s+BY\b.*)?$",
                                           RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not mtc.Success Then Return strSQL

            ' 条件を AND で分け、(+) の付いた条件はその別名の ON 句へ回す
            Dim colOn As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim colWhere As New List(Of String)
            For Each strCond As String In Regex.Split(mtc.Groups("where").Value, "\bAND\b", RegexOptions.IgnoreCase)
                Dim mtcOuter As Match = Regex.Match(strCond, "(\w+)\.\w+\s*\(\+\)")
                If mtcOuter.Success Then
                    Dim strAlias As String = mtcOuter.Groups(1).Value
                    If Not colOn.ContainsKey(strAlias) Then colOn(strAlias) = New List(Of String)
                    colOn(strAlias).Add(strCond.Replace("(+)", "").Trim)
                ElseIf strCond.Trim <> "" Then
                    colWhere.Add(strCond.Trim)
                End If
            Next

            ' FROM の表を内部結合と外部結合に組み直す
            Dim strInner As String = ""
            Dim strOuter As String = ""
            For Each strTable As String In mtc.Groups("from").Value.Split(","c)
                Dim strParts() As String = strTable.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim strAlias As String = strParts(strParts.Length - 1)
                If colOn.ContainsKey(strAlias) Then
                    strOuter &= " LEFT JOIN " & strTable.Trim & " ON " & String.Join(" AND ", colOn(strAlias))
                ElseIf strInner = "" Then
                    strInner = " " & strTable.Trim
                Else
                    strInner &= " CROSS JOIN " & strTable.Trim
                End If
            Next

            Dim strResult As String = mtc.Groups("sel").Value & strInner & strOuter
            If colWhere.Count > 0 Then strResult &= " WHERE " & String.Join(" AND ", colWhere)
            Return strResult & " " & mtc.Groups("tail").Value
        End Function

    End Class

    '============================
    '   データリーダー (DataTable.Load で読める形)
    '============================
    Public Class OracleDataReader
        Inherits Common.DbDataReader

        Private mdrdMy As MySqlDataReader

        Friend Sub New(ByVal drd As MySqlDataReader)
            mdrdMy = drd
        End Sub

        Public Overrides Function Read() As Boolean
            Return mdrdMy.Read()
        End Function

        Public Overrides Sub Close()
            mdrdMy.Close()
        End Sub

        Public Overrides Function NextResult() As Boolean
            Return mdrdMy.NextResult()
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return mdrdMy.GetSchemaTable()
        End Function

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mdrdMy.FieldCount
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return mdrdMy(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return mdrdMy(name)
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mdrdMy.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mdrdMy.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mdrdMy.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mdrdMy.Depth
            End Get
        End Property

        Public Overrides Function GetName(ordinal As Integer) As String
            Return mdrdMy.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return mdrdMy.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return mdrdMy.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return mdrdMy.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return mdrdMy.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return mdrdMy.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return mdrdMy.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return mdrdMy.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return mdrdMy.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return mdrdMy.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return mdrdMy.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return mdrdMy.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return mdrdMy.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return mdrdMy.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return mdrdMy.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return mdrdMy.GetInt64(ordinal)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return mdrdMy.GetFloat(ordinal)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return mdrdMy.GetDouble(ordinal)
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return mdrdMy.GetString(ordinal)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return mdrdMy.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return mdrdMy.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return CType(mdrdMy, IEnumerable).GetEnumerator()
        End Function

    End Class

End Namespace
