Public Class frmPreview

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Set by _PreviewReport before the form is shown, because the Load handler reads it to choose
    ''' between modal and MDI-child display.
    ''' </summary>
    Dim bShowDialog As Boolean = False
    Dim oCrystal As CRAXDRT.Report


    ''' <summary>
    ''' Both fields must be assigned before Show or ShowDialog, since those calls raise Load, which
    ''' reads them; with MeShowDialog True this call blocks until the window closes.
    ''' </summary>
    Public Function _PreviewReport(ByVal oRpt As CRAXDRT.Report, Optional ByVal MeShowDialog As Boolean = False)
        bShowDialog = MeShowDialog
        oCrystal = oRpt

        If bShowDialog = False Then
            Me.Show()
        Else
            Me.ShowDialog()
        End If

    End Function

    Private Sub frmPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        ' Only the modeless case is attached to oMain as an MDI child, because a form shown with
        ' ShowDialog cannot be an MDI child.
        If bShowDialog = False Then
            Me.MdiParent = oMain
        End If

        crp = New AxCrystalActiveXReportViewerLib10.AxCrystalActiveXReportViewer
        Me.Controls.Add(crp)

        With crp
            .Dock = DockStyle.Fill

            ' The report is assigned before the zoom and ViewReport calls below that display it.
            .ReportSource = oCrystal
            .DisplayGroupTree = True
            .DisplayToolbar = True
            .EnableAnimationCtrl = True
            .EnableCloseButton = True
            .EnableDrillDown = True
            .EnableExportButton = True
            .EnableGroupTree = True
            .EnableNavigationControls = True
            .EnablePopupMenu = True
            .EnablePrintButton = True
            .EnableProgressControl = True
            .EnableRefreshButton = True
            .EnableSearchControl = True
            .EnableSearchExpertButton = True
            .EnableStopButton = True
            .EnableToolbar = True
            .EnableZoomControl = True
            .Zoom(81)
            .ViewReport()
        End With

        ' The caption keeps the designer's prefix and appends the report's own title.
        Me.Text = "Report Preview - " & oCrystal.ReportTitle


    End Sub

End Class
