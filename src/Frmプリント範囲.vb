Imports System.Data.OracleClient
Imports SK5112

'************************************************************************
'   Frmプリント範囲.mFrmプリント範囲  プリント範囲画面 (共通)
'   呼び元が渡した画面定義 (gudt項目Data ほか) で項目を並べ、ヘッダー (CntHP) と
'   ファンクションキー (CntFP) を持ち、入力とキーの出来事を呼び元へイベントで渡す。
'   テキストボックスの番号: 定義の行 n の From は 2n−1、To は 2n。
'   店舗: 処理店舗が 99999 (本部) 以外ならその店舗で始め、店舗名は TENPO から表示する。
'   キー 13 (担当者) はこの画面自身の処理: 担当者コードを TANTO で確かめて差し替える。
'************************************************************************
Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' Callers fill the public fields, then call ShowDialog. OnLoad lays out the rows from
    ''' gudt項目Data, and OnShown raises ShownGo and then Disp_New_Go. Text box, check box, radio
    ''' button and function key activity is passed back to the caller as numbered events.
    ''' </summary>
    Public Class mFrmプリント範囲
        Inherits System.Windows.Forms.Form

        '============================
        '   画面定義の構造
        '============================
        Public Structure udt項目Data
            Dim mstrName As String
            ''' <summary>
            ''' Only 1 shows the row. Any other value hides every control of the row, and its From
            ''' box is taken out of tab order.
            ''' </summary>
            Dim mintFlag As Integer
            Dim mintKey As Integer
            ''' <summary>
            ''' Left and top of the row's 120-pixel caption. The From box starts right after the
            ''' caption.
            ''' </summary>
            Dim mintPosX As Integer
            Dim mintPosY As Integer
            ''' <summary>
            ''' Becomes the From box's TabIndex.
            ''' </summary>
            Dim mintIndex As Integer
            ''' <summary>
            ''' The From box gets a tab stop only when this is 1 and the row is shown.
            ''' </summary>
            Dim mintTabStop As Integer
            Dim mintHome As Integer
            Dim mintOrder As Integer
            Dim mintNoteFlag As Integer
            Dim mstrNoteContents As String
            ''' <summary>
            ''' For rows 5 and 7 only: 1 shows the To side (from-to mark, To box, To combo, To
            ''' name), provided the row itself is shown.
            ''' </summary>
            Dim mintToTxtFlag As Integer
            Dim mlngInitFrom As Long
            Dim mlngInitTo As Long
            ''' <summary>
            ''' Sets NnsMaxByte and MaxLength of the From box and its width of 12 + 8 × value
            ''' pixels. For example, 5 gives a 52-pixel box.
            ''' </summary>
            Dim mintNnsMaxByte As Integer
            Dim mintCopyFlag As Integer
            Dim mstrMemo1 As String
            Dim mstrMemo2 As String
        End Structure

        ''' <summary>
        ''' チェックボックス・ラジオボタンの 1 グループ (枠と 6 個のボックス)。
        ''' </summary>
        Public Structure udtボックス項目Data
            ''' <summary>
            ''' Only 1 makes subボックス配置 build the group. Any other value adds nothing.
            ''' </summary>
            Dim mintFlag As Integer
            Dim mstrGbxNm As String
            Dim mintLocationX As Integer
            Dim mintLocationY As Integer
            Dim mintSizeWidth As Integer
            Dim mintSizeHeight As Integer
            ''' <summary>
            ''' subボックス配置 reads these fields by reflection, using names built from the numbers 1–6.
            ''' Renaming any of them breaks that lookup at run time.
            ''' </summary>
            Dim mblnchkNm1Flag As Boolean
            Dim mintchkNm1_X As Integer
            Dim mintchkNm1_Y As Integer
            Dim mstrchkNm1 As String
            Dim mblnchkNm2Flag As Boolean
            Dim mintchkNm2_X As Integer
            Dim mintchkNm2_Y As Integer
            Dim mstrchkNm2 As String
            Dim mblnchkNm3Flag As Boolean
            Dim mintchkNm3_X As Integer
            Dim mintchkNm3_Y As Integer
            Dim mstrchkNm3 As String
            Dim mblnchkNm4Flag As Boolean
            Dim mintchkNm4_X As Integer
            Dim mintchkNm4_Y As Integer
            Dim mstrchkNm4 As String
            Dim mblnchkNm5Flag As Boolean
            Dim mintchkNm5_X As Integer
            Dim mintchkNm5_Y As Integer
            Dim mstrchkNm5 As String
            Dim mblnchkNm6Flag As Boolean
            Dim mintchkNm6_X As Integer
            Dim mintchkNm6_Y As Integer
            Dim mstrchkNm6 As String
            ''' <summary>
            ''' Initial Checked state of box 1–6 when the group is built.
            ''' </summary>
            Dim mblnchkNm1_Chk As Boolean
            Dim mblnchkNm2_Chk As Boolean
            Dim mblnchkNm3_Chk As Boolean
            Dim mblnchkNm4_Chk As Boolean
            Dim mblnchkNm5_Chk As Boolean
            Dim mblnchkNm6_Chk As Boolean
        End Structure

        Public Structure udt帳票ヘッダー項目Data
            Dim mstrHeaderNm1 As String
            Dim mstrHeaderNm2 As String
            Dim mstrHeaderNm3 As String
            Dim mstrHeaderNm4 As String
            Dim mstrHeaderNm5 As String
            Dim mstrHeaderNm6 As String
            Dim mstrHeaderNm7 As String
            Dim mstrHeaderNm8 As String
            Dim mstrHeaderNm9 As String
            Dim mstrHeaderNm10 As String
            Dim mstrHeaderNm11 As String
            Dim mstrHeaderNm12 As String
            Dim mstrHeaderNm13 As String
            Dim mstrHeaderNm14 As String
            Dim mstrHeaderNm15 As String
            Dim mstrHeaderNm16 As String
            Dim mstrHeaderNm17 As String
            Dim mstrHeaderNm18 As String
            Dim mstrHeaderNm19 As String
            Dim mstrHeaderNm20 As String
            Dim mstrHeaderNm21 As String
            Dim mstrHeaderNm22 As String
            Dim mstrHeaderNm23 As String
            Dim mstrHeaderNm24 As String
            Dim mstrHeaderNm25 As String
            Dim mstrHeaderNm26 As String
            Dim mstrHeaderNm27 As String
            Dim mstrHeaderNm28 As String
            Dim mstrHeaderNm29 As String
            Dim mstrHeaderNm30 As String
        End Structure

        Public Structure udtCommandData
            Dim mstrConnand As String
        End Structure

        '============================
        '   呼び元が ShowDialog の前に設定する項目
        '============================
        Public mcnnMate As OracleConnection
        ''' <summary>
        ''' Supplies Xml初期設定.Xml担当者, which OnLoad turns into glngIni担当者.
        ''' </summary>
        Public gobjCommDB As clsCommDB.clsCommDB
        ''' <summary>
        ''' The settings form joins this to gstrAPL_PATH to find the definition file.
        ''' </summary>
        Public mstr画面定義_File As String
        Public gudtCommandData() As udtCommandData
        ''' <summary>
        ''' OnLoad reads elements 1 and 2 of both box arrays, so each must have an upper bound of at
        ''' least 2.
        ''' </summary>
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        ''' <summary>
        ''' Indexed by row number. Every row built in New (1 and 3–14) needs its entry.
        ''' </summary>
        Public gudt項目Data() As udt項目Data
        ''' <summary>
        ''' Set to True when function key 1 is pressed, before the Out event is raised.
        ''' </summary>
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean
        ''' <summary>
        ''' Starts from the settings file on each Load. Key 13 replaces it only with a code that
        ''' passes the TANTO check.
        ''' </summary>
        Public glngIni担当者 As Long
        ''' <summary>
        ''' Refilled on every Load with the MAKER rows of gintIni会社, ordered by CD.
        ''' </summary>
        Public gdtbMaker As New DataTable
        ''' <summary>
        ''' Elements 1–24 map to function keys 1–24. subFkey_Function never copies element 0.
        ''' </summary>
        Public Fkey(24) As Boolean

        '============================
        '   イベント
        '============================
        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        ''' <summary>
        ''' Carries the function key number for every key except 13, which this form handles itself.
        ''' </summary>
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        ''' <summary>
        ''' These four carry the text box number: 2n−1 for row n's From box, 2n for its To box, and
        ''' 0 for txt部門Free.
        ''' </summary>
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        ''' <summary>
        ''' Raised with the box number 1–6 only when a radio button becomes checked, so one
        ''' selection change gives one event.
        ''' </summary>
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        ''' <summary>
        ''' The check box events fire on every toggle, both when checked and when cleared.
        ''' </summary>
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        '============================
        '   コントロール
        '============================
        Public CntHP As New cntHeaderPanel
        ''' <summary>
        ''' WithEvents so CntFP_cntFkey_Down can handle the panel's key event.
        ''' </summary>
        Public WithEvents CntFP As New cntFkeyPanel86.cntFkeyPanel86

        ''' <summary>
        ''' These are filled through fnc行作成's ByRef arguments. A part a row does not have stays
        ''' Nothing; only rows 5 and 7 have To controls.
        ''' </summary>
        Public txt店舗From, txt商品From, txt大分類From, txt分類From, txt分類To, txt部門From, txt部門Free,
               txtメーカーFrom, txt仕入先From, txt仕入先To, txt日付From, txt得意先From, txt担当者From,
               txtクラスFrom, txt委託From, txtレポートFrom As NnsTextBox.NnsTextBox
        Public lbl店舗NmFrom, lbl商品NmFrom, lbl大分類NmFrom, lbl分類NmFrom, lbl分類から, lbl分類NmTo,
               lbl部門NmFrom, lblメーカーNmFrom, lbl仕入先NmFrom, lbl仕入先から, lbl仕入先NmTo, lbl日付NmFrom,
               lbl得意先NmFrom, lbl担当者NmFrom, lblクラスNmFrom As Label
        Public cbo大分類From, cbo分類From, cbo分類To, cbo部門From, cboメーカーFrom, cbo仕入先from, cbo仕入先To,
               cbo日付From, cbo得意先From, cbo担当者From, cboクラスFrom As ComboBox

        ''' <summary>
        ''' 定義の行ごとのコントロール: (0) 見出し (1) From (2) 名称 (3) コンボ (4) から (5) To名称 (6) Toコンボ (7) To
        ''' </summary>
        Private mctl行(15)() As Control

        ''' <summary>
        ''' Function key numbers: 13 changes the operator, 1 ends the screen.
        ''' </summary>
        Private Const C_担当者変更 As Integer = 13
        Private Const C_終了 As Integer = 1
        Private Const C_本部 As Integer = 99999

        Public Sub New()
            Me.Font = New Font("ＭＳ ゴシック", 9.75!)
            Me.ClientSize = New Size(1024, 700)
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.KeyPreview = True
            ' The header takes the top 90 pixels and the function key panel the bottom strip. Rows
            ' are placed between them by the definition's coordinates.
            CntHP.SetBounds(0, 0, 1024, 90)
            CntFP.SetBounds(0, 604, 1024, 92)
            Me.Controls.Add(CntHP)
            Me.Controls.Add(CntFP)

            ' No rows 2 or 15 are built. Their mctl行 slots stay Nothing, and OnLoad skips them.
            mctl行(1) = fnc行作成(1, txt店舗From, lbl店舗NmFrom)
            mctl行(3) = fnc行作成(3, txt日付From, lbl日付NmFrom, cbo日付From)
            mctl行(4) = fnc行作成(4, txt大分類From, lbl大分類NmFrom, cbo大分類From)
            mctl行(5) = fnc行作成(5, txt分類From, lbl分類NmFrom, cbo分類From, lbl分類から, lbl分類NmTo, cbo分類To, txt分類To)
            mctl行(6) = fnc行作成(6, txt部門From, lbl部門NmFrom, cbo部門From)
            mctl行(7) = fnc行作成(7, txt仕入先From, lbl仕入先NmFrom, cbo仕入先from, lbl仕入先から, lbl仕入先NmTo, cbo仕入先To, txt仕入先To)
            mctl行(8) = fnc行作成(8, txtメーカーFrom, lblメーカーNmFrom, cboメーカーFrom)
            mctl行(9) = fnc行作成(9, txt商品From, lbl商品NmFrom)
            mctl行(10) = fnc行作成(10, txt得意先From, lbl得意先NmFrom, cbo得意先From)
            mctl行(11) = fnc行作成(11, txt担当者From, lbl担当者NmFrom, cbo担当者From)
            mctl行(12) = fnc行作成(12, txtクラスFrom, lblクラスNmFrom, cboクラスFrom)
            ' Rows 13 and 14 have only a caption and a From box.
            mctl行(13) = fnc行作成(13, txt委託From)
            mctl行(14) = fnc行作成(14, txtレポートFrom)
            ' Index 0 makes this box's events carry 0. It stays hidden here, and sub行配置 only
            ' positions it beside the department row.
            txt部門Free = fncTextBox作成(0)
            txt部門Free.Visible = False
        End Sub

        '============================
        '   行のコントロールを作る (無い物は Nothing のまま)
        '============================
        Private Function fnc行作成(ByVal intRow As Integer, ByRef txtFrom As NnsTextBox.NnsTextBox,
                                  Optional ByRef lblNm As Label = Nothing, Optional ByRef cbo As ComboBox = Nothing,
                                  Optional ByRef lblから As Label = Nothing, Optional ByRef lblNmTo As Label = Nothing,
                                  Optional ByRef cboTo As ComboBox = Nothing, Optional ByRef txtTo As NnsTextBox.NnsTextBox = Nothing) As Control()
            ' Only rows 5 and 7 have a To side.
            Dim blnTo As Boolean = (intRow = 5 OrElse intRow = 7)
            ' Row n's From box is numbered 2n−1 and its To box 2n. For example, row 7 gives 13 and
            ' 14.
            txtFrom = fncTextBox作成(intRow * 2 - 1)
            ' Rows 13 and 14 get no name label.
            If intRow <> 13 AndAlso intRow <> 14 Then lblNm = New Label With {.AutoSize = False}
            ' Rows 1, 9, 13 and 14 get no combo box.
            If intRow <> 1 AndAlso intRow <> 9 AndAlso intRow < 13 Then cbo = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
            If blnTo Then
                lblから = New Label With {.Text = "～", .AutoSize = False}
                lblNmTo = New Label With {.AutoSize = False}
                cboTo = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                txtTo = fncTextBox作成(intRow * 2)
            End If
            ' Slot positions are fixed, with Nothing for parts not built. sub行配置 reads parts by
            ' these slot numbers.
            Dim ctl() As Control = {New Label With {.AutoSize = False}, txtFrom, lblNm, cbo, lblから, lblNmTo, cboTo, txtTo}
            For Each c As Control In ctl
                If c IsNot Nothing Then
                    ' Everything starts hidden. sub行配置 decides what shows.
                    c.Visible = False
                    Me.Controls.Add(c)
                End If
            Next
            Return ctl
        End Function

        ''' <summary>
        ''' intIndex is captured by each handler lambda, so every box raises events with its own
        ''' number.
        ''' </summary>
        Private Function fncTextBox作成(ByVal intIndex As Integer) As NnsTextBox.NnsTextBox
            Dim txt As New NnsTextBox.NnsTextBox
            With txt
                .NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ONLY_NUM
                .NnsSelAll = True
                .NnsNextFocus = True
                .TextAlign = HorizontalAlignment.Right
                ' Off until sub行配置 turns it on for shown rows that ask for a tab stop.
                .TabStop = False
                AddHandler .Enter, Sub() RaiseEvent Frmプリント範囲_TxtIn(intIndex)
                AddHandler .GotFocus, Sub() RaiseEvent Frmプリント範囲_Got(intIndex)
                ' Leave goes through sub項目Leave, so the store name is refreshed before the
                ' caller's Lost handler runs.
                AddHandler .Leave, Sub() sub項目Leave(intIndex)
                AddHandler .TextChanged, Sub() RaiseEvent Frmプリント範囲_Txtchg(intIndex)
            End With
            Me.Controls.Add(txt)
            Return txt
        End Function

        '============================
        '   Load: 定義に従って並べ、店舗・担当者・ブランド表を用意する
        '============================
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Runs before the base OnLoad, so the controls are laid out before any Load handler of
            ' the caller sees the form.
            For intRow As Integer = 1 To 14
                If mctl行(intRow) IsNot Nothing Then sub行配置(intRow)
            Next
            ' The group boxes are added after the rows and sent to the back, behind the row
            ' controls.
            subボックス配置(gudtチェックボックス項目Data(1), False, 1)
            subボックス配置(gudtチェックボックス項目Data(2), False, 2)
            subボックス配置(gudtラジオボックス項目Data(1), True, 1)
            subボックス配置(gudtラジオボックス項目Data(2), True, 2)

            ' Val turns a blank or non-numeric setting into 0.
            glngIni担当者 = CLng(Val(gobjCommDB.Xml初期設定.Xml担当者))
            ' The store box is pre-filled, and its name looked up, only when the processing store
            ' is not the head office value.
            If gintIni処理店舗 <> C_本部 Then
                txt店舗From.Text = Format(gintIni処理店舗, "0")
                sub店舗名表示()
            End If

            ' Rows are cleared first, so loading again does not add to the previous list.
            gdtbMaker.Clear()
            Using cmd As New OracleCommand("SELECT CD, NM FROM MAKER WHERE KAISYA = :KAISYA ORDER BY CD", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", gintIni会社)
                Dim drd As OracleDataReader = cmd.ExecuteReader()
                gdtbMaker.Load(drd)
                drd.Close()
            End Using
            ' The base OnLoad, and so the Load event, comes last, after layout and the MAKER table
            ' are ready.
            MyBase.OnLoad(e)
        End Sub

        Private Sub sub行配置(ByVal intRow As Integer)
            Dim ctl() As Control = mctl行(intRow)
            With gudt項目Data(intRow)
                Dim blnShow As Boolean = (.mintFlag = 1)
                ' intX is a left-to-right cursor; it starts after the 120-pixel caption.
                Dim intX As Integer = .mintPosX + 120
                ctl(0).Text = Trim(.mstrName)
                ctl(0).SetBounds(.mintPosX, .mintPosY, 120, 20)
                Dim txtFrom As NnsTextBox.NnsTextBox = CType(ctl(1), NnsTextBox.NnsTextBox)
                txtFrom.NnsMaxByte = .mintNnsMaxByte
                txtFrom.MaxLength = .mintNnsMaxByte
                ' The width follows the byte limit: 12 + 8 × mintNnsMaxByte.
                txtFrom.SetBounds(intX, .mintPosY, 12 + 8 * .mintNnsMaxByte, 20)
                txtFrom.TabIndex = .mintIndex
                txtFrom.TabStop = blnShow AndAlso .mintTabStop = 1
                intX = txtFrom.Right
                ' Worked layout with PosX 10 and MaxByte 5: box 130–182, combo 182–202, name label
                ' 206–356, and intX ends at 356.
                If ctl(3) IsNot Nothing Then ctl(3).SetBounds(intX, .mintPosY, 20, 20) : intX += 20
                If ctl(2) IsNot Nothing Then ctl(2).SetBounds(intX + 4, .mintPosY, 150, 20) : intX += 154
                ' Every part, To side included, first takes the row's visibility. The To side is
                ' then set again below.
                For Each c As Control In ctl
                    If c IsNot Nothing Then c.Visible = blnShow
                Next
                If ctl(7) IsNot Nothing Then
                    ' The To side needs both a shown row and mintToTxtFlag = 1.
                    Dim blnTo As Boolean = blnShow AndAlso .mintToTxtFlag = 1
                    ctl(4).SetBounds(intX + 4, .mintPosY, 20, 20)
                    ' The To box gets the same width as the From box. The To combo and To name
                    ' follow it, 20 and 150 pixels wide.
                    ctl(7).SetBounds(intX + 24, .mintPosY, txtFrom.Width, 20)
                    ctl(6).SetBounds(ctl(7).Right, .mintPosY, 20, 20)
                    ctl(5).SetBounds(ctl(6).Right + 4, .mintPosY, 150, 20)
                    CType(ctl(7), NnsTextBox.NnsTextBox).NnsMaxByte = .mintNnsMaxByte
                    For intI As Integer = 4 To 7
                        ctl(intI).Visible = blnTo
                    Next
                End If
            End With
            ' The free department box sits 310 pixels right of the department From box on the same
            ' line. Its visibility is not changed here.
            If intRow = 6 Then txt部門Free.SetBounds(txt部門From.Left + 310, txt部門From.Top, 40, 20)
        End Sub

        ''' <summary>
        ''' グループの枠 (項目の後ろ) と、フラグが 1 のボックスを置く。
        ''' </summary>
        Private Sub subボックス配置(ByVal udt As udtボックス項目Data, ByVal blnRadio As Boolean, ByVal intGroup As Integer)
            ' When the group's flag is not 1, no frame or boxes are created.
            If udt.mintFlag <> 1 Then Exit Sub
            Dim gbx As New GroupBox With {.Text = Trim(udt.mstrGbxNm)}
            gbx.SetBounds(udt.mintLocationX, udt.mintLocationY, udt.mintSizeWidth, udt.mintSizeHeight)
            ' The six boxes are stored as separately named fields, so they are reached by building
            ' the field name from the box number.
            Dim typ As Type = GetType(udtボックス項目Data)
            For intI As Integer = 1 To 6
                Dim strNo As String = "mblnchkNm" & intI
                ' For example, intI = 3 reads mblnchkNm3Flag, mblnchkNm3_Chk, mstrchkNm3,
                ' mintchkNm3_X and mintchkNm3_Y.
                If CBool(typ.GetField(strNo & "Flag").GetValue(udt)) Then
                    Dim chk As ButtonBase
                    ' Copied into a local declared inside the loop, so each handler keeps its own
                    ' box number.
                    Dim intNo As Integer = intI
                    If blnRadio Then
                        Dim rbn As New RadioButton With {.Checked = CBool(typ.GetField(strNo & "_Chk").GetValue(udt))}
                        ' Only the button that turns on raises an event. The button turning off at
                        ' the same time is ignored.
                        AddHandler rbn.CheckedChanged, Sub() If rbn.Checked Then subボックス変更(True, intGroup, intNo)
                        chk = rbn
                    Else
                        Dim cbx As New CheckBox With {.Checked = CBool(typ.GetField(strNo & "_Chk").GetValue(udt))}
                        AddHandler cbx.CheckedChanged, Sub() subボックス変更(False, intGroup, intNo)
                        chk = cbx
                    End If
                    chk.Text = Trim(CStr(typ.GetField("mstrchkNm" & intI).GetValue(udt)))
                    ' Coordinates are relative to the group box. Every box is 150 × 20 pixels.
                    chk.SetBounds(CInt(typ.GetField("mintchkNm" & intI & "_X").GetValue(udt)),
                                  CInt(typ.GetField("mintchkNm" & intI & "_Y").GetValue(udt)), 150, 20)
                    gbx.Controls.Add(chk)
                End If
            Next
            Me.Controls.Add(gbx)
            ' Sent to the back so row controls on the form stay in front wherever the frame
            ' overlaps them.
            gbx.SendToBack()
        End Sub

        Private Sub subボックス変更(ByVal blnRadio As Boolean, ByVal intGroup As Integer, ByVal intNo As Integer)
            ' Select Case True takes the first case that holds. For example, radio group 2 fails
            ' the first case and matches the second, raising Rbn2Chg.
            Select Case True
                Case blnRadio AndAlso intGroup = 1 : RaiseEvent Frmプリント範囲_Rbn1Chg(intNo)
                Case blnRadio : RaiseEvent Frmプリント範囲_Rbn2Chg(intNo)
                Case intGroup = 1 : RaiseEvent Frmプリント範囲_Chk1Chg(intNo)
                Case Else : RaiseEvent Frmプリント範囲_Chk2chg(intNo)
            End Select
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            ' The caller's handlers run in this order: ShownGo, then Disp_New_Go.
            RaiseEvent Frmプリント範囲_ShownGo()
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        '============================
        '   項目を離れた時: 店舗なら店舗名を出し、呼び元へ番号を渡す
        '============================
        Private Sub sub項目Leave(ByVal intIndex As Integer)
            ' Index 1 is the store From box, so leaving it refreshes the store name before Lost is
            ' raised.
            If intIndex = 1 Then sub店舗名表示()
            RaiseEvent Frmプリント範囲_Lost(intIndex)
        End Sub

        Private Sub sub店舗名表示()
            ' Val turns a blank or non-numeric entry into 0 before the lookup.
            lbl店舗NmFrom.Text = gobjTenpo.fnc店舗名_get(gintIni会社, CInt(Val(txt店舗From.Text)))
        End Sub

        '============================
        '   ファンクションキー
        '============================
        ''' <summary>
        ''' Fkey の有効・無効をパネルへ写して描き直す。
        ''' </summary>
        Public Sub subFkey_Function()
            ' Copies keys 1–24 into the panel. Changes to Fkey show only after this is called.
            For intI As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        ''' <summary>
        ''' F1–F12 はキー 1–12、Shift を押しながらは 13–24。
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                ' F1–F12 have consecutive key codes. For example, Shift+F3 gives 3 + 12 = 15.
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                ' Marked handled so the key is not processed further as a plain F key.
                e.Handled = True
            End If
            ' The base call comes after the mapping, so KeyDown handlers still run.
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            Select Case e
                ' Key 13 is handled here and not passed to the caller.
                Case C_担当者変更
                    sub担当者変更()
                Case Else
                    ' 終了では、閉じる時に項目を離れても入力チェックをしない
                    If e = C_終了 Then mblnChk_Cancel = True
                    RaiseEvent Frmプリント範囲_Out(e)
            End Select
        End Sub

        '============================
        '   担当者変更 (キー 13)
        '============================
        Private Sub sub担当者変更()
            ' Using disposes the temporary dialog and its controls, including on the Exit Sub
            ' path.
            Using frm As New Form
                ' Limited to five bytes of digits and pre-filled with the current operator code.
                Dim txt As New NnsTextBox.NnsTextBox With {.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ONLY_NUM, .NnsMaxByte = 5,
                                                          .Text = Format(glngIni担当者, "0"), .NnsSelAll = True}
                Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
                Dim btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}
                With frm
                    .Text = "担当者変更"
                    .Font = Me.Font
                    .ClientSize = New Size(300, 90)
                    .FormBorderStyle = FormBorderStyle.FixedDialog
                    .StartPosition = FormStartPosition.CenterParent
                    .Controls.Add(New Label With {.Text = "担当者コード:", .Location = New Point(12, 16), .Size = New Size(110, 20)})
                    txt.SetBounds(130, 14, 80, 20)
                    btnOK.SetBounds(110, 52, 80, 26)
                    btnCancel.SetBounds(200, 52, 90, 26)
                    .Controls.AddRange(New Control() {txt, btnOK, btnCancel})
                    .AcceptButton = btnOK
                    .CancelButton = btnCancel
                    ' Cancel leaves glngIni担当者 and the header unchanged.
                    If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                End With
                Dim lng担当者 As Long = CLng(Val(txt.Text))
                If gobjTanto.fnc担当者_Check(gintIni会社, lng担当者) Then
                    glngIni担当者 = lng担当者
                    ' Header slot 8 shows the code zero-padded to five digits. For example, 42 is
                    ' shown as 00042.
                    CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                    CntHP.mcntHP_Disp()
                Else
                    ' A rejected code leaves the previous operator in place.
                    MsgBox("担当者コード: " & Format(lng担当者, "0") & " は登録されていません。")
                End If
            End Using
        End Sub

    End Class

    '************************************************************************
    '   ヘッダーパネル  mcntHP_NAME(0..11) を 2 段に表示する
    '   (0) タイトル (1) 名称 (2) バージョン / (3)–(8) 店舗・端末・担当者 (9)(10) 予備 (11) プリンター
    '************************************************************************
    Public Class cntHeaderPanel
        Inherits System.Windows.Forms.Panel

        ''' <summary>
        ''' Slots 0–11 are shown only when mcntHP_Disp is called.
        ''' </summary>
        Public mcntHP_NAME(11) As String
        Private mlblName(11) As Label

        Public Sub New()
            Me.BackColor = Color.Navy
            For intI As Integer = 0 To 11
                mlblName(intI) = New Label With {.ForeColor = Color.White, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
                Me.Controls.Add(mlblName(intI))
            Next
            With mlblName(0)
                .Font = New Font("ＭＳ ゴシック", 18, FontStyle.Bold)
                .ForeColor = Color.Yellow
                .TextAlign = ContentAlignment.MiddleCenter
                .SetBounds(260, 4, 500, 40)
            End With
            mlblName(1).SetBounds(8, 14, 250, 20)
            mlblName(2).SetBounds(800, 14, 200, 20)
            ' Left positions indexed by label number. The loop reads entries 3–11, because labels
            ' 0–2 are placed above.
            Dim intX() As Integer = {0, 0, 0, 8, 92, 170, 254, 330, 404, 480, 600, 760}
            For intI As Integer = 3 To 11
                ' All of labels 3–11 sit on the second line at y = 56. Label 11 is 250 pixels wide
                ' and the others 72.
                mlblName(intI).SetBounds(intX(intI), 56, If(intI = 11, 250, 72), 20)
            Next
            ' All slots start empty, so unset labels show nothing.
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For intI As Integer = 0 To 11
                mcntHP_NAME(intI) = ""
            Next
        End Sub

        ''' <summary>
        ''' Copies every slot, so text set directly on a label is overwritten on the next call.
        ''' </summary>
        Public Sub mcntHP_Disp()
            For intI As Integer = 0 To 11
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
        End Sub
    End Class

End Namespace
