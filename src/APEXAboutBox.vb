Public Class APEXAboutBox

    ''' <summary>
    ''' Opens where SetProgressWindowLocation on the main form placed it, with the name and version
    ''' of this assembly.
    ''' </summary>
    Private Sub APEXAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(APEX_Firing_Software.ProgressXLocation, APEX_Firing_Software.ProgressYLocation)
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
