' A Windows Forms plugin control that shows, for one transaction, a price per person for each
' enabled item filter. It also keeps a person count, a footnote and other details as catering
' extra data in the transaction header. Setting oTransaction loads the settings through the host's
' SettingsAction event, builds the filter controls, reads the stored plugin data and subscribes to
' totals changes. Each edit re-reads the header data, changes it and writes it back, so the header
' XML is the shared state. The host must handle SettingsAction before oTransaction, SortOrder or
' Enabled is read, or GetSettings throws.
Imports System.ComponentModel

Imports IBS_DAL
Imports IBS_DAL.TH
Imports J2

Public Class ucTransaction
    Implements J2BasePI.iJ2BasePI, IBSPI.iTransaction

#Region " User Control Must Haves "

    Public Property oGrid As J2.myDataGridView = Nothing Implements J2BasePI.iUserControl.oGrid

    Private WithEvents _oTransaction As IBS_DAL.Transaction2

    Public Property oTransaction As IBS_DAL.Transaction2 Implements IBSPI.iTransaction.oTransaction
        Get
            Return _oTransaction
        End Get
        Set(value As IBS_DAL.Transaction2)
            ' Settings must be loaded first because FiltersValuesToShow decides which filter
            ' controls are built.
            GetSettings()

            flpPricePerPerson.Controls.Clear()

            ' Bits 0 to 14 of FiltersValuesToShow each enable one filter; for example, a mask of 5
            ' (bits 0 and 2) yields two controls with FilterFlag 0 and 2.
            For i As Integer = 0 To 14
                If Binary.BitTest(_Settings.FiltersValuesToShow, i) Then
                    Dim pp As New ucPricePerPerson
                    pp.FilterFlag = i
                    pp.AutoSize = True
                    pp.AutoSizeMode = AutoSizeMode.GrowAndShrink

                    Dim intCode As Integer = i
                    ' The description comes from the database filter whose FCode matches; with no
                    ' match it falls back to "Filter #i". SingleOrDefault throws if two filters
                    ' share a code.
                    pp.FilterDesc = If(value.DB.Filters.Where(Function(o) o.FCode.Equals(intCode)).Select(Function(o) o.FDesc.Trim).SingleOrDefault, String.Format("Filter #{0}", i)).Trim
                    flpPricePerPerson.Controls.Add(pp)
                End If
            Next

            ' The field is assigned only after the panel is filled, and TranLinesChanged then
            ' walks those controls.
            _oTransaction = value

            GetPluginDataObject()
            ' If this changes the spinner value, spnPersons_ValueChanged runs, which needs both
            ' _oTransaction and _oPluginData already set.
            spnPersons.Value = _oPluginData.PersonCount

            AddHandler _oTransaction.TransactionTotalsChanged, AddressOf TranLinesChanged
            TranLinesChanged()

        End Set
    End Property

    Public Function ShowUserControl(Ledger As enumLedger, SubLedger As enumSubLedger) As Boolean Implements IBSPI.iTransaction.ShowUserControl
        ' The control is shown for every ledger pair except Sales with the Orders sub-ledger.
        Return Not (Ledger.Equals(enumLedger.Sales) AndAlso SubLedger.Equals(enumSubLedger.Orders))
    End Function

    Public Event PropertyGridSettings As CancelEventHandler Implements J2BasePI.iJ2BasePI.PropertyGridSettings
    Public Event SettingsAction As J2BasePI.PluginSettingsEventHandler Implements J2BasePI.iJ2BasePI.SettingsAction
    Public Property enuSettingsType As J2BasePI.App_Library.enumPluginSettingsType Implements J2BasePI.iJ2BasePI.enuSettingsType
    Public Property GetSuffixName As String = "" Implements J2BasePI.iJ2BasePI.GetSuffixName

    ''' <summary>
    ''' With no handler attached this throws rather than returning, so every settings read depends
    ''' on the host wiring this event. Results come back in e.SettingValue.
    ''' </summary>
    Friend Sub RaiseSettingAction(ByRef e As J2BasePI.PluginSettingsEventArgs)
        If SettingsActionEvent IsNot Nothing Then
            RaiseEvent SettingsAction(Me, e)
        Else
            Throw New Exception("Event 'SettingsAction' is not handled!")
        End If
    End Sub

    ''' <summary>
    ''' Cancel is preset to True, so the settings are saved only if a PropertyGridSettings handler
    ''' clears it. The same args object is reused for the save with SaveSetting. If the host returns
    ''' no value, nothing happens.
    ''' </summary>
    Public Sub EditSettings() Implements J2BasePI.iJ2BasePI.EditSettings
        Dim oSet As clsPluginSettings = Nothing
        Dim oArgs As New J2BasePI.PluginSettingsEventArgs With {
            .SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.GetSetting,
            .Plugin = Me,
            .SettingName = "General"}
        RaiseSettingAction(e:=oArgs)
        If oArgs.SettingValue IsNot Nothing Then
            oSet = clsPluginSettings.DeserializeFromXML(oArgs.SettingValue)
            Dim oCancel As New CancelEventArgs With {.Cancel = True}
            RaiseEvent PropertyGridSettings(oSet, oCancel)
            If Not oCancel.Cancel Then
                oArgs.SettingValue = oSet.SerializeToXML
                oArgs.SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.SaveSetting
                RaiseSettingAction(e:=oArgs)
            End If

        End If

    End Sub


#End Region

#Region " User Control Specifics "

    Private ReadOnly Property IIBSPI_Name As String Implements IBSPI.IIBSPI.Name
        Get
            Return AboutFullName
        End Get
    End Property

    ReadOnly Property SortOrder As Byte Implements IBSPI.iTransaction.SortOrder
        Get
            GetSettings()
            Return _Settings.SortOrder
        End Get
    End Property

    ReadOnly Property Enabled As Boolean Implements J2BasePI.iJ2BasePI.Enabled
        Get
            GetSettings()
            Return _Settings.Enabled
        End Get
    End Property

    ReadOnly Property AboutAuthor As String Implements J2BasePI.iJ2BasePI.AboutAuthor
        Get
            Return "Contoso Development Team"
        End Get
    End Property

    ReadOnly Property AboutCopyright As String Implements J2BasePI.iJ2BasePI.AboutCopyright
        Get
            Return "© Contoso"
        End Get
    End Property

    ReadOnly Property AboutDescription As String Implements J2BasePI.iJ2BasePI.AboutDescription
        Get
            Return "GUI for Evbelor Caterers Transaction"
        End Get
    End Property

    ReadOnly Property AboutFullName As String Implements J2BasePI.iJ2BasePI.AboutFullName
        Get
            Return "Evbelor Caterers Transaction"
        End Get
    End Property

    ReadOnly Property AboutDate As Date Implements J2BasePI.iJ2BasePI.AboutDate
        Get
            Return Reflection.Assembly.GetExecutingAssembly.LastWriteTime
        End Get
    End Property

    ReadOnly Property AboutVersion As Version Implements J2BasePI.iJ2BasePI.AboutVersion
        Get
            Return Reflection.Assembly.GetExecutingAssembly.AssemblyVersion
        End Get
    End Property

    ReadOnly Property DLLFile As String Implements J2BasePI.iJ2BasePI.DLLFile
        Get
            Return New IO.FileInfo(Reflection.Assembly.GetExecutingAssembly.Location).FullName
        End Get
    End Property

    ''' <summary>
    ''' Cache filled lazily by GetSettings and read by SortOrder, Enabled and the oTransaction
    ''' setter.
    ''' </summary>
    Friend _Settings As clsPluginSettings = Nothing

    ReadOnly Property ContextMenuStrip As ContextMenuStrip Implements J2BasePI.iJ2BasePI.ContextMenuStrip
        Get
            Return _ContextMenuStrip
        End Get
    End Property

    Private _ContextMenuStrip As ContextMenuStrip = Nothing

    ReadOnly Property ToolTipText As String Implements J2BasePI.iJ2BasePI.ToolTipText
        Get
            Return AboutDescription
        End Get
    End Property

    ReadOnly Property UID As Guid Implements J2BasePI.iJ2BasePI.UID
        Get
            Return New Guid("491dfe67-4a10-4885-a3a7-54c22a6c3b88")
        End Get
    End Property

    ReadOnly Property Logo As Image Implements J2BasePI.iJ2BasePI.Logo
        Get
            Return My.Resources.evbelor
        End Get
    End Property

    ' The DLL Level code
    Private Sub GetSettings()
        ' Only the first call asks the host; later calls reuse the cached object.
        If _Settings Is Nothing Then
            Dim oArgs As New J2BasePI.PluginSettingsEventArgs With {
                .SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.GetSetting,
                .Plugin = Me,
                .SettingName = "General"}
            RaiseSettingAction(e:=oArgs)
            If oArgs.SettingValue Is Nothing Then
                Throw New Exception("Could not get Settigns for this Plugin!")
            Else
                _Settings = clsPluginSettings.DeserializeFromXML(oArgs.SettingValue)
                Exit Sub

            End If

        End If

    End Sub

#End Region

    Private _oPluginData As clsPluginData = Nothing

    Private Sub spnPersons_ValueChanged(sender As Object, e As EventArgs) Handles spnPersons.ValueChanged
        ' The new count is saved before recalculating because TranLinesChanged re-reads the data
        ' from the header and would otherwise lose it.
        _oPluginData.PersonCount = CInt(spnPersons.Value)
        SavePluginExtraData()
        TranLinesChanged()

    End Sub

    Private Sub GetPluginDataObject()
        Try
            ' Each plugin type has its own entry in the header; when none exists, a default object
            ' is used.
            Dim oData As XElement = _oTransaction.TransactionHeader.PluginExtraData(enumExtraDataPluginType.Catering)
            If oData Is Nothing Then
                _oPluginData = New clsPluginData
            Else
                _oPluginData = clsPluginData.Deserialize(oData.ToString)
            End If
        Catch ex As Exception
            ' Unreadable data is not replaced, so no later save writes over it.
            J2.J2Logs.modLog.LogError(ex)
            Throw
        End Try

    End Sub

    Private Sub SavePluginExtraData()
        ' This replaces the whole catering entry in the header with the current in-memory object.
        _oTransaction.TransactionHeader.PluginExtraData(enumExtraDataPluginType.Catering) = XElement.Parse(_oPluginData.Serialize)
    End Sub

    Private Sub TranLinesChanged()
        ' Re-reading first picks up any edits made to the header since the last load.
        GetPluginDataObject()
        spnPersons.Value = _oPluginData.PersonCount
        ' The stored price list is rebuilt from scratch on each recalculation.
        _oPluginData.FiltersPricePerPersion.Clear()

        For Each ppp As ucPricePerPerson In flpPricePerPerson.Controls
            ' A count of zero would divide by zero, so the control shows a message and no price
            ' entry is stored for that filter.
            If spnPersons.Value > 0 Then
                With ppp
                    ' This sums SubTotal over lines whose item has bit 2^FilterFlag set, skipping
                    ' lines without an item. For example, with FilterFlag 3 the mask is 8; lines
                    ' of 120 and 30 carrying bit 3 with 4 persons give 150 / 4 = 37.5.
                    Dim decTotal As Decimal = _oTransaction.TransactionLines.
                        Where(Function(o) o.ItemObject IsNot Nothing AndAlso
                              (o.ItemObject.ItmFilters And CLng(Math.Pow(2, ppp.FilterFlag))) > 0).Select(Function(o) o.SubTotal).Sum
                    .Text = CStr(J2.Numeric_Extensions.NumRound(decTotal / spnPersons.Value, 2))
                    ' The price is parsed back from the displayed text, so the stored value equals
                    ' the rounded figure shown.
                    _oPluginData.FiltersPricePerPersion.Add(New clsPricePerPerson With {.Filter = CByte(ppp.FilterFlag), .Price = CDec(ppp.Text)})
                End With
            Else
                ppp.Text = "# of Persons Missing"
            End If
        Next

        SetFootnoteIcon()
        ' Recalculated prices are written back even when nothing else changed.
        SavePluginExtraData()

    End Sub

    Private Sub SetFootnoteIcon()
        ' The icon tells the user whether a footnote already exists.
        If _oPluginData.Footnote.IsNullOrEmpty Then
            pbFootNote.ImageResource = J2Resources.enumImages.Notes__13x13
        Else
            pbFootNote.ImageResource = J2Resources.enumImages.Notes__answer_
        End If
    End Sub

    Private Sub pbFootNote_Click(sender As Object, e As EventArgs) Handles pbFootNote.Click
        ' The data is re-read so that saving after the edit does not overwrite other fields with a
        ' stale copy.
        GetPluginDataObject()
        Dim strHTML As String = EditTransactionNote(_oPluginData.Footnote)
        ' Nothing means the dialog was not confirmed or failed; the old footnote is kept, but the
        ' data is still saved.
        If Not strHTML Is Nothing Then
            _oPluginData.Footnote = strHTML
        End If
        SetFootnoteIcon()
        SavePluginExtraData()
    End Sub

    ''' <summary>
    ''' Returns the editor HTML only when the dialog ends with OK. Any exception is logged and
    ''' reported, and the returned value stays Nothing. Exception details are shown only in debug
    ''' mode or to dealer users.
    ''' </summary>
    Private Function EditTransactionNote(ByVal strHTML As String) As String
        Dim strRet As String = Nothing
        Try
            Using fNote As New J2.frmHTMLNote
                With fNote
                    .J2HtmlEditor1.InnerHtml = strHTML
                    .SubjectVisible(False)
                    Select Case .ShowDialog(Me)
                        Case System.Windows.Forms.DialogResult.OK
                            strRet = .J2HtmlEditor1.DocumentHtml
                    End Select

                End With
            End Using
        Catch ex As Exception
            J2.J2Logs.modLog.LogError(ex)
            J2.J2Dialogue.modDialogues.ErrorMsg(("Application {0} captured an exception while" & Environment.NewLine & "editing a Transaction Note!").FormatWith(Project_Public.oApp.AppName))
            If J2.Utility.DebugMode OrElse Project_Public.oApp.UserInfo.IsDealer Then
                J2.J2Dialogue.modDialogues.ErrorMsg(ex.Message)
                If J2.Utility.DebugMode Then Debugger.Break()
            End If
        End Try
        Return strRet
    End Function

    Private Sub pbOtherDetails_Click(sender As Object, e As EventArgs) Handles pbOtherDetails.Click
        EditOtherDetails()
    End Sub

    ''' <summary>
    ''' The property editor changes OtherDetails in place. OK saves those changes, while any other
    ''' result re-reads the header to discard them.
    ''' </summary>
    Private Sub EditOtherDetails()
        GetPluginDataObject()
        Using fPE As New J2.frmPropertyEditor
            fPE.oClass = _oPluginData.OtherDetails
            Select Case fPE.ShowDialog(Me)
                Case System.Windows.Forms.DialogResult.OK
                    SavePluginExtraData()

                Case Else
                    GetPluginDataObject()

            End Select

        End Using

    End Sub

End Class
