Public Class clsPluginSettings
    ' Bits 0 to 14 pick the filters that get a price panel.
    Public Property FiltersValuesToShow As Integer
    Public Property SortOrder As Byte
    Public Property Enabled As Boolean

    Public Function SerializeToXML() As String
        Return ToXML(Me)
    End Function

    Public Shared Function DeserializeFromXML(strXML As String) As clsPluginSettings
        Return FromXML(Of clsPluginSettings)(strXML)
    End Function
End Class
