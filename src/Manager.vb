' Designer half of the Manager form, declaring its terminal control, two context menus, a list of
' checked list boxes, and public communication, firmware-update and display-parser references.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets this form's methods handle the terminal's events through Handles clauses.
    ''' </summary>
    Friend WithEvents TerminalWindow As UILibrary.ShellControl
    Private FreqCMS As System.Windows.Forms.ContextMenuStrip
    Private BandwidthCMS As System.Windows.Forms.ContextMenuStrip
    Private TrigCLBs As System.Collections.Generic.List(Of System.Windows.Forms.CheckedListBox)
    Public MyCommPipe As CommunicationPipe
    Public MyFirmwareUpdate As FirmwareUpdate
    Public MyDisplayParser As DisplayParser

End Class
