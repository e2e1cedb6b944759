' Hosts a Crystal Reports viewer and does one-time setup on first paint: Paint raises
' ViewerFormLoaded, which zooms the report and clears the hourglass. After that setup, the next
' zoom sets mask, and later paints no longer raise the event.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmCrystal

    ''' <summary>
    ''' Becomes True only after doneit, so the setup zoom itself stops further raises.
    ''' </summary>
    Private mask As Boolean = False
    Private doneit As Boolean = False

    Public Event ViewerFormLoaded()

    Private Sub frmCrystal_ViewerFormLoaded() Handles Me.ViewerFormLoaded

        CrystalReportViewer1.Zoom(2)
        doneit = True
        Common.Hourglass(False)
    End Sub

    Private Sub CrystalReportViewer1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles CrystalReportViewer1.Paint

        If mask Then

            'do nothing

        Else

            RaiseEvent ViewerFormLoaded()

        End If

    End Sub

    Private Sub CrystalReportViewer1_ViewZoom(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ZoomEventArgs) Handles CrystalReportViewer1.ViewZoom

        If doneit Then
            mask = True
        End If

    End Sub

End Class
