' Implements a modal product-lookup dialog: the caller sets the store, its name, multi-select and
' store-lock fields, shows the form, and after it closes reads mblnOutFlag and mlngOutSYOHN. The
' user enters a maker code, either typed, picked from the maker combo or chosen through the shared
' master-lookup dialog, plus a product number. F11 then queries the product master for that store,
' maker and number and binds the rows to the grid. Once results are shown, F11 is disabled and F12
' is enabled; F3 reverses this. F12, a double-click, or a click in the select column copies the
' current row's product code out and closes the form.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient
Imports clsCommDB.clsCommDB
Imports clsMAKER.clsMAKER

Public Class mFrmSYOHN_Select
    Structure XmlData 'XMLﾃﾞｰﾀ保存用

        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml部門 As String
        Dim Xmlメーカー As String
        Dim Xmlクラス As String
        Dim Xml登録日付 As String
        Dim Xml棚番号 As String
        Dim Xml商品名 As String
        Dim Xml検索方法 As String
        Dim Xml商品番号 As String
        Dim Xml価格 As String
        Dim Xmlレポート As String
        Dim Xml仕入先 As String
    End Structure

    '****************************
    '   呼び元からの入力
    '****************************
    '会社
    Public mintInKaisya As Integer
    '店舗
    Public mintInTENPO As Integer
    ''' <summary>
    ''' Store name written into the store label in Shown, next to the code taken from mintInTENPO.
    ''' </summary>
    Public mstrTenpoNm As String

    '複数選択可
    Public mblnMultiSelect As Boolean = False

    ''初期表示：初期表示可はTrue
    Public mbln初期表示 As Boolean = False

    '商品店舗Lock:Noは初期表示時商品マスタの０登録の有無
    ''1:選択有、2:選択無
    Public mintSyohnTenpoLock As Integer

    '仕入先選択可能
    Public mintSiire_Type As Integer = 0
    Public mstrSiire As String = "仕入先*:"
    Public mintSiire_CD As Integer = 0
    Public mstrSiire_NM As String = ""
    Dim mTxtBox As NnsTextBox.NnsTextBox

    ''' <summary>
    ''' Set to True only in subOutData_Set, so closing with F1 or the window box leaves it False.
    ''' </summary>
    Public mblnOutFlag As Boolean     'True:データあり、False:データなし    
    ''' <summary>
    ''' Filled from the current grid row just before the form closes; meaningful only when
    ''' mblnOutFlag is True.
    ''' </summary>
    Public mlngOutSYOHN As Long     '呼元へ渡す用

    Dim mconCONTROL As New Control
    ''' <summary>
    ''' Only element 4 is assigned, to txtMAKER, in Shown.
    ''' </summary>
    Dim cntTextBox(12) As TextBox

    ''' <summary>
    ''' Result table of the last search, used as the grid's DataSource; each search clears it and
    ''' reloads it.
    ''' </summary>
    Dim gdtbSyohn As New DataTable    '商品名取得用テーブル（DBの様に扱う）

    ''' <summary>
    ''' One command object is reused for every search; its parameters are cleared before each run so
    ''' the :HINBAN binding is never duplicated.
    ''' </summary>
    Dim mcmdMate As New OracleCommand   ' SQL-Command

    ''' <summary>
    ''' Kept as a field so the reader opened inside the Try can be closed after it.
    ''' </summary>
    Dim drdMate As OracleDataReader     ' データリーダー

    '========================================
    '　メイン用
    '========================================
    Dim mstrSQL As String        '実行時ＳＱＬ格納用
    '' SQL追記文字列格納用
    Dim mstrSQL_Main As String
    Dim mstrSQL_Where As String
    Dim mstrSQL_Order As String

    Private mDBTable As New DataTable

    '商品マスタ用
    Dim mintBumon_From As Integer      'FROM部門
    Dim mintBumon_To As Integer        'TO部門
    Dim mintMaker_From As Integer      'FROM商品
    Dim mintMaker_To As Integer        'TO商品
    Dim mintClass_From As Integer      'FROMクラス
    Dim mintClass_To As Integer        'TOクラス
    '商品マスタＦＲＯＭＴＯ日付のみ
    Dim mintDate_From As Integer    'FROMFILE日付:YYYYMM
    Dim mintDate_To As Integer      'TOFILE日付:YYYYMM
    '商品マスタＦＲＯＭＴＯYYYYのみ
    Dim mintTana_From As Integer    'FROMFILE日付:YYYY
    Dim mintTana_To As Integer      'TOFILE日付:YYYY

    Dim mintReport_From As Integer   'レポート区分開始
    Dim mintReport_To As Integer     'レポート区分終了

    ''' <summary>
    ''' Enabled flag per function key, indexed 1 to 24 like the key numbers; subFkey_Function copies
    ''' it to the key panel.
    ''' </summary>
    Dim Fkey(24) As Boolean
    Dim mintSysDate As Integer

    Dim mstrBumon As String
    Dim mstrMaker As String
    Dim mstrClass As String
    Dim mstrBumonNm As String
    Dim mstrMakerNm As String
    Dim mstrClassNm As String

    '========================================
    '　定数定義
    '========================================
    '//fキー定数//    
    Const F終了 As Integer = 1
    ''' <summary>
    ''' Each constant equals the number the key panel passes to CntFP_cntFkey_Down, e.g. F11 gives
    ''' 11.
    ''' </summary>
    Const F中止 As Integer = 3
    Const F全選択 As Integer = 5
    Const F全解除 As Integer = 6
    Const F全対外 As Integer = 8
    Const F全対象 As Integer = 7
    Const F検索 As Integer = 11
    Const F選択 As Integer = 12


    '========================================
    'プログラム定数
    '========================================
    Const mstrPGMID = "FrmSYOHN_FreeSelect"

    Const C_タイトル = 0
    Const C_店舗 = 1
    Const C_部門 = 2
    Const C_メーカー = 3
    Const C_クラス = 4
    Const C_登録日付 = 5
    Const C_棚番号 = 6
    Const C_商品名 = 7
    Const C_商品番号 = 8
    Const C_レポート = 10
    Const C_仕入先 = 11
    Const C_価格 = 9
    Const C_検索方法 = 1

    Public Const C_有効 As Integer = 1
    Public Const C_無効 As Integer = 0

    ''' <summary>
    ''' Validates the inputs, loads the matching products into gdtbSyohn and switches the keys from
    ''' search mode to select mode; any failed check shows a message and leaves the screen as it is.
    ''' </summary>
    Private Sub SubSyohn_Select_Main()

        '店舗コード
        Dim intTenpo As Integer
        ' Under Option Strict Off the text is converted implicitly; Shown always sets it from
        ' mintInTENPO.
        intTenpo = txt店舗.Text
        '検索キー
        Dim intMaker As Integer
        Dim strHinban As String

        ' In VB a String compared with Nothing is equal when empty, and Val gives 0 when no
        ' leading digits exist, so "", "0" and "abc" are all rejected.
        If txtMAKER.Text = Nothing _
        Or Val(txtMAKER.Text) = 0 Then
            MsgBox("商品検索条件を確認してください。")
            Exit Sub
        End If

        ' Blank or all-space product numbers are rejected the same way.
        If Trim(txtHINBAN.Text) = Nothing Then
            MsgBox("商品検索条件を確認してください。")
            Exit Sub
        End If

        intMaker = txtMAKER.Text
        strHinban = Trim(txtHINBAN.Text)

        gdtbSyohn.Clear()

        ''商品マスタから情報を取得

        If FncSyohn_Get_Main(intTenpo _
                                , intMaker _
                                , strHinban _
                                , gdtbSyohn) = False Then
            Exit Sub
        End If

        ' Zero rows is not an error from the query; it is reported here and the keys stay in
        ' search mode.
        If gdtbSyohn.Rows.Count = 0 Then
            MsgBox("品番に対する商品は検出されませんでした。")
            Exit Sub
        End If

        ' Selecting the first cell gives the grid a CurrentRow, which subOutData_Set needs if F12
        ' is pressed without clicking a row.
        With dgvSYOHN

            .DataSource = gdtbSyohn
            .Visible = True
            .Focus()
            .Rows(0).Cells(0).Selected = True
            Fkey(F検索) = False
            Fkey(F選択) = True
            Call subFkey_Function()

        End With

    End Sub

    '====================================================================
    '   概要：DBから商品マスタの取得
    '   引数：  
    '   戻値：True:取得成功、False:失敗
    '   機能：商品マスタを読み込む
    '   備考：
    '==================================================================== 

    Private Function FncSyohn_Get_Main(ByVal intTenpo As Integer, _
                                        ByVal intMaker As Integer, _
                                        ByVal strHinban As String, _
                                        ByRef dtbSYOHN As DataTable) As Boolean

        ' Builds one SELECT over the product master plus two outer joins to the name table, binds
        ' the product number as a parameter, and loads the reader into dtbSYOHN; returns False
        ' after logging when the query throws.
        Dim strSQL As String

        FncSyohn_Get_Main = True
        strSQL = ""

        'SELECT文
        strSQL = strSQL & " SELECT "
        ' NVL replaces nulls with 0 or a space, so the DataTable never holds DBNull in these
        ' columns.
        strSQL = strSQL & "  NVL(A.CD     ,0   ) AS CD "
        strSQL = strSQL & " ,NVL(A.NM     ,' ' ) AS NM "
        strSQL = strSQL & " ,NVL(B.NM     ,' ' ) AS COLOR "
        strSQL = strSQL & " ,NVL(C.NM     ,' ' ) AS SIZENM "
        strSQL = strSQL & " ,NVL(A.SSDATE ,0   ) AS SSDATE "
        strSQL = strSQL & " ,NVL(A.ZKOSU  ,0   ) AS ZKOSU "
        ' Constant text column, the seventh select item (index 6), which dgvSYOHN_CellClick treats
        ' as the select button.
        strSQL = strSQL & " ,'選択'              AS SEL "

        strSQL = strSQL & "  FROM SYOHN A ,SNAME B ,SNAME C "

        'WHERE文
        strSQL = strSQL & " WHERE A.KAISYA = " & gintIni会社
        ' Store and maker are Integers appended as text; only the free-text product number goes in
        ' as the bound :HINBAN parameter.
        strSQL = strSQL & "   AND A.TENPO  = " & intTenpo
        strSQL = strSQL & "   AND A.MAKER  = " & intMaker
        strSQL = strSQL & "   AND A.HINBAN = :HINBAN "
        ' Keeps only rows whose DELDATE is 0.
        strSQL = strSQL & "   AND A.DELDATE = 0 "
        ' The name table is joined twice: B with MAIN 8 on COLONO gives COLOR, and C with MAIN 6
        ' on SIZENO gives SIZENM. Every condition on B and C carries (+), so these conditions only
        ' narrow the name rows; a product with no matching name is still returned, with ' ' from
        ' NVL.
        strSQL = strSQL & "   AND A.KAISYA = B.KAISYA(+) "
        strSQL = strSQL & "   AND 8        = B.MAIN(+) "
        strSQL = strSQL & "   AND A.COLONO = B.SUB(+) "
        strSQL = strSQL & "   AND 0        < B.SUB(+) "
        strSQL = strSQL & "   AND A.KAISYA = C.KAISYA(+) "
        strSQL = strSQL & "   AND 6        = C.MAIN(+) "
        strSQL = strSQL & "   AND A.SIZENO = C.SUB(+) "
        strSQL = strSQL & "   AND 0        < C.SUB(+) "


        ' Sorts by the first select item, CD.
        strSQL = strSQL & " ORDER BY 1 "

        Try
            '  ＳＱＬ設定
            With mcmdMate
                .CommandText = strSQL
                .Connection = mcnnMate
                .Parameters.Clear()
                ' The name is given without the colon; it binds to :HINBAN in the WHERE text.
                .Parameters.AddWithValue("HINBAN", strHinban)
            End With
            '  ＳＱＬ発行
            drdMate = mcmdMate.ExecuteReader()

            'テーブルを初期化
            dtbSYOHN.Clear()

            'テーブルに移送
            dtbSYOHN.Load(drdMate, LoadOption.OverwriteChanges)
        Catch ex As Exception

            ' On failure the SQL text and the error are logged, the user is told, and False is
            ' returned; the caller then exits.
            gobjCommDB.psbログ出力ERR(mstrPGMID, strSQL, ex)
            MsgBox("商品マスタを読み込めませんでした。")
            FncSyohn_Get_Main = False

        End Try

        ' No reader exists when the first query of this dialog failed.
        If drdMate IsNot Nothing Then drdMate.Close()

    End Function
    ''' <summary>
    ''' Binds the maker combo to the maker table held by gFrmプリント範囲; it runs at the end of Load.
    ''' SelectionChangeCommitted indexes that same table by SelectedIndex, so items and rows must
    ''' stay in the same order.
    ''' </summary>
    Private Sub subCboメーカーFT_Set()

        With cboメーカーF
            '-- ｻﾌﾞ番号 メーカー.cboメーカーF
            .DataSource = gFrmプリント範囲.gdtbMaker
            .DisplayMember = "NM"

        End With

    End Sub

    ''' <summary>
    ''' メーカーコンボDropDown時の幅設定
    ''' </summary>
    ''' <param name="sender">対象オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub cboメーカーF_DropDown(ByVal sender As Object _
                                    , ByVal e As System.EventArgs) _
                                    Handles cboメーカーF.DropDown
        ' While the list is open, the combo is stretched left to start at txtMAKER while keeping
        ' its right edge; left and width are saved first so they can be restored.
        Dim usewidth As Integer

        With cboメーカーF
            '-- ｶﾗﾑの幅ｾｯﾄ
            intSaveMakerLeft = .Left                    ' 左端点保存
            intSaveMakerWidth = .Width                  ' 幅保存

            ' Example: txtMAKER.Left 100, combo Left 160 and Width 200 give 60 + 200 = 260, so the
            ' combo spans 100 to 360, the same right edge as before.
            usewidth = intSaveMakerLeft - txtMAKER.Left   ' 幅算出

            usewidth = usewidth + .Size.Width

            .SetBounds(txtMAKER.Left _
                    , .Top _
                    , usewidth _
                    , .Height)
            '-- ｻｲｽﾞ変更
            .MaxDropDownItems = 10             ' 表示項目数
        End With

    End Sub
    ''' <summary>
    ''' Puts the combo back to the bounds saved in DropDown.
    ''' </summary>
    Private Sub cboメーカーF_DropDownClose(ByVal sender As Object _
                                , ByVal e As System.EventArgs) _
                                Handles cboメーカーF.DropDownClosed

        With cboメーカーF

            .SetBounds(intSaveMakerLeft _
                        , .Top _
                        , intSaveMakerWidth _
                        , .Height)

            .Refresh()
        End With
        ' Moves focus to the control after txtMAKER in tab order, wrapping around, so entry
        ' continues past the maker field.
        Me.SelectNextControl(Me.txtMAKER, True, True, True, True)

    End Sub

    ''' <summary>
    ''' Written only in cboメーカーF_DropDown; both the close handler and the selection handler read
    ''' them back.
    ''' </summary>
    Private intSaveMakerLeft As Integer
    Private intSaveMakerWidth As Integer

    ''' <summary>
    ''' メーカーコンボ選択変更時
    ''' </summary>
    ''' <param name="sender">対象オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub cboメーカーF_SelectionChangeCommited(ByVal sender As Object _
                                            , ByVal e As System.EventArgs) _
                                            Handles cboメーカーF.SelectionChangeCommitted
        ' Restores the combo size, then copies the picked maker's code and name into the text box
        ' and label.
        Dim dr As DataRow

        ' Assumes the combo items are the rows of gdtbMaker in the same order, because the combo
        ' is bound to that table.
        dr = gFrmプリント範囲.gdtbMaker.Rows(cboメーカーF.SelectedIndex)

        With cboメーカーF
            .SetBounds(intSaveMakerLeft _
                        , .Top _
                        , intSaveMakerWidth _
                        , .Height)

            .Refresh()
        End With

        ' "####0" prints the code without leading zeros, e.g. 42 gives "42" and 0 gives "0".
        txtMAKER.Text = Format(CLng(dr.Item("CD")), "####0")
        lblメーカー名F.Text = dr.Item("NM").ToString
        Me.SelectNextControl(Me.txtMAKER, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Keeps focus on an empty maker box; otherwise it looks up the maker name for the entered code
    ''' and shows it, or clears the label when no maker is found.
    ''' </summary>
    Private Sub txtMaker_From_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMAKER.LostFocus
        Dim intMAKER As Integer

        If txtMAKER.Text = Nothing Then
            txtMAKER.Focus()
        Else
            ' Only the first 9 characters are converted, so the value stays below the Integer
            ' maximum of 2,147,483,647.
            intMAKER = Mid(txtMAKER.Text, 1, 9)
            ' The maker object takes its request as a one-element array holding the company and
            ' code; fncメーカ_get fills mstrNM on success.
            ReDim gobjMaker.mudtMAKER(0)
            gobjMaker.mudtMAKER(0).mintKAISYA = gintIni会社
            gobjMaker.mudtMAKER(0).mintCD = intMAKER

            If gobjMaker.fncメーカ_get = True Then
                lblメーカー名F.Text = gobjMaker.mudtMAKER(0).mstrNM
            Else
                lblメーカー名F.Text = Nothing
            End If
        End If

    End Sub

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。

    End Sub

#End Region

    ''' <summary>
    ''' フォームLoad
    ''' </summary>
    ''' <param name="sender">対象オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub mfrm_Load( _
                            ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                            Handles MyBase.Load


        ' Version text used later in the caption set by Shown.
        gstrVER = "Ver " & Me.ProductVersion

        ' クラスのコネクション
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        ' Every master-access object and the lookup dialog are given gobjCommDB's connection, so
        ' they all run on one session.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate

        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate

        'DB操作クラスの初期化処理
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB

        gobjSyohn.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjTenpo.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjBumon.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjMaker.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjClass.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjSiire.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path

        gobjSyohn.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log
        gobjTenpo.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log
        gobjBumon.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log
        gobjMaker.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log
        gobjClass.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log
        gobjSiire.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log

        ' The server date is read once here; the start date and time are kept from that single
        ' call.
        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ''フォーム初期化
        mfrm_load_sub()

        ' Binds the maker combo last, after the form and grid are configured.
        Call subCboメーカーFT_Set()

    End Sub

    ''' <summary>
    ''' フォームLoad初期化処理
    ''' </summary>
    Private Sub mfrm_load_sub()

        With Me

            ' KeyPreview makes the form's KeyDown see F1 to F24 before the focused control does.
            .KeyPreview = True                                  ' フォームのキープレビュー
            .StartPosition = FormStartPosition.CenterParent     'フォームの表示位置
            .MaximizeBox = False                                ' 最大化ボタン
            .MinimizeBox = False                                ' 最少化ボタン
            .FormBorderStyle = FormBorderStyle.Fixed3D          ' フォーム枠指定

        End With

        With dgvSYOHN
            .AllowUserToResizeRows = False
            .RowHeadersWidth = 30
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        ' Leaves the grid empty until the first search binds gdtbSyohn to it.
        dgvSYOHN.RowCount = 0

    End Sub

    ''' <summary>
    ''' Applies the caller's settings, sets up the function-key panel, and puts focus on the maker
    ''' code.
    ''' </summary>
    Private Sub mfrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown


        Me.Text = "FrmSYOHN_Select(" & gstrVER & ")"

        With Me

            ' When the lock equals C_有効 (1), the store fields are hidden; txt店舗 is still set from
            ' mintInTENPO below, so the search always uses the caller's store.
            If mintSyohnTenpoLock = C_有効 Then

                lbl店舗.Visible = False
                lbl店舗名.Visible = False
                txt店舗.Visible = False

                txt店舗.Text = "0"


            End If


            cntTextBox(4) = txtMAKER

            ' Resets the panel, then gives each used key its enabled flag, the label "F" plus its
            ' number, a caption and colours; F12 starts disabled until a search finds rows.
            .CntFP.mcntFP_Init()

            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(F終了) = True

            .CntFP.mcntFPstrL_NAME(F終了) = "F" & F終了
            .CntFP.mcntFPstrB_NAME(F終了) = "戻る"
            .CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(F終了) = Color.Black


            .CntFP.mcntFPintF_FUNC(F中止) = True
            .CntFP.mcntFPstrL_NAME(F中止) = "F" & F中止
            .CntFP.mcntFPstrB_NAME(F中止) = "中止"
            .CntFP.mcntFPcolBColor(F中止) = Color.LightPink
            .CntFP.mcntFPcolFColor(F中止) = Color.Red

            .CntFP.mcntFPintF_FUNC(F検索) = True
            .CntFP.mcntFPstrL_NAME(F検索) = "F" & F検索
            .CntFP.mcntFPstrB_NAME(F検索) = "検索"
            .CntFP.mcntFPcolBColor(F検索) = Color.LightGray
            .CntFP.mcntFPcolFColor(F検索) = Color.Black

            .CntFP.mcntFPintF_FUNC(F選択) = False
            .CntFP.mcntFPstrL_NAME(F選択) = "F" & F選択
            .CntFP.mcntFPstrB_NAME(F選択) = "選択"
            .CntFP.mcntFPcolBColor(F選択) = Color.WhiteSmoke
            .CntFP.mcntFPcolFColor(F選択) = Color.DarkGreen

            Dim i As Integer
            ' Copies the panel's flags into Fkey so later toggles start from this state.
            For i = 1 To 24

                Fkey(i) = .CntFP.mcntFPintF_FUNC(i)

            Next i

            .CntFP.cntsubFP_Disp(1)

            .dgvSYOHN.Visible = True

            ' Multi-select follows the caller, but subOutData_Set returns only the current row.
            .dgvSYOHN.MultiSelect = mblnMultiSelect

            '店舗は強制
            .txt店舗.Text = Format(mintInTENPO, "0")
            .lbl店舗名.Text = mstrTenpoNm
            ' Focus starts on the maker code, the first required input.
            .txtMAKER.Focus()


        End With

    End Sub

    ''' <summary>
    ''' Fkey有効/無効設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subFkey_Function()

        ' Pushes all 24 Fkey flags to the panel and redraws it; call it after every change to
        ' Fkey.
        Dim i As Integer
        For i = 1 To 24
            Me.CntFP.mcntFPintF_FUNC(i) = Fkey(i)
        Next i

        Me.CntFP.cntsubFP_Disp(1)

    End Sub

    ''' <summary>
    ''' キー操作処理
    ''' </summary>
    ''' <param name="sender">対象オブジェクト</param>
    ''' <param name="e">キープレスイベントデータ</param>
    Private Sub mfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Turns the key into its number, e.g. F11 is Keys.F11 - Keys.F1 + 1 = 11, and lets the
        ' panel decide whether that key is enabled before it raises cntFkey_Down.
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            Me.CntFP.cntFkey_Down_Chk(CInt(e.KeyCode) - System.Windows.Forms.Keys.F1 + 1)
        End If


    End Sub

    '------------------------------------------------------------------------------
    '   機能：ファンクションキークリック時処理
    '   引数：e 押下されたキー番号
    '   備考：
    '------------------------------------------------------------------------------
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        ' Dispatches panel key numbers; numbers with no case here are ignored.
        Select Case e

            Case F終了                              ' Ｆ１キー

                Me.Close()

            Case F中止                              ' Ｆ３キー

                ' Hides the results and returns to search mode; gdtbSyohn keeps its rows until the
                ' next search clears it.
                dgvSYOHN.Visible = False
                Fkey(F検索) = True
                Fkey(F選択) = False
                Call subFkey_Function()

            Case F検索                              ' Ｆ11キー

                Call SubSyohn_Select_Main()

            Case F選択                              ' Ｆ12キー

                Call subOutData_Set()

        End Select

        e = 0
    End Sub

    Private Sub txtMaker_From_KeyDown(ByVal sender As Object _
                                    , ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles txtMAKER.KeyDown

        ' Home, like a double-click, opens the shared master lookup for master 9, which fills the
        ' maker code and name.
        If e.KeyCode = Keys.Home Then
            subHome_Key_Down(9)
        End If

    End Sub

    Private Sub txtMAKER_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtMAKER.MouseDoubleClick
        subHome_Key_Down(9)
    End Sub

    ''' <summary>
    ''' ホームキー処理()
    ''' </summary>
    ''' <param name="intMaster"></param>
    ''' <remarks></remarks>
    Private Sub subHome_Key_Down(ByVal intMaster As Integer)

        ''フラグ初期化
        mstrBumon = Nothing
        ' Clears the class and related fields that a master-23 result could fill.
        mstrMaker = Nothing
        mstrClass = Nothing
        mstrBumonNm = Nothing
        mstrMakerNm = Nothing
        mstrClassNm = Nothing

        ' gFrmMs_Get is a shared dialog, so both condition blocks are reset on every call to keep
        ' settings from an earlier call from carrying over.
        With gFrmMs_Get

            '初期化
            .mblnInCond1_Flag = False                       '条件１使用フラグ
            .mstrInCond1_Name = Nothing       '条件１項目名
            .mlngInCond1_From = 0                              '条件１FROM
            .mlngInCond1_To = 0                                '条件１TO

            .mblnInCond2_Flag = False                       '条件２使用フラグ
            .mstrInCond2_Name = Nothing       '条件２項目名
            .mlngInCond2_From = 0                              '条件２FROM
            .mlngInCond2_To = 0                                '条件２TO

            .mintInMaster = intMaster
            .mintInKaisya = gintIni会社

            ' Only master 5 turns on condition 1, with range 0 to 9999; the dialog is then made
            ' 500 high, or 525 when condition 2 is also on.
            Select Case .mintInMaster
                Case 5

                    .mblnInCond1_Flag = True                       '条件１使用フラグ
                    .mstrInCond1_Name = Nothing     '条件１項目名
                    .mlngInCond1_From = 0                              '条件１FROM
                    .mlngInCond1_To = 9999
            End Select

            If .mblnInCond1_Flag = True Then

                .Height = 500
                If .mblnInCond2_Flag = True Then
                    .Height = 525
                End If
            End If

            ' Modal; the results are read after it closes, and only when mblnOutFlag is True.
            .ShowDialog()

            If .mblnOutFlag = True Then

                ''マスタ
                Select Case .mintInMaster
                    ' Master 9 fills the maker code, e.g. 5 formatted as "5", and its name, then
                    ' moves focus past the maker box.
                    Case 9
                        txtMAKER.Text = Format(.mlngOutCD _
                                                , "########0")
                        lblメーカー名F.Text = gFrmMs_Get.mstrOutNM

                        Me.SelectNextControl(txtMAKER, True, True, True, True)

                    ' Master 23 stores the class code and name in fields instead of controls.
                    Case 23
                        mstrClass = Format(.mlngOutCD, "###0")

                        mstrClassNm = gFrmMs_Get.mstrOutNM

                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select

            End If

        End With

    End Sub

    Private Sub dgvSYOHN_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSYOHN.CellDoubleClick
        ' A row index of -1 means the header was clicked, so nothing is selected.
        If e.RowIndex < 0 Then Exit Sub

        Call subOutData_Set()

    End Sub

    Private Sub dgvSYOHN_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSYOHN.CellClick
        If e.RowIndex < 0 Then Exit Sub

        ' Index 6 is the position of the SEL column in the query's select list, so only a click on
        ' that column returns a row.
        If e.ColumnIndex = 6 Then
            Call subOutData_Set()
        End If

    End Sub
    ''' <summary>
    ''' データセット()
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subOutData_Set()

        ' Reads the cell named SYOHN in the current row as a Long, raises the output flag and
        ' closes; the caller takes the value after the dialog returns.
        mlngOutSYOHN = CLng(dgvSYOHN.CurrentRow.Cells("SYOHN").Value)
        mblnOutFlag = True

        Me.Close()

    End Sub

End Class
