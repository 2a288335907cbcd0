' Lets the user keep a table of command and value rows, send any row over Manager.MyCommPipe by
' clicking its third column, and store the table as GridRowValue records in DataGridSettings.xml.
' On load the saved list is read into MyCommands and placed into the grid by RowNumber. Saving
' rebuilds MyCommands from the grid in row order and writes it back, so grid row indices are what
' link the two. Clicked rows are tinted in their first column until the white button clears them.
' Most failures are caught and ignored, so a missing or unreadable file leaves the grid as it was.
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Public Class DefaultValues
    Public MyCommands As List(Of GridRowValue)
    ''' <summary>
    ''' A relative name, so the file is looked up in the process's current directory.
    ''' </summary>
    Public GridValFname As String = "DataGridSettings.xml"

    Private Sub DefaultValues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MaxRowNumber As Integer = 0


        Dim oXML As XMLsaver = Nothing
        MyCommands = New List(Of GridRowValue)

        Try
            If My.Computer.FileSystem.FileExists(GridValFname) Then
                oXML = New XMLsaver
                Try
                    oXML.RestoreXMLobject(GridValFname, MyCommands)
                    If MyCommands.Count > 0 Then
                        'Get Max Rownumber
                        For Each Dv As GridRowValue In MyCommands
                            ' Saved rows may have gaps, so the highest index decides how many grid
                            ' rows are needed; for example, entries at rows 0 and 3 give a maximum
                            ' of 3.
                            If Dv.RowNumber > MaxRowNumber Then
                                MaxRowNumber = Dv.RowNumber
                            End If
                        Next

                        ValuesGrid.Rows.Clear()
                        ' Rows are added up to the highest saved RowNumber, so every entry has its
                        ' row.
                        Do While ValuesGrid.Rows.Count - 1 < MaxRowNumber
                            ValuesGrid.Rows.Add()
                        Loop

                        For Each Dv As GridRowValue In MyCommands
                            ' Empty strings stand in for missing text, so the grid never gets
                            ' Nothing from a saved entry.
                            If Dv.CommandText Is Nothing Then Dv.CommandText = ""
                            If Dv.ParamText Is Nothing Then Dv.ParamText = ""
                            ValuesGrid.Rows(Dv.RowNumber).Cells(0).Value = Dv.CommandText
                            ValuesGrid.Rows(Dv.RowNumber).Cells(1).Value = Dv.ParamText
                        Next

                    End If
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try

    End Sub

    Sub InitDefaultGrid()
        ValuesGrid.Rows.Clear()
    End Sub
    Sub AddDefaultValueRow(ByVal R As String)
        R = R.Trim
        ' Input of three characters or fewer after trimming is ignored. Only one leading comma is
        ' removed.
        If R.Length > 3 Then
            If Strings.Left(R, 1) = "," Then
                R = Strings.Right(R, R.Length - 1)
            End If
            Try
                ValuesGrid.Rows.Add()
                ' Writes into the second-to-last row after adding one, not the last row.
                With (ValuesGrid.Rows(ValuesGrid.Rows.Count - 2))
                    .Cells("Parameter").Value = GetWordInString(R, 1)
                    .Cells("Value").Value = GetWordInString(R, 2)
                    .Cells("Send").Value = "Send"
                End With
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub ValuesGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ValuesGrid.CellContentClick
        Dim R As Integer = e.RowIndex
        Dim c As Integer = e.ColumnIndex
        ' RowIndex is -1 for a header click, which passes this check but is filtered by the R >= 0
        ' tests below.
        If ValuesGrid.Rows.Count > R Then
            If Manager.MyCommPipe.Connected Then Manager.TerminalWindow.Text = "" 'Clear the COM window if pressing the button
            If c = 2 And R >= 0 Then
                SendGridValue(ValuesGrid.Rows(R))
            End If
            If R >= 0 Then
                ' Marks the row as used; WhiteButton_Click is the only code here that resets the
                ' colour.
                ValuesGrid.Rows(R).Cells(0).Style.BackColor = Color.LightSkyBlue
            End If

        End If
    End Sub
    Private Sub SendGridValue(ByVal dgr As DataGridViewRow)
        Dim ESCnt As Integer = 0
        ' Nothing is sent while the form is hidden or the pipe is disconnected.
        If Manager.MyCommPipe.Connected And Me.Visible Then
            Dim A As String
            If dgr.Cells("Parameter").Value IsNot Nothing Then
                A = dgr.Cells("Parameter").Value
            Else
                A = ""
            End If
            Dim p As String
            p = dgr.Cells("Value").Value()
            If dgr.Cells("Value").Value Is Nothing Then p = ""
            ' An empty, ASCII or RAW parameter sends the value text alone after escape expansion;
            ' any other parameter is sent as a command line.
            If A.Length = 0 Or A.ToUpper.Trim = "ASCII" Or A.ToUpper.Trim = "RAW" Then
                ReplaceControl(p, "\n", 10) 'Replace Eascape Chars with Controsl
                ReplaceControl(p, "\r", 13)
                ReplaceControl(p, "\t", 4)
                ReplaceControl(p, "\e", 3)
                ReplaceControl(p, "\x", 2)
                ReplaceControl(p, "\s", 1)

                Dim I1 As Integer = InStr(p, "0x")
                Do While I1 > 0 And (A.Length = 0 Or A.ToUpper.Trim = "ASCII" Or A.ToUpper.Trim = "RAW") And ESCnt < 50
                    ESCnt += 1
                    Try
                        ' The "0000" padding keeps Mid from returning a short string when "0x" is
                        ' near the end.
                        Dim EscHexString As String = Mid(p & "0000", I1 + 2, 2)
                        Dim Escval As Integer = HexAsciiToInt(EscHexString)
                        ' This cuts out the "0x" and its two characters. For "AB0x41C", I1 is 3,
                        ' so it keeps "AB", inserts the converted character, and keeps Right(p, 7
                        ' - 6) = "C". If "0x" ends the string, the negative length makes
                        ' Strings.Right throw, and the catch ends the loop.
                        p = Strings.Left(p, I1 - 1) & Chr(Escval) & Strings.Right(p, p.Length - (I1 + 3))
                        ' The search restarts at the start of the string, and ESCnt caps the loop
                        ' at 50 replacements.
                        I1 = InStr(p, "0x")
                    Catch ex As Exception
                        I1 = 0
                    End Try
                Loop
            End If
            If A.Length = 0 Or A.ToUpper.Trim = "ASCII" Or A.ToUpper.Trim = "RAW" Then
                Manager.MyCommPipe.Write(p)
            Else
                ' For example, Parameter "SET" and Value "5" send "SET 5" followed by a carriage
                ' return.
                Manager.MyCommPipe.Write(A & " " & p & vbCr)
            End If
        End If
    End Sub
    Private Sub WhiteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhiteButton.Click
        Dim R As Integer = 0
        For R = 0 To (ValuesGrid.Rows.Count - 1)
            Try
                ValuesGrid.Rows(R).Cells(0).Style.BackColor = Color.White
            Catch ex As Exception

            End Try

        Next
    End Sub

    Private Sub BUT_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUT_Save.Click
        If MyCommands Is Nothing Then
            Exit Sub
        End If
        Try
            ' The list is rebuilt from scratch, so each RowNumber equals the current grid index
            ' and no gaps are saved.
            MyCommands.Clear()
            Dim Z As Integer
            For Z = 0 To (ValuesGrid.Rows.Count - 1)
                Try
                    Dim DV As GridRowValue = New GridRowValue
                    DV.CommandText = ValuesGrid.Rows(Z).Cells(0).Value
                    DV.ParamText = ValuesGrid.Rows(Z).Cells(1).Value
                    DV.RowNumber = Z
                    MyCommands.Add(DV)
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try

        ' An empty grid writes nothing, so the existing file is kept.
        If MyCommands.Count <= 0 Then Exit Sub
        Dim oXML As XMLsaver = New XMLsaver
        Try
            oXML.SaveToXML(GridValFname, MyCommands, MyCommands.GetType)
        Catch ex As Exception
            MsgBox("The table could not be saved." & vbCr & ex.Message)

        End Try

        oXML = Nothing
        Try
        Catch ex As Exception

        End Try

    End Sub
End Class

Public Class GridRowValue
    Public CommandText, ParamText As String
    Public RowNumber As Integer = 0

    ''' <summary>
    ''' The parameterless constructor lets serializers such as XmlSerializer create instances before
    ''' filling the public fields.
    ''' </summary>
    Public Sub New()
        CommandText = ""
        ParamText = ""
        RowNumber = 0
    End Sub
    Public Sub New(ByVal c As String, ByVal p As String, ByVal r As Integer)
        CommandText = c
        ParamText = p
        RowNumber = r
    End Sub
End Class
