''' <summary>
''' Asks for the radio's password while the state machine waits in GET_PASS_FROM_USER. OK stores
''' the text in ThePassWord and closes the box, and the state machine then sends it.
''' </summary>
Public Class PassWordForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PassWordBox As New TextBox
    Friend WithEvents OKButton As New Button
    Private PromptLabel As New Label

    Public Sub New()
        Text = "Radio Password"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(260, 90)
        PromptLabel.Text = "Password:"
        PromptLabel.Location = New Point(12, 15)
        PromptLabel.AutoSize = True
        PassWordBox.PasswordChar = "*"c
        PassWordBox.Location = New Point(80, 12)
        PassWordBox.Width = 165
        OKButton.Text = "OK"
        OKButton.Location = New Point(170, 52)
        Controls.AddRange(New Control() {PromptLabel, PassWordBox, OKButton})
        AcceptButton = OKButton
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ThePassWord = PassWordBox.Text
        Close()
    End Sub
End Class
