Imports IBS_DAL
Imports IBS_DAL.TH
Imports NorvoMex

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Does the host's part: answers SettingsAction for "General" and holds a transaction with filters 0 and 1.
Public Class TestHost
    Public ReadOnly Plugin As New ucTransaction
    Public ReadOnly Transaction As New Transaction2
    ''' <summary>
    ''' 3 sets bits 0 and 1, so Food and Drinks each get a panel, and Enabled lets the tests read
    ''' settings without an error.
    ''' </summary>
    Public Settings As String = New clsPluginSettings With {.FiltersValuesToShow = 3, .SortOrder = 3, .Enabled = True}.SerializeToXML
    ''' <summary>
    ''' Counts GetSetting requests so that a test can check the settings are cached.
    ''' </summary>
    Public GetSettingCount As Integer

    Public Sub New()
        AddHandler Plugin.SettingsAction, AddressOf OnSettingsAction
        ' The padded description checks that the plug-in trims filter names.
        Transaction.DB.Filters.Add(New Filter With {.FCode = 0, .FDesc = " Food "})
        Transaction.DB.Filters.Add(New Filter With {.FCode = 1, .FDesc = "Drinks"})
        ' Pairs are {filter bits, subtotal}: 1 is Food only, 2 is Drinks only and 3 is both. That
        ' gives Food 150 and Drinks 80 before any division.
        For Each l In {({1, 100}), ({2, 30}), ({3, 50})}
            Transaction.TransactionLines.Add(New TransactionLine With {.ItemObject = New Item With {.ItmFilters = l(0)}, .SubTotal = l(1)})
        Next
        ' A line with no item belongs to no filter and stays out of every price.
        Transaction.TransactionLines.Add(New TransactionLine With {.SubTotal = 1000})
    End Sub

    Private Sub OnSettingsAction(sender As Object, e As J2BasePI.PluginSettingsEventArgs)
        If e.SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.GetSetting Then
            GetSettingCount += 1
            e.SettingValue = Settings
        Else
            Settings = e.SettingValue
        End If
    End Sub

    ''' <summary>
    ''' Assigning the transaction is the only attach step. The plug-in builds its panels and writes
    ''' its header data then.
    ''' </summary>
    Public Sub Attach()
        Plugin.oTransaction = Transaction
    End Sub

    Public Property Stored As clsPluginData
        Get
            ' Before any Catering data is stored, PluginExtraData returns Nothing and ToString
            ' throws NullReferenceException. Tests read Stored only after Attach or after the
            ' setter has run.
            Return clsPluginData.Deserialize(Transaction.TransactionHeader.PluginExtraData(enumExtraDataPluginType.Catering).ToString)
        End Get
        Set(value As clsPluginData)
            ' Replaces the whole Catering element, and the plug-in sees it the next time it reads
            ' the header.
            Transaction.TransactionHeader.PluginExtraData(enumExtraDataPluginType.Catering) = XElement.Parse(value.Serialize)
        End Set
    End Property

    Public Function Panels() As ucPricePerPerson()
        Return Plugin.flpPricePerPerson.Controls.Cast(Of ucPricePerPerson).ToArray
    End Function

    ' Clicks the button; a timer edits the dialog that it opens and closes it with OK or Cancel.
    Public Shared Sub Answer(Of T As J2.frmDialog)(button As Control, bOK As Boolean, edit As Action(Of T))
        ' This is a Windows Forms timer, so its ticks run on the UI thread inside the modal
        ' dialog's message loop while the click below is still blocked.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                                If f IsNot Nothing Then
                                    ' Stopped before the edit so that a later tick cannot handle
                                    ' the same dialog twice.
                                    tm.Stop()
                                    edit(f)
                                    ' The OK and Cancel buttons carry DialogResult values, so
                                    ' clicking one closes the modal dialog with that result.
                                    If bOK Then f.OK.PerformClick() Else f.Cancel.PerformClick()
                                End If
                            End Sub
        tm.Start()
        ' OnClick is protected and a PictureBox has no PerformClick, so reflection raises Click.
        ' The call returns only after the dialog it opens is closed.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub
End Class
