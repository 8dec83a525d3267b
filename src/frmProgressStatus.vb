Public Class frmProgressStatus

    ''' <summary>
    ''' Opens where SetProgressWindowLocation on the main form placed it.
    ''' </summary>
    Private Sub frmProgressStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(APEX_Firing_Software.ProgressXLocation, APEX_Firing_Software.ProgressYLocation)
    End Sub
End Class
