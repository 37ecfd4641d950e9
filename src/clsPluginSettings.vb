Imports System.Xml.Serialization

Public Class clsPluginSettings
    ' Bits 0 to 14 pick the filters that get a price panel.
    Public Property FiltersValuesToShow As Integer
    Public Property SortOrder As Byte
    Public Property Enabled As Boolean

    Public Function SerializeToXML() As String
        Dim sw As New IO.StringWriter
        Dim xs As New XmlSerializer(GetType(clsPluginSettings))
        xs.Serialize(sw, Me)
        Return sw.ToString
    End Function

    Public Shared Function DeserializeFromXML(strXML As String) As clsPluginSettings
        Return CType(New XmlSerializer(GetType(clsPluginSettings)).Deserialize(New IO.StringReader(strXML)), clsPluginSettings)
    End Function
End Class
