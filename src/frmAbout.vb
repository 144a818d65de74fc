''' <summary>
''' The about box: the add-in's product name, version and copyright, read from its assembly.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.ProductName
        labProduct.Text = My.Application.Info.ProductName
        labVersion.Text = "Version " & My.Application.Info.Version.ToString
        labCopyright.Text = My.Application.Info.Copyright
    End Sub

End Class
