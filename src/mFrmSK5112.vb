' Starts the tag printing screen. At load it reads common settings and opens or borrows the
' database connection. It then reads a comma-separated screen definition from an XML file under
' the startup path, writing a default file first when none exists, and runs the shared print range
' form as a modal dialog. Definition rows are split into global item, checkbox, radio and
' report-header arrays, which Shown hands to that form together with the command-line fields. The
' form raises events back into this class: leaving the product box looks the product up and fills
' read-only display boxes, and the function keys copy those boxes into gItemData for printing.
' Load must finish before Shown, because Shown uses the arrays and command data that Load fills.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data.OracleClient
Imports Frmプリント範囲.mFrmプリント範囲

''' <summary>
''' Startup form of the application and owner of every handler attached to gFrmプリント範囲; it stays open
''' only while that dialog runs, and FormClosed writes settings back and releases the shared
''' objects.
''' </summary>
Public Class mFrmSK5112
    '============================
    '   Module-Local  DataDeclaration
    '   ※モジュール内(このモジュールのみで使用する変数・定数)
    '============================
    '-- Module-Local 定数宣言 --------------------------------------
    Private mstr画面定義_File As String = "\INI\SK5112_タグ簡易印刷.xml"
    ''' <summary>
    ''' Full path built by subXml_画面定義_Read as the startup path followed by mstr画面定義_File. The same
    ''' path is used for reading and, when the file does not exist, for writing the default
    ''' definition.
    ''' </summary>
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' Both the read in subXml_画面定義_Read and the write in subXML_NoFile use this encoding, so a
    ''' generated file reads back unchanged. A file edited by hand must stay in Shift_JIS or its
    ''' Japanese captions are read wrongly.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    '-- Module-Local 構造体宣言 --------------------------------------
    Public mXml画面定義 As XmlData
    ''' <summary>
    ''' One serializer serves both the read and the default write. It maps each public field of
    ''' XmlData to an XML element of the same name.
    ''' </summary>
    Private serializer As New XmlSerializer(GetType(XmlData))
    '-- Module-Local 変数宣言 ----------------------------------------
    '  件数カウントワーク
    Dim mdecRec_Cnt As Decimal
    Dim mdecRec_Cnt_M As Decimal
    Dim mdecRec_Cnt_T As Decimal
    '   Const------
    Dim mTxtBox As NnsTextBox.NnsTextBox '   フォーカス退避用ワークテキストボックス
    Dim mintTag As Integer '   IDの退避Ｎｏename
    ''' <summary>
    ''' True only when Load opened the connection itself through pfcDBOpen. FormClosed closes
    ''' gobjCommDB.mcnnMate only in that case, so a connection that was already open before Load is
    ''' left to whoever opened it.
    ''' </summary>
    Dim mblnDBOpen As Boolean
    ''' <summary>
    ''' Raw command line captured in Load before the definition is read. subXml_to_項目Data splits it
    ''' on commas into gudtCommandData, so the capture has to come first.
    ''' </summary>
    Dim mstrCommand As String
    ''' <summary>
    ''' Function key slots. Each constant indexes the CntFP arrays and the form's Fkey array, which
    ''' Shown fills for slots 1 to 24. The label shown on a key is set separately, so slot 13 is
    ''' labelled "F1 " and slot 17 "F5 ".
    ''' </summary>
    Private Const C_F終了 As Integer = 1
    Private Const C_F中止 As Integer = 3
    Private Const C_F印刷 As Integer = 5
    Private Const C_F即印刷 As Integer = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_FＣＳＶ As Integer = 8
    Private Const C_F実行 As Integer = 12
    Private Const C_F検索 As Integer = 11
    Private Const C_F担当 As Integer = 13
    Private Const C_F設定 As Integer = 17
    ''' <summary>
    ''' Row indices into gudt項目Data, one per definition row. subXml_to_項目Data parses each Xml field
    ''' into the row of the constant with the matching name, and SubSyohn_Get and ShownGo address
    ''' the same rows through their text boxes.
    ''' </summary>
    Private Const C_店舗 As Integer = 1
    Private Const C_年月 As Integer = 2
    Private Const C_日付 As Integer = 3
    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入先 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_商品 As Integer = 9
    Private Const C_得意先 As Integer = 10
    Private Const C_担当者 As Integer = 11
    Private Const C_担当者変更 As Integer = 91
    Private Const C_クラス As Integer = 12
    Private Const C_委託 As Integer = 13
    Private Const C_レポート As Integer = 14
    Private Const C_レジ As Integer = 15
    ''' <summary>
    ''' Indices into the checkbox, radio and report-header arrays. This class fills only indices 1
    ''' and 2 of the checkbox and radio arrays and 1 to 4 of the header array.
    ''' </summary>
    Private Const C_チェック1 As Integer = 1
    Private Const C_チェック2 As Integer = 2
    Private Const C_ラジオ1 As Integer = 1
    Private Const C_ラジオ2 As Integer = 2
    Private Const C_ヘッダー1 As Integer = 1
    Private Const C_ヘッダー2 As Integer = 2
    Private Const C_ヘッダー3 As Integer = 3
    Private Const C_ヘッダー4 As Integer = 4
    ''' <summary>
    ''' Row index of the title row.
    ''' </summary>
    Private Const C_基本 As Integer = 0
    Private Const C_バラ As Integer = 1

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread. Application.Run keeps the
    ''' message loop alive until this launcher closes, which follows the end of the print range
    ''' dialog.
    ''' </summary>
    <System.STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New mFrmSK5112)
    End Sub

    ''' <summary>
    ''' Runs on each close of the launcher. The staff number, staff level and last CSV write path go
    ''' back into the initial settings before psb共通終了 is called and before gobjCommDB is released.
    ''' Format "#0" writes staff 12 as "12" and 0 as "0".
    ''' </summary>
    Private Sub mFrmSK5112_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '============================
        '   終了処理
        '============================

        '------------------------------------
        '   共通クラスの後処理
        '------------------------------------
        '初期設定の退避処理
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "#0")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()

        ' Only a connection opened in Load is closed here. When Load found mcnnMate already open,
        ' it lent that connection to the common object and left mblnDBOpen False.
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If

        '------------------------------------------------------------------------------
        '　Acce2000bオブジェクトの破棄 
        '------------------------------------------------------------------------------

        gobjCommDB = Nothing
        ' These helper objects and forms are released only after the connection is closed, because
        ' Load handed each of them that same connection.
        gobjTenpo = Nothing
        gobjDbnri = Nothing
        gobjBunri = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjMaker = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjClass = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrmプリント範囲 = Nothing


    End Sub

    ''' <summary>
    ''' The order of steps matters, because later steps read values set by earlier ones. Common
    ''' start-up runs first, then the connection, helper wiring, system date, initial settings,
    ''' command line, definition file and finally the system master. The definition read consumes
    ''' mstrCommand, and the system master lookup needs gintIni会社.
    ''' </summary>
    Private Sub mFrmSK5112_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '============================
        '   初期処理
        '============================

        'プログラムバーションセット
        gstrVER = "Ver " & Me.ProductVersion
        'プログラムパスセット
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        ' The common object receives the startup path before pfc共通開始 runs.
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '------------------------------------
        '   共通クラスの初期処理
        '------------------------------------
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' End stops the process immediately without raising FormClosed, so no settings are
            ' written back on this path or on the failed-connection path below.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        '------------------------------------
        '   データＢＡＳＥへの接続
        '------------------------------------
        If mcnnMate.State = System.Data.ConnectionState.Closed Then
            '共通クラスのDB open処理
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            Else
                ' After pfcDBOpen succeeds, the common object's connection becomes the shared
                ' mcnnMate. This form then owns it and marks it for closing in FormClosed.
                mcnnMate = gobjCommDB.mcnnMate  'ADD 0411
                'ADD 2013/02/22 start -------------------------------------------------------------------->>>>
                mblnDBOpen = True
                'ADD 2013/02/22 end   -------------------------------------------------------------------<<<<
            End If
        Else
            'UPD 2013/02/22 start -------------------------------------------------------------------->>>>
            gobjCommDB.mcnnMate = mcnnMate  'ADD 0411
            ' An mcnnMate that is already open is handed to the common object instead and is not
            ' closed by this form.
            mblnDBOpen = False
            'UPD 2013/02/22 end   -------------------------------------------------------------------<<<<
        End If
        ' Each helper object and form listed here receives the single connection chosen above, so
        ' their lookups run on one connection.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate                'ADD 2009/08/07
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate                  'ADD 2012/03/26
        gobjClass.mcnnMate = gobjCommDB.mcnnMate                'ADD 0227
        gobjSname.mcnnMate = gobjCommDB.mcnnMate                'ADD 0417
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate 'ADD

        ' Besides the connection, the helpers and the print range form are given the common object
        ' itself.
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjDbnri.mobjcommDB = gobjCommDB
        gobjBunri.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjKmf.mobjcommDB = gobjCommDB                         'ADD 2012/03/26
        gobjClass.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB

        gFrmプリント範囲.gobjCommDB = gobjCommDB


        '------------------------------------
        'ＤＢのシステム日付、時刻を取得する
        '------------------------------------
        gobjCommDB.pfcGetSysdate()

        ' Start date and time come from the database clock through pfcGetSysdate, not from the
        ' local machine.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '------------------------------------
        ' 初期設定の画面展開
        '------------------------------------
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        ' Initial settings are copied into globals one by one. Of these, the staff number, staff
        ' level and last CSV write path are the ones FormClosed writes back.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター   'ADD 20080416
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日   'ADD 0410
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示       'ADD 0411
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage   'ADD 0410

        '------------------------------------
        ' Commandデータ取り込み
        '------------------------------------
        mstrCommand = Command()

        '------------------------------------
        '   画面定義情報の取り込み
        '------------------------------------
        Call subXml_画面定義_Read()


        'システムＭＳＴ参照
        gobjSystm.subシステム_Clear_All()                               '   ワーク初期化
        ' The system master is keyed by company. After the work area is cleared, the company code
        ' goes into element 0 of mudtSYSTM, and element 0 then holds the result of fncシステム_get.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社        'ADD 0227
        gobjSystm.fncシステム_get()    'システムＭＳＴ取得

        ' The period start and closing day are taken from the record just read.
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME                        'ADD 2010.08.06
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME                          'ADD 2010.08.06

    End Sub

    '/////////////////////////
    '   Functionキー初期化
    '/////////////////////////
    Private Sub FrmSK5112_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Runs after Load. It wires this class to gFrmプリント範囲, hands over the parsed definition,
        ' prepares the header and function keys, applies the command line, and then blocks in
        ' ShowDialog for as long as the screen is used.
        Dim mintCount As Integer            '   For文 カウンタ変数

        ' Under Mono, Shown still runs after Load has closed the form, when FormClosed has already
        ' set gFrmプリント範囲 to Nothing.
        If gFrmプリント範囲 Is Nothing Then Exit Sub
        'ワーク初期化
        With gFrmプリント範囲
            'イベント属性定義
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            ' Handlers are attached before the dialog opens so that the form's events reach this
            ' class from the first moment. These include focus changes, function key clicks and
            ' the ShownGo signal.
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg

            ' The print range form receives the definition file name and the arrays this class
            ' filled. After each assignment both names refer to one array, so later changes made
            ' through either name are seen by the other. subCommand_処理 relies on this.
            .mstr画面定義_File = mstr画面定義_File
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData
            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data

            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data

            ' The window title comes from Memo1 of the title row with both full-width and
            ' half-width spaces removed. A Memo1 of "タグ 簡易発行" gives gstrPGMID followed by
            ' "タグ簡易発行".
            gHeaderTitle = .gudt項目Data(0).mstrMemo1.TrimEnd
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")


            'ヘッダー情報設定
            .CntHP.mcntHP_Init()
            ' Header slots 0 to 8 carry the title, the name setting, the version and the labelled
            ' store, terminal and staff numbers. "####0" prints 0 as "0" and 12 as "12". Slots 9
            ' and 10 are left as mcntHP_Init set them.
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrIni名称
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

            ' The printer name fills header slot 11 only when the definition sets one; a file
            ' of an earlier version has no printer element at all.
            If Len(Trim(mXml画面定義.Xmlプリンター)) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター         'ADD 0410
            End If
            .CntHP.mcntHP_Disp()


            'ｆｋｅｙ項目初期化
            .CntFP.mcntFP_Init()

            '--- FuncKey#1 
            .CntFP.mcntFPintF_FUNC(0) = True
            ' Slot 0 is switched on as well as the individual keys. Each key entry takes an
            ' enabled flag, a key label, a button caption, and back and fore colours.
            .CntFP.mcntFPintF_FUNC(C_F終了) = True
            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "終了"
            .CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = Color.Black
            ' Stop, search, staff and settings start disabled in the CntFP table. The direct Fkey
            ' assignments further down switch them on.
            .CntFP.mcntFPintF_FUNC(C_F中止) = False
            .CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
            .CntFP.mcntFPstrB_NAME(C_F中止) = "中止"
            .CntFP.mcntFPcolBColor(C_F中止) = Color.LightPink
            .CntFP.mcntFPcolFColor(C_F中止) = Color.Red
            '--- FuncKey#3 
            .CntFP.mcntFPintF_FUNC(C_F印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
            .CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
            .CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
            .CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示
            '--- FuncKey#10 
            .CntFP.mcntFPintF_FUNC(C_F即印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
            .CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
            .CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
            .CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字
            '--- FuncKey#3 
            .CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
            .CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
            .CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ
            '--- FuncKey#3 
            .CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = True
            .CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
            .CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ
            '--- FuncKey#10 
            .CntFP.mcntFPintF_FUNC(C_F検索) = False
            .CntFP.mcntFPstrL_NAME(C_F検索) = "F11"
            .CntFP.mcntFPstrB_NAME(C_F検索) = "検索"
            .CntFP.mcntFPcolBColor(C_F検索) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F検索) = Color.Black
            '--- FuncKey#13
            .CntFP.mcntFPintF_FUNC(C_F担当) = False
            .CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
            .CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
            .CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F担当) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F設定) = False
            .CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
            .CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
            .CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F設定) = Color.Black

            ' Fkey slots 1 to 24 are seeded from the CntFP flags before the key bar is drawn. The
            ' Fkey assignments below then override them to give the initial state.
            For mintCount = 1 To 24
                .Fkey(mintCount) = .CntFP.mcntFPintF_FUNC(mintCount)
            Next

            .CntFP.cntsubFP_Disp(1)

            'ADD 2010/09/17 start --------------------------------------------------->>>>
            .mblnChk_Cancel = False
            'ADD 2010/09/17 end   --------------------------------------------------<<<<


            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            ' Initial key state: exit, stop, search, staff and settings are on. Show, immediate
            ' print, PDF and CSV stay off until a product is read successfully in SubSyohn_Get.
            ' subFkey_Function is called after the flags are set.
            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F印刷) = False
            .Fkey(C_F即印刷) = False
            .Fkey(C_FＰＤＦ) = False
            .Fkey(C_FＣＳＶ) = False
            .Fkey(C_F検索) = True
            .Fkey(C_F担当) = True        'ADD 2014/02/11
            .Fkey(C_F設定) = True

            .subFkey_Function()
            '-----------------------------------------------------------------------
            'StyoreNoによる初期処理
            '-----------------------------------------------------------------------
            If gintIni処理店舗 = 99999 Then '本部ならは店舗チェック

                ' When the processing store setting is 99999, both entries of checkbox group 1 are
                ' checked; any other value checks only the first entry. ShownGo and Sub画面初期化 use
                ' the same test to decide whether focus starts on the store box or the product
                ' box.
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = True
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = True
            Else
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = True
                .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = False
            End If

            ' The first entry of radio group 1 is preselected on every start.
            .gudtラジオボックス項目Data(C_ラジオ1).mblnchkNm1_Chk = True


            'データ取得処理へ
            Call subCommand_処理()

            ' ShowDialog blocks until the print range form closes. Until then, all work happens in
            ' the event handlers of this class.
            .ShowDialog()

            ' Mono does not close a disabled form, so the launcher is enabled before it closes.
            Me.Enabled = True
            Me.Close()

        End With

    End Sub

    ''' <summary>
    ''' Selects the period entry of radio group 2 from the first command-line field, and only when
    ''' that group's flag from the definition is 1. The default definition sets that flag to 0, so
    ''' with a generated file nothing here changes.
    ''' </summary>
    Private Sub subCommand_処理()

        With gFrmプリント範囲

            '------------------------------------------------------------------ 部門
            If .gudtラジオボックス項目Data(C_ラジオ2).mintFlag = 1 Then

                ' In VB, a string compared with Nothing by = is also equal when it is empty. So an
                ' empty or absent first field selects entry 6, and so do non-numeric text and the
                ' value 0.
                If gudtCommandData(1).mstrConnand = Nothing Then
                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                ElseIf IsNumeric(gudtCommandData(1).mstrConnand) = False Then
                    '数字以外なら全て選択とみなす
                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                ElseIf CInt(gudtCommandData(1).mstrConnand) = 0 Then
                    '数値０なら全て選択とみなす
                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                Else
                    ' Values 1 to 5 select entries 1 to 5, and 6 or any other whole number selects
                    ' entry 6. CInt rounds, so "2.6" selects entry 3 and "-4" falls through to
                    ' entry 6. A numeric field beyond the Integer range makes CInt throw
                    ' OverflowException.
                    Select Case CInt(gudtCommandData(1).mstrConnand)

                        Case 1
                            '日次
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm1_Chk = True
                        Case 2
                            '週次
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm2_Chk = True
                        Case 3
                            '月次
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm3_Chk = True
                        Case 4
                            '四半期次
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm4_Chk = True
                        Case 5
                            '年次
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm5_Chk = True
                        Case 6
                            '計で設定
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                        Case Else
                            '計で設定
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                    End Select
                End If
            End If

        End With

    End Sub


    '/////////////////////////
    '  デフォルトコンストラクタ（起動時にの次に呼び出される）
    '　　フォームを初期化したときに起動する
    '/////////////////////////
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    '============================
    'XMLへのシリアライズ処理
    '============================
    Private Sub subXml_画面定義_Read()

        '   パスの作成
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
        ' When the file exists, it is deserialized and split into the item arrays inside one Try.
        ' Any exception in either step, such as a row with too few fields or a non-numeric number,
        ' shows message 90 when that message can be fetched and then closes the form.
        If System.IO.File.Exists(mstrXml画面定義_File) Then
            Dim myXmlReader As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                ' Deserialize returns Object, which is converted implicitly to the XmlData
                ' structure.
                mXml画面定義 = serializer.Deserialize(myXmlReader)
                ' The reader is closed before the split, so the file is released even if the split
                ' fails. The Catch closes it again, which a StreamReader tolerates.
                myXmlReader.Close()

                '----------------------------------------------------------------
                '   メモリー上の項目別にデータを振り分け
                '----------------------------------------------------------------
                subXml_to_項目Data()  ' 項目別に格納

            Catch ex As Exception
                '例外が発生したときの処理
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' Closing the reader here covers a failure inside Deserialize, where the earlier
                ' Close was never reached.
                myXmlReader.Close()
                ' Mono does not close a disabled form.
                Me.Enabled = True
                Me.Close()

            End Try

        Else
            '無かった場合でも作成する
            Call subXML_NoFile()
            '----------------------------------------------------------------
            '   メモリー上の項目別にデータを振り分け
            '----------------------------------------------------------------
            subXml_to_項目Data()  ' 項目別に格納

        End If

    End Sub

    ''' <summary>
    ''' Builds the default definition in memory and saves it, replacing any file at the path. Each
    ''' item row is "Dummy" followed by the columns listed in Xml名称 and ends with a comma. Xml名称
    ''' only documents those columns; nothing in this class parses it.
    ''' </summary>
    Private Sub subXML_NoFile()

        '画面見だし
        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        ' Of the title row, this class uses Memo1 as the window and header title in Shown.
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,タグ簡易発行処理                                    ,                  ,"
        ':::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::

        'F01 店舗
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:   ,0001,003,0050,0100,0001,0001,0003,00001,0000,店舗                  ,000000000,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        '':::::#####::::::::::############:::::###################::::::X##########::::########:::########::::::::###########************************************

        'F02 年月
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0000,000,0220,0176,0000,0000,0900,00000,0002,年月                  ,000000000,0000000000000,0000000999999,0000000005,00000000,年月を設定してください。                                   ,                  ,"
        '':::::#####::::::::::############:::::###################::::::X##########::::########:::########::::::::###########************************************

        'F03 日付
        mXml画面定義.Xml日付 = "Dummy,店頭投入日:    ,0001,001,0500,0300,0999,0000,0000,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000010,00000000,日付を設定してください。                                   ,                  ,"
        '':::::#####::::::::::############:::::###################::::::X##########::::########:::########::::::::###########************************************

        'F04 大分類
        mXml画面定義.Xml大分類 = "Dummy,商品名称:    ,0001,004,0500,0150,0999,0000,0000,00000,0000,大分類                ,000000000,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        '':::::#####::::::::::############:::::###################::::::X##########::::########:::########::::::::###########************************************

        'F05 分類
        mXml画面定義.Xml分類 = "Dummy,ｶﾗｰ/ｻｲｽﾞ: 　　 ,0001,005,0500,0180,0999,0000,0000,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        '':::::#####::::::::::############:::::###################::::::X##########::::########:::########::::::::###########************************************

        'F06 部門
        mXml画面定義.Xml部門 = "Dummy,ｱｲﾃﾑ名:        ,0001,006,0500,0210,0999,0000,0000,00001,0000,部門                  ,000000000,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"

        'F07 仕入先
        mXml画面定義.Xml仕入先 = "Dummy,買取/季節:   ,0001,007,0500,0270,0999,0000,0000,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        '
        'F08 メーカー
        mXml画面定義.Xmlメーカー = "Dummy,ブランド:  ,0001,008,0500,0240,0999,0000,0000,00001,0000,メーカー              ,000000000,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        'F09 商品コード
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0001,010,0050,0150,0002,0001,0000,00001,0000,商品　　              ,000000000,0000000000000,0999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"

        'F10 得意先
        mXml画面定義.Xml得意先 = "Dummy,品番区分:    ,0001,012,0500,0330,0999,0000,0000,00001,0000,得意先　              ,000000000,0000000000000,0999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"

        'F11 担当者
        mXml画面定義.Xml担当者 = "Dummy,品番:      　,0001,011,0500,0360,0999,0000,0000,00001,0000,担当者　　            ,000000000,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        ' Worked example of an item row: this one parses to caption "売価(込み):  ", Flag 1, Key 9,
        ' PosX 500, PosY 420, Index 999, TabStop 0, Home 0, Order 1, Note 0, InitFrom 0, InitTo
        ' 9999, NnsMaxByte 4 and CopyFlag 1. The caption differs from the row name, and
        ' SubSyohn_Get fills this row's box with mdecUKINS.
        mXml画面定義.Xmlクラス = "Dummy,売価(込み):  ,0001,009,0500,0420,0999,0000,0000,00001,0000,クラス　　            ,000000000,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        ' The row after it is captioned 売価(抜き), and its box receives mdecUKIN from SubSyohn_Get.
        mXml画面定義.Xml委託 = "Dummy,売価(抜き):    ,0001,019,0500,0450,0999,0000,0000,00001,0000,委託　　　            ,000000000,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,商品番号   ,0001,015,0500,0390,0999,0000,0000,00001,0000,レポート　            ,000000000,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。　０－９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0000,020,0220,0480,0000,0000,0000,00001,0000,レジ番号　            ,000000000,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"

        ' Checkbox and radio rows use a different layout. Field 0 is a label that is never read,
        ' field 1 is the group flag and field 2 the group caption. Fields 3 to 6 are the group
        ' position and size, followed by six blocks of flag, X, Y and caption. Here group 1 has
        ' flag 1, sits at 450,100 with size 550 by 450, and all six entry flags are 0.
        mXml画面定義.Xmlチェック1 = "Use     ,1,印字内容　　　,450,100,550,450,0,152,024,個別店舗,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
        mXml画面定義.Xmlチェック2 = "使用禁止,0,プリント店舗  ,222,400,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"

        ' Radio rows share the checkbox layout. Radio group 2 has group flag 0 here, which keeps
        ' subCommand_処理 from acting, and its six entries, from daily through period, are each
        ' flagged 1.
        mXml画面定義.Xmlラジオ1 = "　使用禁止,0,プリント明細  ,220,520,590,062,1,152,024,部門別  ,1,388,024,仕入先別  ,0,352,024,店舗別  ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,"
        mXml画面定義.Xmlラジオ2 = "　使用禁止,0,期間指定      ,220,114,220,300,1,060,040,日 次   ,1,060,080,週      ,1,060,120,月　次  ,1,060,160,４半期  ,1,060,200,年　次  ,1,060,240,期間指定,"


        ' Report header rows hold "Dummy" and empty fields. sub帳票ヘッダー項目定義変換処理 reads fields 1 to
        ' 30, so a header row needs at least 31 fields.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        ' An empty printer name leaves header slot 11 unset in Shown and makes gstrPrinterNm
        ' empty.
        mXml画面定義.Xmlプリンター = ""         'ADD 0410

        'XMLに値を書き込み
        Dim writer As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        ' Every field of mXml画面定義 is written as an element in Shift_JIS, replacing the file.
        ' StreamWriter needs the INI folder under the startup path to exist already; otherwise it
        ' throws DirectoryNotFoundException.
        serializer.Serialize(writer, mXml画面定義)
        writer.Close()

    End Sub


    '============================
    'メモリー上の項目別にデータを振り分け
    '============================
    Private Sub subXml_to_項目Data()
        ' Splits each comma-separated definition row and stores its fields in the global arrays by
        ' row index. The trailing comma of each row adds an empty last element, which no parser
        ' reads.
        Dim mstrData() As String


        'Order番号をセット
        gudt項目Data(0).mintHome = C_レポート

        ' Each Split result goes to the parser for that row index. Splitting an empty or absent
        ' field yields one empty element, so the parser's reads from index 1 on throw. When called
        ' inside the Try of subXml_画面定義_Read, that ends in the definition error message.
        mstrData = Split(mXml画面定義.Xmlタイトル, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_基本)

        mstrData = Split(mXml画面定義.Xml店舗, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_店舗)
        mstrData = Split(mXml画面定義.Xml年月, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_年月)
        mstrData = Split(mXml画面定義.Xml日付, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_日付)
        mstrData = Split(mXml画面定義.Xml大分類, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_大分)
        mstrData = Split(mXml画面定義.Xml分類, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_分類)
        mstrData = Split(mXml画面定義.Xml部門, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_部門)
        mstrData = Split(mXml画面定義.Xml仕入先, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_仕入先)
        mstrData = Split(mXml画面定義.Xmlメーカー, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_メーカー)
        mstrData = Split(mXml画面定義.Xml商品, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_商品)
        mstrData = Split(mXml画面定義.Xml得意先, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_得意先)
        mstrData = Split(mXml画面定義.Xml担当者, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_担当者)
        mstrData = Split(mXml画面定義.Xmlクラス, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_クラス)
        mstrData = Split(mXml画面定義.Xml委託, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_委託)
        mstrData = Split(mXml画面定義.Xmlレポート, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_レポート)
        mstrData = Split(mXml画面定義.Xmlレジ, ",")
        '項目別に記憶
        Call sub各項目定義変換処理(mstrData, C_レジ)

        ' Checkbox and radio rows go to their own parsers, which read 31 fields instead of the 19
        ' of an item row.
        mstrData = Split(mXml画面定義.Xmlチェック1, ",")
        Call subチェックボックス定義変換処理(mstrData, C_チェック1)
        mstrData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(mstrData, C_チェック2)

        mstrData = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(mstrData, C_ラジオ1)
        mstrData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(mstrData, C_ラジオ2)

        '        ヘッダー項目ゲット
        mstrData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        '項目別に記憶
        Call sub帳票ヘッダー項目定義変換処理(mstrData, C_ヘッダー1)
        mstrData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        '項目別に記憶
        Call sub帳票ヘッダー項目定義変換処理(mstrData, C_ヘッダー2)
        mstrData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        '項目別に記憶
        Call sub帳票ヘッダー項目定義変換処理(mstrData, C_ヘッダー3)
        mstrData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        '項目別に記憶
        Call sub帳票ヘッダー項目定義変換処理(mstrData, C_ヘッダー4)

        ' The printer name is kept in gstrPrinterNm exactly as read, including trailing spaces.
        gstrPrinterNm = mXml画面定義.Xmlプリンター                         'ADD 20080414

        'Ｃｏｍｍａｎｄ項目ゲット
        mstrData = Split(mstrCommand, ",")
        '項目別に記憶
        Call subＣｏｍｍａｎｄ項目定義変換処理(mstrData)

    End Sub

    '============================
    'メモリー上のCommand項目へデータを振り分け
    '============================
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)
        ' The first five comma-separated command-line fields go to gudtCommandData(1) through (5),
        ' field n to slot n+1, and further fields are ignored. For "3,ABC", slot 1 is "3" and slot
        ' 2 is "ABC". An empty command line still yields one empty field, which sets slot 1 to an
        ' empty string.
        Dim intI As Integer
        For intI = 0 To strData.GetUpperBound(0)
            Select Case intI
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next

    End Sub


    '============================
    'メモリー上の帳票ヘッダー項目へデータを振り分け
    '============================
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Copies fields 1 to 30 of the row into HeaderNm1 to HeaderNm30 of the given header index,
        ' skipping field 0. A row with fewer than 31 fields throws IndexOutOfRangeException.
        With gudt帳票ヘッダー項目Data(intI)

            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)

        End With


    End Sub


    '============================
    'メモリー上のチェックボックス項目へデータを振り分け
    '============================
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Field positions map to fixed members. Field 1 is the flag, 2 the caption and 3 to 6 the
        ' position and size. Fields 7+4k to 10+4k are the flag, X, Y and caption of entry k+1, for
        ' k from 0 to 5, so entry 6 uses fields 27 to 30. Fields are assigned as text and
        ' converted implicitly to each member's type, so non-numeric text in a field whose member
        ' is numeric fails here.
        With gudtチェックボックス項目Data(intI)
            '項目0
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)

            '項目1
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)

            '項目2
            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10)

            '項目3
            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14)

            '項目4
            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18)

            '項目5
            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22)
            '項目6
            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26)

            '項目7
            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30)

        End With


    End Sub

    '============================
    'メモリー上のラジオボタン項目へデータを振り分け
    '============================
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Same field layout as the checkbox parser, writing into gudtラジオボックス項目Data. The checked
        ' state of the entries is set elsewhere, by Shown and subCommand_処理.
        With gudtラジオボックス項目Data(intI)
            '項目0
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)

            '項目1
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)

            '項目2
            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10)

            '項目3
            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14)

            '項目4
            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18)

            '項目5
            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22)
            '項目6
            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26)

            '項目7
            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30)

        End With

    End Sub


    '============================
    'メモリー上の項目へデータを振り分け
    '============================
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Fields 1 to 18 of an item row map to the members in the order of the Xml名称 columns.
        ' Numbers go through CInt or CLng, which accept leading zeros, so "0000000099999" becomes
        ' 99999. Blank or non-numeric text throws InvalidCastException.
        With gudt項目Data(intI)
            '項目0
            .mstrName = strData(1)
            .mintFlag = CInt(strData(2))
            .mintKey = CInt(strData(3))

            '項目1
            .mintPosX = CInt(strData(4))
            .mintPosY = CInt(strData(5))
            .mintIndex = CInt(strData(6))

            '項目2
            .mintTabStop = CInt(strData(7))
            .mintHome = CInt(strData(8))
            .mintOrder = CInt(strData(9))
            .mintNoteFlag = CInt(strData(10))

            '項目3
            .mstrNoteContents = strData(11)
            .mintToTxtFlag = CInt(strData(12))
            .mlngInitFrom = CLng(strData(13))

            '項目4
            .mlngInitTo = CLng(strData(14))
            .mintNnsMaxByte = CInt(strData(15))
            .mintCopyFlag = CInt(strData(16))
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)

        End With

    End Sub

    '//////////////////////
    '　　商品マスタ 内容取得(選択画面名表示)
    '//////////////////////
    Private Function FncSyohn_Get_Min() As Boolean

        ' Looks up the product typed in the product box for the store in the store box. The
        ' function exits without a lookup when either box is empty or the product code is 0. It
        ' returns True on every path, so the result never tells a found product from a missing
        ' one.
        Dim IntTenpo As Integer
        Dim LngSyohn As Long
        FncSyohn_Get_Min = True                'ADD 2010/09/17

        With gFrmプリント範囲

            '--- 店舗OR商品コードなし
            If .txt店舗From.Text = Nothing Then
                Exit Function
            End If
            If .txt商品From.Text = Nothing Then
                Exit Function
            End If

            ' Both boxes are converted with CInt and CLng, so they must hold numbers by now. A
            ' 13-digit product code fits in a Long but would overflow an Integer.
            IntTenpo = CInt(.txt店舗From.Text)
            LngSyohn = CLng(.txt商品From.Text)

            '--- 0の場合
            If LngSyohn = 0 Then
                Exit Function
            End If

            With gobjSyohn
                .mintKaisya = gintIni会社              '   会社コード
                .mintTenpo = IntTenpo
                .mlngCd = LngSyohn      '   商品コード
                ' fncSyohn_Check is a first existence test. SubSyohn_Get then reads the full
                ' record with fnc商品_get, and a missing product produces the same message from
                ' either step.
                If .fncSyohn_Check() = True Then

                    'UPD 2010/09/17 start -------------------->>>>
                    Call SubSyohn_Get(IntTenpo, LngSyohn)
                    'UPD 2010/09/17 end   --------------------<<<<

                Else
                    'ADD 2010/09/17 start -------------------->>>>
                    MsgBox("商品コード: " & Format(LngSyohn, "0") & " は登録されていません。")
                    'ADD 2010/09/17 end   --------------------<<<<
                End If
            End With
        End With


    End Function


    ''' <summary>
    ''' Reads one product record and spreads it over the display boxes of the print range form.
    ''' subData_PrintGet reads those boxes back with the same pairing, for example product name into
    ''' txt大分類From, so a change on one side needs the same change on the other. Prices are written
    ''' with "#,##0", so 1980 shows as "1,980".
    ''' </summary>
    Private Sub SubSyohn_Get(ByVal intTENPO As Integer, ByVal lngCD As Long)

        With gobjSyohn

            'ワーク初期化
            .sub商品_Clear_All()
            ' The lookup key is company, store and code in element 0, set after the clear so no
            ' earlier record leaks into the key.
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = intTENPO '店舗
            .mudtSYOHN(0).mlngCD = lngCD

            If .fnc商品_get = True Then '商品コードが有効なら移動先へ行く

                With gFrmプリント範囲
                    '画面Disp用名称マスターセット
                    '===== 2010/12/21 =====
                    '--- 商品名称
                    .lbl商品NmFrom.Text = gobjSyohn.mudtSYOHN(0).mstrNM
                    '--- 大分類
                    .txt大分類From.Text = gobjSyohn.mudtSYOHN(0).mstrNM
                    '--- 分類
                    .txt分類From.Text = gFncColor_Nm_Get(gobjSyohn.mudtSYOHN(0).mintCOLONO)
                    '--- サイズ
                    .txt分類To.Text = gFncSize_Nm_Get(gobjSyohn.mudtSYOHN(0).mintSIZENO)
                    '--- 部門
                    .txt部門From.Text = gFncBumon_Nm_Get(gobjSyohn.mudtSYOHN(0).mintBUMON)
                    '--- メーカー
                    .txtメーカーFrom.Text = Format(gobjSyohn.mudtSYOHN(0).mintMAKER, "0")
                    '--- 仕入先
                    Select Case gobjSyohn.mudtSYOHN(0).mintITAK
                        ' Only the values 0 and 1 set this box, to "カイ" and "イ". Any other value
                        ' leaves whatever text the box already held.
                        Case 0        'カイトリ
                            .txt仕入先From.Text = "カイ"
                        Case 1        'イタク
                            .txt仕入先From.Text = "イ"
                    End Select

                    '--- 2010.04.19
                    '--- 季節
                    .txt仕入先To.Text = gFncKisetu_Nm_Get(gobjSyohn.mudtSYOHN(0).mintKISETU)
                    '--- 店頭投入日
                    .txt日付From.Text = Format(gobjSyohn.mudtSYOHN(0).mintSSDATE, "0")
                    '--- 得意先
                    .txt得意先From.Text = gFncSNAME_Nm_Get(gobjSyohn.mudtSYOHN(0).mintHINKUBN1, gobjSyohn.mudtSYOHN(0).mintHINKUBN2)
                    '--- 担当者
                    .txt担当者From.Text = gobjSyohn.mudtSYOHN(0).mstrHINBAN
                    '--- レポート
                    .txtレポートFrom.Text = Format(gobjSyohn.mudtSYOHN(0).mlngCD, "0")
                    '--- クラス
                    .txtクラスFrom.Text = Format(gobjSyohn.mudtSYOHN(0).mdecUKINS, "#,##0")
                    '--- 委託
                    .txt委託From.Text = Format(gobjSyohn.mudtSYOHN(0).mdecUKIN, "#,##0")

                    '===== 2010/12/21 =====

                    .Fkey(C_F終了) = True
                    ' A successful read switches on show and immediate print and switches off
                    ' search, staff and settings. Sub画面初期化 restores the initial state, so printing
                    ' is offered only while a product that was read is on screen.
                    .Fkey(C_F中止) = True
                    .Fkey(C_F印刷) = True
                    .Fkey(C_F即印刷) = True
                    .Fkey(C_FＰＤＦ) = False
                    .Fkey(C_FＣＳＶ) = False
                    .Fkey(C_F検索) = False
                    .Fkey(C_F担当) = False
                    .Fkey(C_F設定) = False
                    .subFkey_Function()
                End With
            Else
                'UPD 2010/09/17 start -------------------->>>>
                MsgBox("商品コード: " & Format(lngCD, "0") & " は登録されていません。")
                'UPD 2010/09/17 end   --------------------<<<<
            End If

        End With

    End Sub

    ''' <summary>
    ''' Copies the display boxes into gItemData for the print form. Within this class, the show and
    ''' immediate print keys are enabled only after a successful read in SubSyohn_Get, so the
    ''' numeric boxes hold numbers here. CDec reads back the "#,##0" text, so "1,980" becomes 1980
    ''' where the comma is the group separator.
    ''' </summary>
    Private Sub subData_PrintGet()

        With gFrmプリント範囲
            '--- 大分類
            gItemData.strNM = Trim(.txt大分類From.Text)
            '--- 分類
            gItemData.strCOLOR = Trim(.txt分類From.Text)
            '--- サイズ
            gItemData.strSIZE = Trim(.txt分類To.Text)
            '--- 部門
            gItemData.strBUMON = Trim(.txt部門From.Text)
            '--- メーカー
            gItemData.intMaker = CInt(.txtメーカーFrom.Text)
            '--- 仕入先
            Select Case gobjSyohn.mudtSYOHN(0).mintITAK
                ' The 0 and 1 branches copy the same text. The branch is chosen from the product
                ' record rather than the box, and any other value leaves gItemData.strITAK
                ' unchanged.
                Case 0        'カイトリ
                    gItemData.strITAK = Trim(.txt仕入先From.Text)
                Case 1        'イタク
                    gItemData.strITAK = Trim(.txt仕入先From.Text)
            End Select

            '--- 季節
            gItemData.strKISETU = Trim(.txt仕入先To.Text)
            '--- 店頭投入日
            gItemData.intSSDATE = CInt(.txt日付From.Text)
            '--- 得意先
            gItemData.strHInkubn = Trim(.txt得意先From.Text)
            '--- 担当者
            gItemData.strhinban = Trim(.txt担当者From.Text)
            '--- レポート
            gItemData.lngJAN = CLng(.txtレポートFrom.Text)
            '--- クラス
            gItemData.decUkinS = CDec(.txtクラスFrom.Text)
            '--- 委託
            gItemData.decUkin = CDec(.txt委託From.Text)

        End With

    End Sub

    '//////////////////////////////////////////////////////////////
    'テキストEnter処理
    '//////////////////////////////////////////////////////////////
    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)

    End Sub

    ''' <summary>
    ''' Handles the form's ShownGo event. Each product field becomes a disabled text display with
    ''' its name label and combo hidden, and its text is cleared. The upper boxes of the colour/size
    ''' and purchase/season rows move to x 800 with their range labels hidden. Only the free-text
    ''' box txt部門Free stays open for input.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()

        With gFrmプリント範囲

            '--- 大分類
            .lbl大分類NmFrom.Visible = False
            .cbo大分類From.Visible = False
            .txt大分類From.Enabled = False
            .txt大分類From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt大分類From.Width = 300
            .txt大分類From.TextAlign = HorizontalAlignment.Left
            .txt大分類From.Text = ""
            '--- 分類
            .lbl分類NmFrom.Visible = False
            .cbo分類From.Visible = False
            .txt分類From.Enabled = False
            .txt分類From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt分類From.Width = 150
            .txt分類From.TextAlign = HorizontalAlignment.Left
            .txt分類From.Text = ""
            .lbl分類から.Visible = False
            .lbl分類NmTo.Visible = False
            .cbo分類To.Visible = False
            .txt分類To.Enabled = False
            .txt分類To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt分類To.Left = 800
            .txt分類To.Width = 150
            .txt分類To.TextAlign = HorizontalAlignment.Left
            .txt分類To.Text = ""
            '--- 部門
            .lbl部門NmFrom.Visible = False
            .cbo部門From.Visible = False
            .txt部門From.Enabled = False
            .txt部門From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt部門From.Width = 300
            .txt部門From.TextAlign = HorizontalAlignment.Left
            .txt部門From.Text = ""
            '--- メーカー
            .lblメーカーNmFrom.Visible = False
            .cboメーカーFrom.Visible = False
            .txtメーカーFrom.Enabled = False
            .txtメーカーFrom.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txtメーカーFrom.Width = 300
            .txtメーカーFrom.TextAlign = HorizontalAlignment.Left
            .txtメーカーFrom.Text = ""
            '--- 仕入先
            .lbl仕入先NmFrom.Visible = False
            .cbo仕入先from.Visible = False
            .txt仕入先From.Enabled = False
            .txt仕入先From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt仕入先From.Width = 150
            .txt仕入先From.TextAlign = HorizontalAlignment.Left
            .txt仕入先From.Text = ""
            .lbl仕入先から.Visible = False
            .lbl仕入先NmTo.Visible = False
            .cbo仕入先To.Visible = False
            .txt仕入先To.Enabled = False
            .txt仕入先To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt仕入先To.Left = 800
            .txt仕入先To.Width = 150
            .txt仕入先To.TextAlign = HorizontalAlignment.Left
            .txt仕入先To.Text = ""
            '--- 日付
            .lbl日付NmFrom.Visible = False
            .cbo日付From.Visible = False
            .txt日付From.Enabled = False
            .txt日付From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt日付From.Width = 300
            .txt日付From.TextAlign = HorizontalAlignment.Left
            .txt日付From.Text = ""
            '--- 得意先
            .lbl得意先NmFrom.Visible = False
            .cbo得意先From.Visible = False
            .txt得意先From.Enabled = False
            .txt得意先From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt得意先From.Width = 300
            .txt得意先From.TextAlign = HorizontalAlignment.Left
            .txt得意先From.Text = ""
            '--- 担当者
            .lbl担当者NmFrom.Visible = False
            .cbo担当者From.Visible = False
            .txt担当者From.Enabled = False
            .txt担当者From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt担当者From.Width = 300
            .txt担当者From.TextAlign = HorizontalAlignment.Left
            .txt担当者From.Text = ""
            '--- クラス
            .lblクラスNmFrom.Visible = False
            .cboクラスFrom.Visible = False
            .txtクラスFrom.Enabled = False
            .txtクラスFrom.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txtクラスFrom.Width = 300
            ' Only the two price boxes, which receive "#,##0" amounts from SubSyohn_Get, are
            ' right-aligned; the other displays are left-aligned.
            .txtクラスFrom.TextAlign = HorizontalAlignment.Right
            .txtクラスFrom.Text = ""
            '--- 委託
            .txt委託From.Enabled = False
            .txt委託From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txt委託From.Width = 300
            .txt委託From.TextAlign = HorizontalAlignment.Right
            .txt委託From.Text = ""
            '--- レポート
            .txtレポートFrom.Enabled = False
            .txtレポートFrom.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.TEXT
            .txtレポートFrom.Width = 300
            .txtレポートFrom.TextAlign = HorizontalAlignment.Left
            .txtレポートFrom.Text = ""

            ' The free-text box is the one field the user can type in apart from the store and
            ' product boxes, and it is placed third in tab order.
            .txt部門Free.Visible = True
            .txt部門Free.ReadOnly = False
            .txt部門Free.TabStop = True
            .txt部門Free.Enabled = True
            .txt部門Free.TabIndex = 3

            'フォーカスセット
            If gintIni処理店舗 = 99999 Then '本部ならは店舗チェック

                ' Focus starts on the store box when the processing store setting is 99999, and on
                ' the product box otherwise, matching the checkbox choice made in Shown.
                .txt店舗From.Focus()

            Else

                .txt商品From.Focus()

            End If

        End With

    End Sub

    Public Sub gFrmプリント範囲_Disp_New_Go()
        With gFrmプリント範囲


        End With

    End Sub

    '//////////////////////////////////////////////////////////////
    'テキストChanged処理
    '//////////////////////////////////////////////////////////////
    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)

    End Sub

    '//////////////////////////////////////////////////////////////
    'フォーカスを失ったときの処理(LostFocus)
    '//////////////////////////////////////////////////////////////
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)

        ' The guard makes the handler do nothing once gFrmプリント範囲 has been set to Nothing, as
        ' FormClosed does.
        If gFrmプリント範囲 Is Nothing Then Exit Sub    'ADD 2012/03/26
        With gFrmプリント範囲

            ' A set mblnChk_Cancel skips the product check for one focus loss only, because the
            ' flag is reset to False below whatever happened. The product lookup runs only for the
            ' product From box.
            If .mblnChk_Cancel = False Then
                '品コード入力チェック
                Select Case e

                    ' 17 is the From box of the 商品 row (2 × C_商品 − 1), so leaving the product
                    ' box runs the product lookup.
                    Case 17        '商品From

                        '商品ファイル読込
                        Call FncSyohn_Get_Min()

                End Select
            End If
            .mblnChk_Cancel = False

        End With

    End Sub

    '============================
    'ラジオバタン
    '============================
    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)

        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    '============================
    'ラジオバタン②
    '============================
    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)

        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    '============================
    'ラジオバタン③
    '============================
    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)

        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    '============================
    'チェックバタン
    '============================
    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)

        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)

        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub


    '//////////////////////////////////////////////////////////////
    'フォーカスを得たときの処理(GotFocus)
    '//////////////////////////////////////////////////////////////
    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)

    End Sub
    '“＜＜＜＜＜ ｆ ｏ ｒｍ Ｅ ｖ ｅ ｎ ｔ Ｐ Ｒ Ｏ Ｃ ＞＞＞＞＞”
    Private Sub Sub画面初期化()

        ' Clears all display boxes and sets the product code to "0", which FncSyohn_Get_Min treats
        ' as no product.
        With gFrmプリント範囲

            .txt商品From.Text = "0"
            .txt大分類From.Text = ""
            .txt分類From.Text = ""
            .txt分類To.Text = ""
            .txt部門From.Text = ""
            .txtメーカーFrom.Text = ""
            .txt仕入先From.Text = ""
            .txt仕入先To.Text = ""
            .txt日付From.Text = ""
            .txt得意先From.Text = ""
            .txt担当者From.Text = ""
            .txtクラスFrom.Text = ""
            .txt委託From.Text = ""
            .txtレポートFrom.Text = ""

            'フォーカスセット
            If gintIni処理店舗 = 99999 Then '本部ならは店舗チェック

                .txt店舗From.Focus()

            Else

                .txt商品From.Focus()

            End If

            ' Keys return to the same initial state that Shown sets, so show and immediate print
            ' stay off until the next successful lookup.
            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F印刷) = False
            .Fkey(C_F即印刷) = False
            .Fkey(C_FＰＤＦ) = False
            .Fkey(C_FＣＳＶ) = False
            .Fkey(C_F検索) = True
            .Fkey(C_F担当) = True        'ADD 2014/02/11
            .Fkey(C_F設定) = True
            .subFkey_Function()
        End With

    End Sub
    ''' <summary>
    ''' Dispatches function key clicks raised by the print range form, where e is the key slot. The
    ''' progress bar and message line are reset and redrawn before any key's work, so a message from
    ''' the previous key does not linger.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)

        'ファンクションキーイベント発生  Click Proc

        Dim mFrmPrint As New mFrmRptPrint
        Dim mFrmSK5112_設定 As FrmSK5112_設定
        Dim Frm_SYOHN As mFrmSYOHN_Select

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(0) = 0
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)   'ADD 2012/04/12

            Select Case e
                Case C_F設定
                    ' The settings dialog is modal and is disposed as soon as it closes. The key
                    ' bar is then redrawn.
                    mFrmSK5112_設定 = New FrmSK5112_設定
                    mFrmSK5112_設定.ShowDialog()
                    mFrmSK5112_設定.Dispose()
                    mFrmSK5112_設定 = Nothing
                    .CntFP.cntsubFP_Disp(1)

                Case C_F終了

                    ' The staff number held by the print range form is copied back before closing,
                    ' so FormClosed stores it in the initial settings.
                    glngIni担当者 = .glngIni担当者

                    .Close()
                    Me.Close()
                Case C_F中止
                    Call Sub画面初期化()
                Case C_F印刷
                    Call subData_PrintGet()

                    ' gintPrintType is set to 1 for the show key and to 2 for immediate print
                    ' before mFrmPrint opens. The print form is disposed after it closes, and each
                    ' key press creates a new one.
                    gintPrintType = 1
                    mFrmPrint.ShowDialog()
                    mFrmPrint.Dispose()
                    mFrmPrint = Nothing

                Case C_F即印刷
                    Call subData_PrintGet()

                    gintPrintType = 2

                    ' Immediate print shows message 24 before the print form and message 25 after
                    ' it, each only when that message can be fetched. Refresh makes the first
                    ' message paint before the modal dialog takes over.
                    With gobjCommDB
                        If .FncGET_MSG(24, 24) = True Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                    gFrmプリント範囲.CntFP.Refresh()

                    mFrmPrint.ShowDialog()
                    mFrmPrint.Dispose()
                    mFrmPrint = Nothing

                    'メッセージ消去
                    With gobjCommDB
                        If .FncGET_MSG(25, 25) = True Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)


                Case C_F検索

                    With gFrmプリント範囲
                        ' OrElse stops before CInt when the store box is empty, so an empty box
                        ' and a store of 0 give the same prompt.
                        If .txt店舗From.Text = Nothing OrElse CInt(.txt店舗From.Text) = 0 Then
                            MsgBox("店舗を指定してください。")

                        Else
                            Frm_SYOHN = New mFrmSYOHN_Select
                            Frm_SYOHN.mintInKaisya = gintIni会社      'ヘッダーで初期設定した値を渡す
                            Frm_SYOHN.mintInTENPO = CInt(.txt店舗From.Text)
                            Frm_SYOHN.mstrTenpoNm = .lbl店舗NmFrom.Text
                            Frm_SYOHN.ShowDialog()

                            ' Only a confirmed selection fills the product box and runs the
                            ' lookup. The lookup then sets the display boxes and keys exactly as
                            ' for a typed code.
                            If Frm_SYOHN.mblnOutFlag = True Then
                                .txt商品From.Text = Format(Frm_SYOHN.mlngOutSYOHN, "0")

                                'errは商品単位
                                Call FncSyohn_Get_Min()
                            End If

                            Frm_SYOHN.Dispose()
                            Frm_SYOHN = Nothing

                        End If


                    End With


            End Select

        End With

        e = 0

    End Sub

    '====================
    '   入力チェックFunction
    '   引  数：   無し
    '   戻り値：  True=正常  False=異常
    '====================
    Private Function fnc実行条件チェック() As Boolean

        ' Returns False and shows message 17 on the key bar when the print range form has
        ' mblnERR_On set. It returns True otherwise, including when the message cannot be fetched.
        fnc実行条件チェック = True
        With gFrmプリント範囲
            'エラー　チェックON
            If .mblnERR_On = True Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                fnc実行条件チェック = False
                Exit Function
            End If
        End With

    End Function

    '============================
    '   Module-Local 構造体宣言 - XMLデータ構造
    '============================
    Public Structure XmlData
        ''' <summary>
        ''' Each field holds one comma-separated definition row, stored as the text of an element
        ''' with the same name. A field whose element is absent from the file stays Nothing after
        ''' deserialization, and splitting it then yields a single empty field.
        ''' </summary>
        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String
        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String
        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        '        ヘッダー項目
        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String
        Dim Xmlプリンター As String
    End Structure

End Class
