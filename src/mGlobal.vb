Imports System.Data.OracleClient
Imports Frmプリント範囲.mFrmプリント範囲

'************************************************************************
'   プログラム共通  起動時に作る共通オブジェクト、設定の写し、キーの色、
'   プリント範囲画面へ渡す定義配列、タグの印字データ、名称の取得関数
'************************************************************************
Public Module mGlobal

    '============================
    '   共通オブジェクト
    '============================
    Public gobjCommDB As New clsCommDB.clsCommDB
    ''' <summary>
    ''' Each master is created without a connection or log object; its mcnnMate and mobjcommDB
    ''' fields stay Nothing until assigned, and they must be set before its first lookup.
    ''' </summary>
    Public gobjTenpo As New clsTENPO
    ''' <summary>
    ''' The plain clsMaster instances have no public lookup of their own, only the two public
    ''' fields, since both helpers are Protected.
    ''' </summary>
    Public gobjDbnri As New clsMaster
    Public gobjBunri As New clsMaster
    Public gobjBumon As New clsBUMON
    Public gobjTanto As New clsTANTO
    Public gobjSiire As New clsMaster
    Public gobjMaker As New clsMAKER.clsMAKER
    Public gobjSyohn As New clsSYOHN
    Public gobjKmf As New clsMaster
    Public gobjClass As New clsMaster
    Public gobjSname As New clsSNAME
    Public gobjRegmf As New clsMaster
    Public gobjSystm As New clsSYSTM
    ''' <summary>
    ''' These forms are created once, when the module is first used, and are then reused.
    ''' </summary>
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲
    Public gFrmMs_Get As New FrmMs_Get
    Public gFrm集計明細 As New Frm集計明細
    ''' <summary>
    ''' Created unopened; nothing here hands it to the masters, whose mcnnMate fields are separate
    ''' variables.
    ''' </summary>
    Public mcnnMate As New OracleConnection

    '============================
    '   設定ファイルの写し
    '============================
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer

    '============================
    '   プログラム情報
    '============================
    Public Const gstrPGMID As String = "SK5112"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gHeaderTitle As String
    ''' <summary>
    ''' Left empty, the default printer is used, because Document.Print sets PrinterName only for a
    ''' non-empty name.
    ''' </summary>
    Public gstrPrinterNm As String = ""
    ''' <summary>
    ''' mFrmRptPrint treats any value other than 2 as display.
    ''' </summary>
    Public gintPrintType As Integer        '1:表示 2:即印字

    '============================
    '   キーの色
    '============================
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Wheat
    Public gcolFＣＳＶ As Color = Color.Black

    '============================
    '   プリント範囲画面へ渡す定義
    '============================
    Public gudt項目Data(15) As udt項目Data
    ''' <summary>
    ''' VB declares arrays by upper index, so gudt項目Data holds 16 entries and these hold 3, 3, 5 and
    ''' 6.
    ''' </summary>
    Public gudtチェックボックス項目Data(2) As udtボックス項目Data
    Public gudtラジオボックス項目Data(2) As udtボックス項目Data
    Public gudt帳票ヘッダー項目Data(4) As udt帳票ヘッダー項目Data
    Public gudtCommandData(5) As udtCommandData

    '============================
    '   タグの印字データ
    '============================
    Public Structure udtItemData
        Dim strNM As String
        Dim strCOLOR As String
        Dim strSIZE As String
        Dim strBUMON As String
        Dim intMaker As Integer
        Dim strITAK As String
        Dim strKISETU As String
        Dim intSSDATE As Integer
        Dim strHInkubn As String
        Dim strhinban As String
        Dim lngJAN As Long
        Dim decUkinS As Decimal
        Dim decUkin As Decimal
    End Structure

    ''' <summary>
    ''' A single module-wide record, so only one tag's data is held at a time and each fill replaces
    ''' the last.
    ''' </summary>
    Public gItemData As udtItemData

    '============================
    '   名称の取得 (SNAME の MAIN 区分: 8 カラー、6 サイズ、5 季節)
    '============================
    Private Const C_SNAME_カラー As Integer = 8
    Private Const C_SNAME_サイズ As Integer = 6
    Private Const C_SNAME_季節 As Integer = 5

    ''' <summary>
    ''' SUB is the code itself, so colour 12 reads the SNAME row with KAISYA = gintIni会社, MAIN = 8
    ''' and SUB = 12. gintIni会社 must be loaded first, and the result is "" when there is no such
    ''' name.
    ''' </summary>
    Public Function gFncColor_Nm_Get(ByVal intColor As Integer) As String
        Return gobjSname.fnc名称_get(gintIni会社, C_SNAME_カラー, intColor)
    End Function

    Public Function gFncSize_Nm_Get(ByVal intSize As Integer) As String
        Return gobjSname.fnc名称_get(gintIni会社, C_SNAME_サイズ, intSize)
    End Function

    Public Function gFncKisetu_Nm_Get(ByVal intKisetu As Integer) As String
        Return gobjSname.fnc名称_get(gintIni会社, C_SNAME_季節, intKisetu)
    End Function

    Public Function gFncSNAME_Nm_Get(ByVal intMain As Integer, ByVal intSub As Integer) As String
        Return gobjSname.fnc名称_get(gintIni会社, intMain, intSub)
    End Function

    Public Function gFncBumon_Nm_Get(ByVal intBumon As Integer) As String
        ' Uses the configured company, like the SNAME lookups above; the result is "" when the
        ' code is unknown.
        Return gobjBumon.fnc部門名_get(gintIni会社, intBumon)
    End Function

End Module

'============================
'   集計明細画面 (このプログラムでは接続の受け渡しだけ)
'============================
Public Class Frm集計明細
    ''' <summary>
    ''' Set by code outside this class; the class has no member that reads it.
    ''' </summary>
    Public gcnnMate As OracleConnection
End Class
