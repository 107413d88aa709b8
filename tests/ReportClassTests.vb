''' <summary>
''' Checks that the cached report classes each give the viewer a report, and that the viewer's first
''' child control carries that report's file name.
''' </summary>
Public Class ReportClassTests

    <Fact>
    Public Sub CachedReportIsShownByTheViewer()
        Dim viewer As New CrystalDecisions.Windows.Forms.CrystalReportViewer
        viewer.ReportSource = New CachedStock().CreateReport()
        viewer.Refresh()
        Assert.Equal("Stock.rpt", viewer.Controls(0).Text)
        viewer.ReportSource = New CachedPhotocopy_Types().CreateReport()
        Assert.Equal("Photocopy Types.rpt", viewer.Controls(0).Text)
    End Sub

End Class
