Imports System.IO
Imports System.Xml

''' <summary>
''' Saves objects and tables as XML files and loads objects back. The save and load methods
''' catch their exceptions, so a caller cannot tell whether they succeeded.
''' </summary>
Public Class XMLsaver
    Public Sub SaveObjectToXML(ByVal fname As String, ByRef obj As Object)
        ' The file is created or overwritten before serializing, so a failed Serialize leaves
        ' only what was written up to that point.
        Dim f As New StreamWriter(fname)
        Try
            Dim xmlSerial As New System.Xml.Serialization.XmlSerializer(obj.GetType)

            xmlSerial.Serialize(f, obj)

            ' Release the stream
            f.Close()
        Catch ex As Exception
            f.Close()
        End Try
    End Sub

    Public Sub SaveToXML(ByVal fname As String, ByRef obj As Object, ByRef t As Type)
        ' The serializer is built for t, not for obj's runtime type, so obj must be of type t
        ' or a type that t's serializer knows. It is built before the stream, so a type it
        ' cannot serialize leaves no file open.
        Dim xmlSerial As New System.Xml.Serialization.XmlSerializer(t)
        ' Create a stream
        Dim f As New StreamWriter(fname)
        Try
            xmlSerial.Serialize(f, obj)

            ' Release the stream
            f.Close()
        Catch ex As Exception
            f.Close()
        End Try
    End Sub

    Public Sub RestoreXMLobject(ByVal fname As String, ByRef obj As Object)
        Try
            If fname Is Nothing Then Exit Sub
            If fname.Trim.Length = 0 Then Exit Sub

            ' obj must already hold an instance, because its runtime type chooses the
            ' serializer; ByRef lets the result replace it. A missing file, a blank name or a
            ' parse error leaves obj unchanged.
            Dim xmlSerial As New System.Xml.Serialization.XmlSerializer(obj.GetType)
            If FileExists(fname) Then
                Using f As New StreamReader(fname)
                    Dim settings As New XmlReaderSettings()
                    ' DTDs are rejected and no resolver is set, so external entities are never
                    ' fetched.
                    settings.DtdProcessing = DtdProcessing.Prohibit
                    settings.XmlResolver = Nothing

                    obj = xmlSerial.Deserialize(XmlReader.Create(f, settings))
                    ' Release the stream
                    f.Close()
                End Using
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites any existing file and writes the rows without a schema; there is no Try here,
    ''' so errors reach the caller.
    ''' </summary>
    Public Sub StoreTabletoXMLFile(ByRef dt As DataTable, ByVal fname As String)
        Using sw As StreamWriter = File.CreateText(fname)
            ' write the XML data into the file
            dt.WriteXml(sw)
            sw.Close()
        End Using

    End Sub

End Class
