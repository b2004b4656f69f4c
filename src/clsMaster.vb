Imports System.Data.OracleClient

'************************************************************************
'   マスタクラス共通  接続 (mcnnMate) と共通クラス (mobjcommDB) を持つ。
'   それだけで足りるマスタ (大分類・分類・仕入先・KMF・クラス・レジ) はこのまま使う。
'************************************************************************
Public Class clsMaster
    ''' <summary>
    ''' Every query in the subclasses runs on this connection as it is; pfcSelect neither opens nor
    ''' closes it. If it is still closed, ExecuteReader fails, the failure is logged, and the lookup
    ''' behaves as if no row was found.
    ''' </summary>
    Public mcnnMate As OracleConnection
    ''' <summary>
    ''' Used only to log failed queries, so it must be assigned before a query can fail; if it is
    ''' Nothing, the Catch itself throws a NullReferenceException.
    ''' </summary>
    Public mobjcommDB As clsCommDB.clsCommDB

    ''' <summary>
    ''' 名前と値を交互に渡した :NAME パラメータで SELECT し、結果を表で返す。失敗はログへ書き空の表。
    ''' </summary>
    Protected Function pfcSelect(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataTable
        ' A new table is returned even when the query fails, so callers can always read
        ' Rows.Count; to them, a failed query and one that finds nothing look the same.
        Dim dtb As New DataTable
        Try
            Using cmd As New OracleCommand(strSQL, mcnnMate)
                ' Arguments come as name/value pairs: even indexes are names and the next index is
                ' the value, so ("KAISYA", 1, "CD", 500) binds :KAISYA = 1 and :CD = 500. An odd
                ' count makes objPrm(intI + 1) go out of range, which ends in the Catch and an
                ' empty table.
                For intI As Integer = 0 To objPrm.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(CStr(objPrm(intI)), objPrm(intI + 1))
                Next
                Dim drd As OracleDataReader = cmd.ExecuteReader()
                ' Load reads every row into the table, so the reader can be closed right after and
                ' callers work only with the detached DataTable.
                dtb.Load(drd)
                drd.Close()
            End Using
        Catch ex As Exception
            ' GetType gives the concrete subclass (for example clsSYOHN), not clsMaster, so the
            ' log shows which master's query failed.
            mobjcommDB.psbログ出力ERR(Me.GetType.Name, strSQL, ex)
        End Try
        Return dtb
    End Function

    ''' <summary>
    ''' 会社とコードで名称 (NM) を引く。無ければ ""。
    ''' </summary>
    Protected Function pfc名称_get(ByVal strTable As String, ByVal intKaisya As Integer, ByVal lngCD As Long) As String
        ' Only KAISYA and CD are bound; the table name is joined into the SQL text because a bind
        ' parameter can stand only for a value. The callers shown pass fixed names (BUMON, TENPO,
        ' MAKER).
        Dim dtb As DataTable = pfcSelect("SELECT NM FROM " & strTable & " WHERE KAISYA = :KAISYA AND CD = :CD",
                                         "KAISYA", intKaisya, "CD", lngCD)
        ' No match and a failed query both give "". A row whose NM is DBNull also gives "",
        ' because DBNull.ToString is empty.
        If dtb.Rows.Count = 0 Then Return ""
        Return dtb.Rows(0)("NM").ToString
    End Function
End Class

'============================
'   商品マスタ (SYOHN)
'============================
Public Class clsSYOHN
    Inherits clsMaster

    ''' <summary>
    ''' One product row: the three keys are set by the caller, and fnc商品_get fills the other fields
    ''' from the columns of the same names.
    ''' </summary>
    Public Structure udtSYOHN
        Dim mintKAISYA As Integer
        Dim mintTENPO As Integer
        Dim mlngCD As Long
        Dim mstrNM As String
        Dim mintCOLONO As Integer
        Dim mintSIZENO As Integer
        Dim mintBUMON As Integer
        Dim mintMAKER As Integer
        Dim mintITAK As Integer
        Dim mintKISETU As Integer
        Dim mintSSDATE As Integer
        Dim mintHINKUBN1 As Integer
        Dim mintHINKUBN2 As Integer
        Dim mstrHINBAN As String
        Dim mdecUKINS As Decimal
        Dim mdecUKIN As Decimal
    End Structure

    ''' <summary>
    ''' These three keys feed only fncSyohn_Check; fnc商品_get reads its keys from mudtSYOHN(0)
    ''' instead, so the two sets must be set separately.
    ''' </summary>
    Public mintKaisya As Integer
    Public mintTenpo As Integer
    Public mlngCd As Long
    ''' <summary>
    ''' Only element 0 is ever used by this class.
    ''' </summary>
    Public mudtSYOHN(0) As udtSYOHN

    ''' <summary>
    ''' DELDATE = 0 keeps out rows marked as deleted, and the same text serves both the existence
    ''' check and the full read.
    ''' </summary>
    Private Const C_SQL As String = "SELECT * FROM SYOHN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD AND DELDATE = 0"

    ''' <summary>
    ''' mintKaisya / mintTenpo / mlngCd の商品が (削除されずに) あれば True。
    ''' </summary>
    Public Function fncSyohn_Check() As Boolean
        Return pfcSelect(C_SQL, "KAISYA", mintKaisya, "TENPO", mintTenpo, "CD", mlngCd).Rows.Count > 0
    End Function

    Public Sub sub商品_Clear_All()
        ' ReDim without Preserve gives a fresh element with every field at its default (0 or
        ' Nothing), keys included, so the keys must be set again before fnc商品_get.
        ReDim mudtSYOHN(0)
    End Sub

    ''' <summary>
    ''' レコード 0 の会社・店舗・コードで読み、レコード 0 に入れる。
    ''' </summary>
    Public Function fnc商品_get() As Boolean
        With mudtSYOHN(0)
            Dim dtb As DataTable = pfcSelect(C_SQL, "KAISYA", .mintKAISYA, "TENPO", .mintTENPO, "CD", .mlngCD)
            ' When nothing is found the record keeps whatever it held before; the return value is
            ' the only sign of a miss.
            If dtb.Rows.Count = 0 Then Return False
            Dim drw As DataRow = dtb.Rows(0)
            .mstrNM = drw("NM").ToString
            ' Each column is assigned to the field's type by implicit conversion; a DBNull in a
            ' numeric column throws InvalidCastException, which is not caught here and reaches the
            ' caller.
            .mintCOLONO = drw("COLONO")
            .mintSIZENO = drw("SIZENO")
            .mintBUMON = drw("BUMON")
            .mintMAKER = drw("MAKER")
            .mintITAK = drw("ITAK")
            .mintKISETU = drw("KISETU")
            .mintSSDATE = drw("SSDATE")
            .mintHINKUBN1 = drw("HINKUBN1")
            .mintHINKUBN2 = drw("HINKUBN2")
            .mstrHINBAN = drw("HINBAN").ToString
            .mdecUKINS = drw("UKINS")
            .mdecUKIN = drw("UKIN")
        End With
        Return True
    End Function
End Class

'============================
'   システムマスタ (SYSTM)
'============================
Public Class clsSYSTM
    Inherits clsMaster

    Public Structure udtSYSTM
        Dim mintKAISYA As Integer
        Dim mintHAJIME As Integer
        Dim mintSIME As Integer
    End Structure

    Public mudtSYSTM(0) As udtSYSTM

    Public Sub subシステム_Clear_All()
        ReDim mudtSYSTM(0)
    End Sub

    Public Function fncシステム_get() As Boolean
        ' The caller must put the company in mudtSYSTM(0).mintKAISYA first; only HAJIME and SIME
        ' are filled, from the first row.
        Dim dtb As DataTable = pfcSelect("SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = :KAISYA", "KAISYA", mudtSYSTM(0).mintKAISYA)
        If dtb.Rows.Count = 0 Then Return False
        mudtSYSTM(0).mintHAJIME = dtb.Rows(0)("HAJIME")
        mudtSYSTM(0).mintSIME = dtb.Rows(0)("SIME")
        Return True
    End Function
End Class

'============================
'   名称マスタ (SNAME: MAIN 区分 + SUB 番号)
'============================
Public Class clsSNAME
    Inherits clsMaster

    ''' <summary>
    ''' Same lookup as pfc名称_get but keyed by company, MAIN kind and SUB code; it returns "" when
    ''' there is no row or the query fails.
    ''' </summary>
    Public Function fnc名称_get(ByVal intKaisya As Integer, ByVal intMain As Integer, ByVal intSub As Integer) As String
        Dim dtb As DataTable = pfcSelect("SELECT NM FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB",
                                         "KAISYA", intKaisya, "MAIN", intMain, "SUB", intSub)
        If dtb.Rows.Count = 0 Then Return ""
        Return dtb.Rows(0)("NM").ToString
    End Function
End Class

'============================
'   部門マスタ (BUMON)
'============================
Public Class clsBUMON
    Inherits clsMaster

    Public Function fnc部門名_get(ByVal intKaisya As Integer, ByVal intCD As Integer) As String
        ' intCD widens to Long for the shared lookup.
        Return pfc名称_get("BUMON", intKaisya, intCD)
    End Function
End Class

'============================
'   店舗マスタ (TENPO)
'============================
Public Class clsTENPO
    Inherits clsMaster

    Public Function fnc店舗名_get(ByVal intKaisya As Integer, ByVal intCD As Integer) As String
        Return pfc名称_get("TENPO", intKaisya, intCD)
    End Function
End Class

'============================
'   担当者マスタ (TANTO)
'============================
Public Class clsTANTO
    Inherits clsMaster

    ''' <summary>
    ''' 担当者が登録されていれば True。
    ''' </summary>
    Public Function fnc担当者_Check(ByVal intKaisya As Integer, ByVal lngCD As Long) As Boolean
        ' Only whether a row exists matters; unlike the product check, there is no DELDATE filter.
        Return pfcSelect("SELECT CD FROM TANTO WHERE KAISYA = :KAISYA AND CD = :CD", "KAISYA", intKaisya, "CD", lngCD).Rows.Count > 0
    End Function
End Class

'============================
'   メーカー(ブランド)マスタ (MAKER)
'============================
Namespace Global.clsMAKER
    ''' <summary>
    ''' Lives in its own global namespace and names its base through SK5112, so other code reaches
    ''' it as clsMAKER.clsMAKER, as mGlobal does.
    ''' </summary>
    Public Class clsMAKER
        Inherits SK5112.clsMaster

        Public Structure udtMAKER
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mstrNM As String
        End Structure

        Public mudtMAKER(0) As udtMAKER

        ''' <summary>
        ''' レコード 0 の会社・コードで引き、見つかれば mstrNM を入れて True。
        ''' </summary>
        Public Function fncメーカ_get() As Boolean
            With mudtMAKER(0)
                .mstrNM = pfc名称_get("MAKER", .mintKAISYA, .mintCD)
                ' "" doubles as "not found", so a maker whose name is empty or DBNull is reported
                ' as missing.
                Return .mstrNM <> ""
            End With
        End Function
    End Class
End Namespace
