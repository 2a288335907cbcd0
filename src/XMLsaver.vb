Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


Class FrameFormatStruct
    Public value As Integer
    Public Text As String

    Public Sub New(ByRef v As Integer, ByRef T As String)
        Try
            value = v
            Text = T
        Catch e As Exception
        End Try
    End Sub
End Class

Public Class XMLsaver

    Public Sub SaveObjectToXML(ByVal fname As String, ByRef obj As Object)
        Dim objStream As New BinaryFormatter
        Dim cnt As Integer = 0
        ' The file is opened before the Try, so errors opening it reach the caller.
        Dim objWriter As New System.IO.StreamWriter(fname)
        Dim x As New System.Xml.Serialization.XmlSerializer(obj.GetType)

        Try
            x.Serialize(objWriter, obj)
            objWriter.Close()
        Catch ex As Exception
            ' The file is closed and the failure passed on, so the caller does not take a cut
            ' file for a saved one.
            objWriter.Close()
            Throw
        End Try
    End Sub

    Public Sub SaveToXML(ByVal fname As String, ByRef obj As Object, ByRef t As Type)
        Dim objStream As New BinaryFormatter
        Dim cnt As Integer = 0
        Dim objWriter As New System.IO.StreamWriter(fname)
        ' The serializer uses t rather than obj's runtime type, so t must be able to describe obj.
        Dim x As New System.Xml.Serialization.XmlSerializer(t)
        Try
            x.Serialize(objWriter, obj)
            objWriter.Close()
        Catch ex As Exception
            objWriter.Close()
            Throw
        End Try
    End Sub

    Public Sub RestoreXMLobject(ByVal fname As String, ByRef obj As Object)
        Dim x As System.Xml.Serialization.XmlSerializer
        Try
            x = New System.Xml.Serialization.XmlSerializer(obj.GetType)
            Using objReader As New StreamReader(fname)
                ' obj is ByRef and receives a new instance. It must be non-null, since its runtime
                ' type picks the serializer. On any failure it keeps its old value, and the file
                ' is closed all the same.
                obj = x.Deserialize(objReader)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Sub StoreTabletoXMLFile(ByRef dt As DataTable, ByVal fname As String)
        ' With no Try here, write errors reach the caller.
        Using sw As StreamWriter = File.CreateText(fname)
            dt.WriteXml(sw)
            sw.Close()
        End Using
    End Sub
End Class
