''' <summary>
''' Help > About: product, version and company from the assembly's information.
''' </summary>
Public Class AboutBox1
    Inherits System.Windows.Forms.Form

    Private InfoLabel As New Label
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on OKButton_Click can attach to its Click event.
    ''' </summary>
    Private WithEvents OKButton As New Button

    Public Sub New()
        Text = "About " & My.Application.Info.ProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(300, 120)
        ' The label shows three lines: the product name, "Version " followed by the full assembly
        ' version, and the company name.
        InfoLabel.Text = My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.CompanyName
        InfoLabel.Location = New Point(12, 12)
        InfoLabel.Size = New Size(276, 60)
        OKButton.Text = "OK"
        OKButton.Location = New Point(210, 85)
        Controls.AddRange(New Control() {InfoLabel, OKButton})
        ' Pressing Enter clicks OKButton, whose handler closes the dialog.
        AcceptButton = OKButton
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Close()
    End Sub
End Class
