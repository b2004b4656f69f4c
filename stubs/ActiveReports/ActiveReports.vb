'************************************************************************
'   DataDynamics.ActiveReports の簡易代替 (stubs)
'   帳票エンジンそのものは作り直さない。RptSK5112_Out と mFrmRptPrint が呼ぶ分だけを持つ:
'   埋め込みレイアウト (.rpx) の読込、Detail の Format イベント、Label / Barcode / Line、
'   1 ページの Document、画面表示用の Viewer、System.Drawing.Printing による印刷。
'   レイアウトの単位はインチ。
'************************************************************************
Imports System.Xml.Linq

Namespace DataDynamics.ActiveReports

    '============================
    '   帳票本体
    '============================
    Public Class ActiveReport

        Public ReadOnly Property Sections As New SectionCollection
        Public Property Document As New Document.Document

        ''' <summary>
        ''' 型のアセンブリに埋め込まれたレイアウトを読み、セクションとコントロールを作る。
        ''' </summary>
        Public Sub LoadLayout(ByVal typReport As Type, ByVal strResource As String)
            Using stmLayout As IO.Stream = typReport.Assembly.GetManifestResourceStream(strResource)
                If stmLayout Is Nothing Then
                    Throw New ArgumentException("レイアウトが見つかりません: " & strResource)
                End If
                Dim xmlLayout As XElement = XElement.Load(stmLayout)
                Document.PageWidth = CSng(xmlLayout.@PageWidth)
                Document.PageHeight = CSng(xmlLayout.@PageHeight)
                For Each xmlSection As XElement In xmlLayout.Elements("Section")
                    Dim objSection As Section = If(xmlSection.@Type = "Detail", New Detail, New Section)
                    objSection.Name = xmlSection.@Name
                    For Each xmlControl As XElement In xmlSection.Elements("Control")
                        objSection.Controls.Add(ARControl.FromXml(xmlControl))
                    Next
                    Sections.Add(objSection)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' データ源の無い帳票: Detail を 1 回 Format し、その内容を 1 ページに描く。
        ''' </summary>
        Public Sub Run()
            Document.Pages.Clear()
            For Each objSection As Section In Sections
                If TypeOf objSection Is Detail Then
                    CType(objSection, Detail).RaiseFormat(Me)
                End If
            Next
            Dim objPage As New List(Of ARControl)
            For Each objSection As Section In Sections
                For Each objControl As ARControl In objSection.Controls
                    objPage.Add(objControl.Clone())
                Next
            Next
            Document.Pages.Add(objPage)
        End Sub

    End Class

    Public Class SectionCollection
        Inherits List(Of Section)

        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Section
            Get
                Return Me.Find(Function(s) s.Name = strName)
            End Get
        End Property
    End Class

    '============================
    '   セクション
    '============================
    Public Class Section
        Public Property Name As String
        Public ReadOnly Property Controls As New List(Of ARControl)
    End Class

    Public Class Detail
        Inherits Section

        Public Event Format As EventHandler

        Friend Sub RaiseFormat(ByVal objSender As Object)
            RaiseEvent Format(objSender, EventArgs.Empty)
        End Sub
    End Class

    '============================
    '   コントロール
    '============================
    Public MustInherit Class ARControl
        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property FontSize As Single = 9
        Public Property Bold As Boolean
        Public Property Alignment As StringAlignment = StringAlignment.Near
        Public Property Text As String = ""

        Friend Shared Function FromXml(ByVal xmlControl As XElement) As ARControl
            Dim objControl As ARControl
            Select Case xmlControl.@Type
                Case "Barcode" : objControl = New Barcode
                Case "Line" : objControl = New Line
                Case Else : objControl = New Label
            End Select
            With objControl
                .Name = xmlControl.@Name
                .Left = CSng(If(xmlControl.@Left, "0"))
                .Top = CSng(If(xmlControl.@Top, "0"))
                .Width = CSng(If(xmlControl.@Width, "0"))
                .Height = CSng(If(xmlControl.@Height, "0"))
                .Text = If(xmlControl.@Text, "")
                If xmlControl.@FontSize IsNot Nothing Then .FontSize = CSng(xmlControl.@FontSize)
                .Bold = (xmlControl.@Bold = "True")
                Select Case xmlControl.@Alignment
                    Case "Center" : .Alignment = StringAlignment.Center
                    Case "Right" : .Alignment = StringAlignment.Far
                End Select
            End With
            Return objControl
        End Function

        Friend Function Clone() As ARControl
            Return CType(Me.MemberwiseClone(), ARControl)
        End Function

        ''' <summary>
        ''' sngScale: 1 インチあたりの描画単位 (印刷 72 ポイント、画面 96 ピクセル)。
        ''' </summary>
        Friend Overridable Sub Draw(ByVal g As Graphics, ByVal sngScale As Single)
            Using fnt As New Font(Document.Document.FontName, FontSize / 72 * sngScale, If(Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.World)
                Using fmt As New StringFormat(StringFormatFlags.NoClip Or StringFormatFlags.NoWrap) With {.Alignment = Alignment, .LineAlignment = StringAlignment.Center}
                    g.DrawString(Text, fnt, Brushes.Black, New RectangleF(Left * sngScale, Top * sngScale, Width * sngScale, Height * sngScale), fmt)
                End Using
            End Using
        End Sub
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    ''' <summary>
    ''' バーコードは描き起こさず、枠の中にコードの文字を描く。
    ''' </summary>
    Public Class Barcode
        Inherits ARControl

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal sngScale As Single)
            g.DrawRectangle(Pens.Black, Left * sngScale, Top * sngScale, Width * sngScale, Height * sngScale)
            MyBase.Draw(g, sngScale)
        End Sub
    End Class

    ''' <summary>
    ''' 線: (Left, Top) から (Left + Width, Top + Height) まで。
    ''' </summary>
    Public Class Line
        Inherits ARControl

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal sngScale As Single)
            g.DrawLine(Pens.Black, Left * sngScale, Top * sngScale, (Left + Width) * sngScale, (Top + Height) * sngScale)
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    '============================
    '   出来上がった帳票 (ページの並び)
    '============================
    Public Class Document
        ''' <summary>
        ''' Every control is drawn in this one fixed font family, whatever the layout says;
        ''' ActiveReports controls each carry their own Font.
        ''' </summary>
        Friend Const FontName As String = "IPAGothic"

        Public Property PageWidth As Single
        Public Property PageHeight As Single
        Public ReadOnly Property Pages As New List(Of List(Of ARControl))

        Public Sub DrawPage(ByVal g As Graphics, ByVal intPage As Integer, ByVal sngScale As Single)
            For Each objControl As ARControl In Pages(intPage)
                objControl.Draw(g, sngScale)
            Next
        End Sub

        ''' <summary>
        ''' 指定のプリンター (空なら既定のプリンター) へ全ページを印刷する。
        ''' </summary>
        Public Sub Print(ByVal strPrinterName As String)
            Dim intPage As Integer = 0
            Using objPrint As New Printing.PrintDocument
                If Not String.IsNullOrEmpty(strPrinterName) Then
                    objPrint.PrinterSettings.PrinterName = strPrinterName
                End If
                objPrint.PrintController = New Printing.StandardPrintController
                AddHandler objPrint.PrintPage,
                    Sub(sender As Object, e As Printing.PrintPageEventArgs)
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        DrawPage(e.Graphics, intPage, 72)
                        intPage += 1
                        e.HasMorePages = intPage < Pages.Count
                    End Sub
                objPrint.Print()
            End Using
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Viewer

    '============================
    '   画面表示用ビューア
    '============================
    Public Class Viewer
        Inherits Control

        Private mobjDocument As Document.Document

        Public Sub New()
            Me.DoubleBuffered = True
            Me.BackColor = Color.Gray
        End Sub

        Public Property Document As Document.Document
            Get
                Return mobjDocument
            End Get
            Set(ByVal value As Document.Document)
                mobjDocument = value
                Me.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Only page 0 is ever painted, at a fixed 20-pixel offset and 96 units per inch with
            ' no zoom or scrolling, whereas the ActiveReports viewer lets the user move through
            ' every page.
            If mobjDocument Is Nothing OrElse mobjDocument.Pages.Count = 0 Then Exit Sub
            e.Graphics.TranslateTransform(20, 20)
            e.Graphics.FillRectangle(Brushes.White, 0, 0, mobjDocument.PageWidth * 96, mobjDocument.PageHeight * 96)
            mobjDocument.DrawPage(e.Graphics, 0, 96)
        End Sub
    End Class

End Namespace
