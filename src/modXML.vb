Imports System.Xml.Serialization

' The XML round trip of the plug-in's settings and of the data it keeps in the transaction header.
Friend Module modXML
    Friend Function ToXML(o As Object) As String
        Dim sw As New IO.StringWriter
        Call New XmlSerializer(o.GetType).Serialize(sw, o)
        Return sw.ToString
    End Function

    Friend Function FromXML(Of T)(strXML As String) As T
        Return CType(New XmlSerializer(GetType(T)).Deserialize(New IO.StringReader(strXML)), T)
    End Function
End Module
