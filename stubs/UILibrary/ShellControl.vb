' Stand-in for the outside terminal control UILibrary.ShellControl, which cannot be had here.
' A read-only text box inside a UserControl: text written with WriteText is shown, Clear and
' Text = "" empty it, and the keys, double-clicks and drags the inner box receives are raised as
' the control's own events.
Public Class ShellControl
    Inherits UserControl

    Private WithEvents Box As New TextBox

    Public Sub New()
        Box.Multiline = True
        Box.ReadOnly = True
        Box.ScrollBars = ScrollBars.Vertical
        Box.Dock = DockStyle.Fill
        Box.AllowDrop = True
        Controls.Add(Box)
    End Sub

    Public Property ShellTextBackColor As Color
        Get
            Return Box.BackColor
        End Get
        Set(value As Color)
            Box.BackColor = value
        End Set
    End Property

    Public Property ShellTextForeColor As Color
        Get
            Return Box.ForeColor
        End Get
        Set(value As Color)
            Box.ForeColor = value
        End Set
    End Property

    Public Property ShellTextFont As Font
        Get
            Return Box.Font
        End Get
        Set(value As Font)
            Box.Font = value
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return Box.Text
        End Get
        Set(value As String)
            Box.Text = value
        End Set
    End Property

    ' A lone CR or LF from the radio starts a new line in the box.
    Public Sub WriteText(ByVal s As String)
        Box.AppendText(s.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Replace(vbCr, vbCrLf))
    End Sub

    Public Sub Clear()
        Box.Clear()
    End Sub

    Private Sub Box_KeyDown(sender As Object, e As KeyEventArgs) Handles Box.KeyDown
        OnKeyDown(e)
    End Sub

    Private Sub Box_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Box.KeyPress
        OnKeyPress(e)
        e.Handled = True
    End Sub

    Private Sub Box_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Box.MouseDoubleClick
        OnMouseDoubleClick(e)
    End Sub

    Private Sub Box_DragEnter(sender As Object, e As DragEventArgs) Handles Box.DragEnter
        If AllowDrop Then OnDragEnter(e)
    End Sub

    Private Sub Box_DragLeave(sender As Object, e As EventArgs) Handles Box.DragLeave
        If AllowDrop Then OnDragLeave(e)
    End Sub

    Private Sub Box_DragDrop(sender As Object, e As DragEventArgs) Handles Box.DragDrop
        If AllowDrop Then OnDragDrop(e)
    End Sub
End Class
