''' <summary>
''' On load, shows the application's title in the caption, its product name and version below.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = "Info über " & My.Application.Info.Title
        LblProduct.Text = My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
