' What the plug-in keeps in the transaction header's Catering extra data.
Public Class clsPluginData
    Public Property PersonCount As Integer
    Public Property FiltersPricePerPersion As New List(Of clsPricePerPerson)
    Public Property Footnote As String
    Public Property OtherDetails As New clsOtherDetails

    Public Function Serialize() As String
        Return ToXML(Me)
    End Function

    Public Shared Function Deserialize(strXML As String) As clsPluginData
        Return FromXML(Of clsPluginData)(strXML)
    End Function
End Class

Public Class clsPricePerPerson
    Public Property Filter As Byte
    Public Property Price As Decimal
End Class

' The catering transaction's other details, edited in the property editor.
Public Class clsOtherDetails
    Public Property Occasion As String
    Public Property Venue As String
    Public Property Remarks As String
End Class
