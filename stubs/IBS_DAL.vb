' Stand-in for the host's IBS_DAL library: a transaction with its header, its lines and the filters of its database.
Namespace IBS_DAL
    Public Enum enumLedger
        Sales
        Purchases
    End Enum

    Public Enum enumSubLedger
        Invoices
        Orders
    End Enum

    Public Class Filter
        Public Property FCode As Integer
        Public Property FDesc As String
    End Class

    Public Class Database
        Public ReadOnly Property Filters As New List(Of Filter)
    End Class

    Public Class Item
        Public Property ItmFilters As Long
    End Class

    Public Class TransactionLine
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Public Property ItemObject As Item
        Private _SubTotal As Decimal

        Public Property SubTotal As Decimal
            Get
                Return _SubTotal
            End Get
            Set(value As Decimal)
                _SubTotal = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(SubTotal)))
            End Set
        End Property
    End Class

    Public Class Transaction2
        Public ReadOnly Property DB As New Database
        Public ReadOnly Property TransactionHeader As New TH.TransactionHeader
        Public WithEvents TransactionLines As New BindingList(Of TransactionLine)
        Public Event TransactionTotalsChanged As EventHandler

        Private Sub TransactionLines_ListChanged(sender As Object, e As ListChangedEventArgs) Handles TransactionLines.ListChanged
            RaiseEvent TransactionTotalsChanged(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace IBS_DAL.TH
    Public Enum enumExtraDataPluginType
        Catering
    End Enum

    Public Class TransactionHeader
        Private ReadOnly _ExtraData As New Dictionary(Of enumExtraDataPluginType, XElement)

        Public Property PluginExtraData(eType As enumExtraDataPluginType) As XElement
            Get
                Dim oData As XElement = Nothing
                _ExtraData.TryGetValue(eType, oData)
                Return oData
            End Get
            Set(value As XElement)
                _ExtraData(eType) = value
            End Set
        End Property
    End Class
End Namespace
