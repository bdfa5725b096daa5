''' <summary>
''' Window that shows the product name and version when it loads, and closes itself when its OK
''' button is clicked.
''' </summary>
Public Class About
    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        name_label.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString
    End Sub

    Private Sub ok_button_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ok_button.MouseClick
        Me.Close()
    End Sub
End Class
