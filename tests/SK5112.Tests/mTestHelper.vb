Imports System.Data.OracleClient
Imports Frmプリント範囲

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'************************************************************************
'   テスト共通
'   プログラムをこのプロセスで起動し (mFrmSK5112 の Load と Shown をそのまま通す)、
'   プリント範囲画面が表示されたら手順を実行して F1 で終える。
'   モーダル画面 (メッセージボックス・検索・設定など) は subダイアログ応答 で次に開く画面に答える。
'************************************************************************
Public Module mTestHelper

    ''' <summary>
    ''' Keeps the exception from a test step or dialog answer run inside the message loop, where it
    ''' cannot reach the test. sub起動 clears it before a run and throws it once Application.Run
    ''' returns; a later failure replaces an earlier one.
    ''' </summary>
    Private mexテスト As Exception

    ''' <summary>
    ''' Mono の Application.StartupPath はテストホストのフォルダなので、そこから
    ''' テスト出力の INI フォルダ (プログラムの設定ファイルとメッセージ) が見えるようにする。
    ''' </summary>
    Public ReadOnly Property gstrINI_Path As String
        Get
            ' ln -sfn replaces an existing link at that path. The link and the settings snapshot
            ' are made only on the first read in the process.
            Dim strLink As String = IO.Path.Combine(Application.StartupPath, "INI")
            If Not mblnLink Then
                Dim strINI As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI")
                Dim psi As New ProcessStartInfo("ln", "-sfn " & strINI & " " & strLink) With {.UseShellExecute = False}
                Process.Start(psi).WaitForExit()
                ' 元の設定ファイル (src/INI) の内容
                mstr設定 = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "src", "INI", "初期設定.xml"))
                ' subDB準備 works because WriteAllText evaluates gstrINI_Path in its first argument
                ' before mstr設定 in its second. The snapshot therefore exists by the time it is
                ' read.
                mblnLink = True
            End If
            Return strLink
        End Get
    End Property
    Private mblnLink As Boolean
    Private mstr設定 As String

    '============================
    '   テストの準備: 設定ファイル・画面定義と、テストデータ (店舗 1・2、ブランド 101・202、商品 4 件)
    '============================
    Public Sub subDB準備()
        ' 設定ファイルは初めの内容に戻し、画面定義ファイルは無い状態から始める
        IO.File.WriteAllText(IO.Path.Combine(gstrINI_Path, "初期設定.xml"), mstr設定)
        IO.File.Delete(IO.Path.Combine(gstrINI_Path, "SK5112_タグ簡易印刷.xml"))
        ' The connection string comes from the Xmlオラクル entry of the restored settings file and
        ' goes through the OracleClient stub to MariaDB.
        Using cnn As New OracleConnection(fnc設定("Xmlオラクル"))
            cnn.Open()
            ' Every table is emptied before the inserts, so each test starts from the same rows.
            For Each strTable As String In {"SYOHN", "SNAME", "MAKER", "BUMON", "TENPO", "TANTO", "SYSTM"}
                subSQL(cnn, "DELETE FROM " & strTable)
            Next
            subSQL(cnn, "INSERT INTO SYSTM VALUES (1, 4, 20)")
            subSQL(cnn, "INSERT INTO TENPO VALUES (1, 1, '本店'), (1, 2, '駅前店')")
            subSQL(cnn, "INSERT INTO TANTO VALUES (1, 1, '山田'), (1, 42, '佐藤')")
            subSQL(cnn, "INSERT INTO MAKER VALUES (1, 101, 'ブランドA'), (1, 202, 'ブランドB')")
            subSQL(cnn, "INSERT INTO BUMON VALUES (1, 10, 'シャツ'), (1, 20, 'パンツ')")
            subSQL(cnn, "INSERT INTO SNAME VALUES (1, 8, 1, 'ホワイト'), (1, 8, 2, 'ネイビー'), (1, 6, 1, 'S'), (1, 6, 2, 'M'), " &
                        "(1, 5, 1, '春夏'), (1, 5, 2, '秋冬'), (1, 3, 1, '定番')")
            ' Row 777 has a non-zero DELDATE and 123457 has SIZENO 0; the product tests use these
            ' for a deleted product and an empty size.
            subSQL(cnn, "INSERT INTO SYOHN (KAISYA,TENPO,CD,NM,COLONO,SIZENO,BUMON,MAKER,ITAK,KISETU,SSDATE,HINKUBN1,HINKUBN2,HINBAN,UKINS,UKIN,ZKOSU,DELDATE) VALUES " &
                        "(1,1,123456,'オックスフォードシャツ',1,2,10,101,0,1,20260301,3,1,'A-100',1980,1800,5,0), " &
                        "(1,1,123457,'オックスフォードシャツ',2,0,10,101,1,2,20260915,3,1,'A-100',10800,9818,2,0), " &
                        "(1,1,555,'チノパンツ',9,1,20,202,1,1,20260401,0,0,'B-200',4400,4000,1,0), " &
                        "(1,1,777,'削除済み',1,1,20,202,0,1,20260401,0,0,'B-200',100,90,0,20260101)")
        End Using
    End Sub

    Private Sub subSQL(ByVal cnn As OracleConnection, ByVal strSQL As String)
        Using cmd As New OracleCommand(strSQL, cnn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' 設定ファイル (INI\初期設定.xml) の 1 項目を読む。
    ''' </summary>
    Public Function fnc設定(ByVal strName As String) As String
        ' Loads the file on each call, so it sees what the program wrote after the test's own
        ' start.
        Return XElement.Load(IO.Path.Combine(gstrINI_Path, "初期設定.xml")).Element(strName).Value
    End Function

    '============================
    '   プログラムの起動
    '============================
    ''' <summary>
    ''' 終了時に消される共通オブジェクトを作り直し、プログラムを起動する。プリント範囲画面が
    ''' 表示されたら subAction を実行し、画面が残っていれば F1 で終える。
    ''' </summary>
    Public Sub sub起動(ByVal subAction As Action(Of mFrmプリント範囲))
        ' Reading the property makes sure the INI link exists before the program starts and reads
        ' its settings.
        Dim strDummy As String = gstrINI_Path
        mexテスト = Nothing
        gobjCommDB = New clsCommDB.clsCommDB
        gobjTenpo = New SK5112.clsTENPO
        gobjDbnri = New SK5112.clsMaster
        gobjBunri = New SK5112.clsMaster
        gobjBumon = New SK5112.clsBUMON
        gobjTanto = New SK5112.clsTANTO
        gobjSiire = New SK5112.clsMaster
        gobjMaker = New clsMAKER.clsMAKER
        gobjRegmf = New SK5112.clsMaster
        gobjSystm = New SK5112.clsSYSTM
        gobjClass = New SK5112.clsMaster
        gFrmMs_Get = New SK5112.FrmMs_Get
        gFrm集計明細 = New SK5112.Frm集計明細
        gFrmプリント範囲 = New mFrmプリント範囲
        Dim frm As mFrmプリント範囲 = gFrmプリント範囲
        ' The steps run through BeginInvoke so that Shown finishes first and they run inside the
        ' message loop of Application.Run. F1 is pressed only if the steps left the form open.
        AddHandler frm.Shown,
            Sub()
                frm.BeginInvoke(New MethodInvoker(
                    Sub()
                        Try
                            subAction(frm)
                        Catch ex As Exception
                            mexテスト = ex
                        End Try
                        If Not frm.IsDisposed AndAlso frm.Visible Then frm.CntFP.cntFkey_Down_Chk(1)
                    End Sub))
            End Sub
        Application.Run(New SK5112.mFrmSK5112)
        If mexテスト IsNot Nothing Then Throw New Exception("テスト手順で失敗", mexテスト)
    End Sub

    '============================
    '   モーダル画面への応答
    '============================
    ''' <summary>
    ''' 次に表示される画面 (今開いている画面以外) を待ち、subAnswer に渡す。subAnswer が画面を
    ''' 閉じなければここで閉じる。メッセージボックスの文は fncメッセージ で読める。
    ''' </summary>
    Public Sub subダイアログ応答(ByVal subAnswer As Action(Of Form))
        ' Forms already open are noted so that only a form shown after this call is answered. The
        ' 100 ms timer runs on the UI thread, so it also ticks inside a modal dialog's loop.
        Dim colOpen As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                    If Not colOpen.Contains(frm) AndAlso frm.Visible Then
                        tmr.Stop()
                        tmr.Dispose()
                        Try
                            subAnswer(frm)
                        Catch ex As Exception
                            mexテスト = ex
                        End Try
                        ' The form is closed here only if the answer left it open, so the modal
                        ' call that showed it returns.
                        If Not frm.IsDisposed AndAlso frm.Visible Then frm.Close()
                        Exit For
                    End If
                Next
            End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' subAction の間に出たメッセージボックスの本文を順に返す (出たものはすぐ閉じる)。
    ''' </summary>
    Public Function fncメッセージ一覧(ByVal subAction As Action) As List(Of String)
        Dim colMsg As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                    ' Message boxes are found by their type name. Each one seen is read and
                    ' closed, which lets the modal call inside subAction go on.
                    If frm.GetType.Name.Contains("MessageBox") AndAlso frm.Visible Then
                        colMsg.Add(fncメッセージ(frm))
                        frm.Close()
                    End If
                Next
            End Sub
        tmr.Start()
        subAction()
        ' One more DoEvents lets pending ticks run before the timer stops.
        Application.DoEvents()
        tmr.Stop()
        tmr.Dispose()
        Return colMsg
    End Function

    ''' <summary>
    ''' メッセージボックスの本文 (Mono の MessageBoxForm が持つ文)。
    ''' </summary>
    Public Function fncメッセージ(ByVal frm As Form) As String
        Return CStr(frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
    End Function

    ''' <summary>
    ''' 商品コードを入れて商品の欄を離れる (利用者の Enter と同じく次の項目へ)。
    ''' </summary>
    Public Sub sub商品入力(ByVal frm As mFrmプリント範囲, ByVal strCD As String)
        frm.txt商品From.Focus()
        frm.txt商品From.Text = strCD
        ' Moving forward from the product field, as Enter would, fires its leave handling;
        ' DoEvents then runs whatever that queued.
        frm.SelectNextControl(frm.txt商品From, True, True, True, True)
        Application.DoEvents()
    End Sub

End Module
