' Converts objects to and from XML strings with XmlSerializer. Both methods catch every exception
' and return Nothing instead, so callers check the result rather than catch. Serialize uses the
' argument's runtime type, while Deserialize uses T, so the XML must match T's shape.
Imports System
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization

Public NotInheritable Class ObjectSerializer

    Private Sub New()
        ' prevents the class from being initalized
    End Sub

    ''' <summary>Serialize an object into an XML string</summary>
    Public Shared Function Serialize(ByVal objectToSerialize As Object) As String
        Dim serialized As String = String.Empty
        Try
            Dim xmlSer As XmlSerializer
            Dim writ As New StringWriter()
            ' A Nothing argument fails here on GetType and ends up returning Nothing.
            xmlSer = New XmlSerializer(objectToSerialize.GetType())
            xmlSer.Serialize(writ, objectToSerialize)
            serialized = writ.ToString()
            xmlSer = Nothing
            writ.Close()
            writ.Dispose()
        Catch ex As Exception
            serialized = Nothing
        End Try
        Return serialized
    End Function

    ''' <summary>Deserialize XML into an object</summary>
    Public Shared Function Deserialize(Of T As {New})(ByVal xml As String) As T
        ' An empty or Nothing string returns this new default T rather than Nothing; only a failed
        ' parse returns Nothing.
        Dim obj As T = New T()
        Try
            If Not String.IsNullOrEmpty(xml) Then
                Dim read As New StringReader(xml)
                Dim xmlDS As New XmlSerializer(GetType(T))
                obj = CType(xmlDS.Deserialize(read), T)
                xmlDS = Nothing
                read.Close()
                read.Dispose()
            End If
        Catch ex As Exception
            obj = Nothing
        End Try
        Return obj
    End Function
End Class
