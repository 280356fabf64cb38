''' <summary>
''' Shows the application's title and version, then its description on a second line, from its
''' assembly info when the window loads.
''' </summary>
Public Class A_propos

    Private Sub A_propos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = My.Application.Info.Title & " " & My.Application.Info.Version.ToString() & vbCrLf & My.Application.Info.Description
    End Sub
End Class
