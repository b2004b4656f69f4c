Imports System.Data.OracleClient

'************************************************************************
'   FrmMs_Get  マスタ参照画面 (gFrmMs_Get)
'   mintInMaster のマスタから会社 mintInKaisya のコードと名称を一覧し、選ばれた行を
'   mlngOutCD / mstrOutNM に入れて mblnOutFlag を True にする。
'   ダブルクリックか Enter で選択、Esc で選ばずに戻る。同じ画面を何度も表示する。
'************************************************************************
Public Class FrmMs_Get
    Inherits System.Windows.Forms.Form

    '-- 呼び元からの入力 ---------------------------------------------------
    Public mcnnMate As OracleConnection
    ''' <summary>
    ''' The two condition sets (flag, name, From, To) are public inputs for the caller to fill. The
    ''' query in OnShown filters only by mintInKaisya.
    ''' </summary>
    Public mblnInCond1_Flag As Boolean
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long
    ''' <summary>
    ''' The master number picks the table through fncマスタ表. Any value without a Case there gives an
    ''' empty grid and a blank title.
    ''' </summary>
    Public mintInMaster As Integer
    Public mintInKaisya As Integer
    '-- 呼び元への出力 ---------------------------------------------------
    Public mblnOutFlag As Boolean
    ''' <summary>
    ''' OnShown resets only mblnOutFlag, so on a reused form these two keep an earlier selection.
    ''' Read them only when mblnOutFlag is True.
    ''' </summary>
    Public mlngOutCD As Long
    Public mstrOutNM As String

    ''' <summary>
    ''' The grid columns follow the query's aliases: column 0 holds the code and column 1 the name.
    ''' sub選択 reads the cells by those positions.
    ''' </summary>
    Private WithEvents dgvMaster As New DataGridView

    Public Sub New()
        Me.Font = New Font("ＭＳ ゴシック", 9.75!)
        Me.ClientSize = New Size(420, 440)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' KeyPreview lets the form's OnKeyDown see Enter, Escape and F1 even while the grid has
        ' focus.
        Me.KeyPreview = True
        With dgvMaster
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With
        Me.Controls.Add(dgvMaster)
    End Sub

    ''' <summary>
    ''' マスタ番号ごとの表と題。9: ブランド (MAKER)。
    ''' </summary>
    Private Function fncマスタ表(ByRef strTitle As String) As String
        ' Returns Nothing for an unlisted master number, and OnShown then skips the query.
        ' strTitle is ByRef so the title reaches the caller with the table name.
        Select Case mintInMaster
            Case 9
                strTitle = "ブランド参照"
                Return "MAKER"
        End Select
        Return Nothing
    End Function

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' Reset on every show because the same instance is shown repeatedly. Closing with Esc or
        ' F1 after an earlier pick then reports no selection.
        mblnOutFlag = False
        Dim strTitle As String = ""
        Dim strTable As String = fncマスタ表(strTitle)
        Me.Text = strTitle
        Dim dtb As New DataTable
        If strTable IsNot Nothing Then
            ' The table name is joined into the SQL from fncマスタ表's fixed return value. The company
            ' goes in as the bind parameter :KAISYA.
            Using cmd As New OracleCommand("SELECT CD AS コード, NM AS 名称 FROM " & strTable & " WHERE KAISYA = :KAISYA ORDER BY CD", mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintInKaisya)
                Dim drd As OracleDataReader = cmd.ExecuteReader()
                dtb.Load(drd)
                drd.Close()
            End Using
        End If
        ' A new DataTable is bound on each show, so rows from the previous show are replaced
        ' rather than added to.
        dgvMaster.DataSource = dtb
        dgvMaster.Focus()
    End Sub

    Private Sub dgvMaster_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvMaster.CellDoubleClick
        ' RowIndex is -1 for the column header, so double-clicking a header does not select
        ' anything.
        If e.RowIndex >= 0 Then sub選択()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marked handled so the grid does not also act on the Enter key. sub選択 then reads
                ' the row that is current at the moment of the key press.
                e.Handled = True
                sub選択()
            ' Both keys close without touching the outputs, so mblnOutFlag stays False.
            Case Keys.Escape, Keys.F1
                Me.Close()
        End Select
    End Sub

    Private Sub sub選択()
        ' With no rows (for example an unknown master number) CurrentRow is Nothing. Enter then
        ' does nothing and the form stays open.
        If dgvMaster.CurrentRow Is Nothing Then Exit Sub
        ' The code cell is converted with CLng, so a cell value of 12 gives mlngOutCD = 12. The
        ' name cell is taken as its string form.
        mlngOutCD = CLng(dgvMaster.CurrentRow.Cells(0).Value)
        mstrOutNM = dgvMaster.CurrentRow.Cells(1).Value.ToString
        mblnOutFlag = True
        Me.Close()
    End Sub

End Class
