Namespace RAT4
''' <summary>
''' Shows the product name and version of this build.
''' </summary>
Public Class FrmAbout

    Private Sub FrmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.ProductName
        lblProduct.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & Application.ProductVersion
        lblCopyright.Text = My.Application.Info.Copyright
    End Sub
End Class
End Namespace
