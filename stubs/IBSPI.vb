' Stand-in for the host's IBSPI library: the interfaces of a transaction screen's plug-ins.
Namespace IBSPI
    Public Interface IIBSPI
        ReadOnly Property Name As String
    End Interface

    Public Interface iTransaction
        Inherits IIBSPI
        Property oTransaction As IBS_DAL.Transaction2
        Function ShowUserControl(Ledger As IBS_DAL.enumLedger, SubLedger As IBS_DAL.enumSubLedger) As Boolean
        ReadOnly Property SortOrder As Byte
    End Interface
End Namespace
