' Fills a single-section label report from one global item record. The constructor loads the
' report layout from an embedded resource and binds each control field to it by its position in
' the Detail section. The Detail section's Format event then copies the record's fields into those
' controls as text, and adds a barcode only for large codes. The global record must be filled
' before the report runs, because every Detail pass reads the same record.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class RptSK5112_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Binding happens in the constructor, so the control fields are set before any Format event
    ''' can use them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' WithEvents is required for the Handles clause on Detail_Format to attach to this section.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private lblNM As DataDynamics.ActiveReports.Label
    Private lblCOLOR As DataDynamics.ActiveReports.Label
    Private lblSIZE As DataDynamics.ActiveReports.Label
    Private lblbumon As DataDynamics.ActiveReports.Label
    Private lblkisetu As DataDynamics.ActiveReports.Label
    Private lblitak As DataDynamics.ActiveReports.Label
    Private lblmaker As DataDynamics.ActiveReports.Label
    Private lblssdate As DataDynamics.ActiveReports.Label
    Private lblhinkubn As DataDynamics.ActiveReports.Label
    Private lblhinban As DataDynamics.ActiveReports.Label
    Private barCD As DataDynamics.ActiveReports.Barcode
    Private lblCD As DataDynamics.ActiveReports.Label
    Private lblUkins As DataDynamics.ActiveReports.Label
    Private lblukin As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Line4 As DataDynamics.ActiveReports.Line
    Private Line5 As DataDynamics.ActiveReports.Line
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line7 As DataDynamics.ActiveReports.Line

    ''' <summary>
    ''' Controls are bound by index, so the order of controls in the layout resource must match
    ''' these casts. If controls are reordered or inserted in the layout, a cast can fail with
    ''' InvalidCastException or a field can be bound to the wrong control.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "SK5112.RptSK5112_Out.rpx")
        ' The layout must contain a section named "Detail", or every later line fails on a null
        ' section.
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.lblNM = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblCOLOR = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblSIZE = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblbumon = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblkisetu = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblitak = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblmaker = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblssdate = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblhinkubn = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblhinban = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        ' Index 10 must be a Barcode control. It is the only non-Label, non-Line control bound
        ' here.
        Me.barCD = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Barcode)
        Me.lblCD = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblUkins = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblukin = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Line)
        Me.Line1 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Line)
        Me.Line2 = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Line)
        Me.Line3 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Line)
        Me.Line4 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Line)
        Me.Line5 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Line)
        Me.Line6 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Line)
        Me.Line7 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Line)
    End Sub

#End Region

    ''' <summary>
    ''' Every value comes from gItemData, not from a data source, so each Detail pass prints the
    ''' same record.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        lblNM.Text = gItemData.strNM
        lblCOLOR.Text = gItemData.strCOLOR
        lblSIZE.Text = gItemData.strSIZE
        lblbumon.Text = gItemData.strBUMON
        ' The "0" format prints the whole number with no grouping, for example 12345 becomes
        ' "12345".
        lblmaker.Text = Format(gItemData.intMaker, "0")
        lblitak.Text = gItemData.strITAK
        lblkisetu.Text = gItemData.strKISETU
        lblssdate.Text = Format(gItemData.intSSDATE, "0")
        lblhinkubn.Text = gItemData.strHInkubn
        lblhinban.Text = gItemData.strhinban
        ' Codes below 100000 leave the barcode text as the layout defines it.
        If gItemData.lngJAN >= 100000 Then
            ' Pads the code to 13 digits with leading zeros, for example 4901234 becomes
            ' "0000004901234".
            barCD.Text = Format(gItemData.lngJAN, "0000000000000")
        End If
        ' The plain code is always printed, even when the barcode is skipped, for example 123
        ' becomes "123".
        lblCD.Text = Format(gItemData.lngJAN, "0")
        ' In this format the first backslash escapes the second, so a literal backslash prefixes
        ' the grouped number, for example 1234567 becomes "\1,234,567".
        lblUkins.Text = Format(gItemData.decUkinS, "\\#,##0")
        lblukin.Text = Format(gItemData.decUkin, "\\#,##0")
    End Sub
End Class
