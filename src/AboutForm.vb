''' <summary>
''' Fills its version label from the application's assembly version when the form loads.
''' </summary>
Public Class AboutForm

    Private Sub AboutForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LblVersion.Text = "バージョン " & My.Application.Info.Version.ToString()

    End Sub

End Class
