' Does the host program's part: places the plug-in on a transaction form, keeps its settings in General.xml.
' Arguments: a ledger and a sub-ledger (Sales Invoices when none are given).
Imports IBS_DAL

Module Program
    ''' <summary>
    ''' General.xml sits next to the executable and holds the plug-in's whole settings string; if
    ''' the file is missing, File.ReadAllText throws FileNotFoundException on the first settings
    ''' read.
    ''' </summary>
    Private ReadOnly strSettingsFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "General.xml")

    <STAThread>
    Sub Main(args As String())
        ' oApp must be set first because the error dialog helper takes its caption from
        ' oApp?.AppName.
        J2.Project_Public.oApp = New J2.clsApp With {.AppName = "Example host"}
        Dim oPlugin As New NorvoMex.ucTransaction With {.Dock = DockStyle.Top}
        AddHandler oPlugin.SettingsAction, AddressOf Plugin_SettingsAction
        AddHandler oPlugin.PropertyGridSettings, AddressOf Plugin_PropertyGridSettings

        Dim oTran As New Transaction2
        oTran.DB.Filters.Add(New Filter With {.FCode = 0, .FDesc = "Food"})
        oTran.DB.Filters.Add(New Filter With {.FCode = 1, .FDesc = "Drinks"})
        ' Each pair is {item filter bits, subtotal}. Bit n stands for the filter whose FCode is n,
        ' so 1 is Food, 2 is Drinks and 5 is Food plus the undefined bit 2. A 0 gives a line with
        ' no item.
        For Each l In {({1, 1200}), ({2, 450}), ({5, 300}), ({0, 80})}
            oTran.TransactionLines.Add(New TransactionLine With {.ItemObject = If(l(0) = 0, Nothing, New Item With {.ItmFilters = l(0)}), .SubTotal = l(1)})
        Next

        Dim oForm As New Form With {.Text = $"{oPlugin.AboutFullName} {oPlugin.AboutVersion}", .Width = 800, .Height = 300}
        Dim oGrid As New J2.myDataGridView With {.Dock = DockStyle.Fill, .DataSource = oTran.TransactionLines}
        Dim btnSettings As New Button With {.Text = "Settings...", .Dock = DockStyle.Bottom}
        ' EditSettings raises PropertyGridSettings with the plug-in's settings object as the
        ' sender, which Plugin_PropertyGridSettings handles.
        AddHandler btnSettings.Click, Sub() oPlugin.EditSettings()
        ' Docking runs in reverse z-order, so the bottom-docked picture and button, and later the
        ' top-docked plug-in, claim their edges first. The grid added at index 0 fills what is
        ' left.
        oForm.Controls.AddRange({oGrid, btnSettings, New PictureBox With {.Image = oPlugin.Logo, .Dock = DockStyle.Bottom}})

        Dim eLedger As enumLedger = enumLedger.Sales, eSubLedger As enumSubLedger = enumSubLedger.Invoices
        ' Any other argument count keeps Sales Invoices. Enum.Parse matches names case-sensitively
        ' and throws ArgumentException on an unknown name.
        If args.Length = 2 Then
            eLedger = [Enum].Parse(GetType(enumLedger), args(0))
            eSubLedger = [Enum].Parse(GetType(enumSubLedger), args(1))
        End If
        ' AndAlso means ShowUserControl is asked only when the settings say Enabled. The tests
        ' show it returns False only for Sales Orders.
        If oPlugin.Enabled AndAlso oPlugin.ShowUserControl(eLedger, eSubLedger) Then
            oPlugin.oGrid = oGrid
            ' Assigning oTransaction is what builds the price panels and loads the stored person
            ' count, as TestHost.Attach relies on.
            oPlugin.oTransaction = oTran
            oForm.Controls.Add(oPlugin)
            Call New ToolTip().SetToolTip(oPlugin, oPlugin.ToolTipText)
        End If
        Application.Run(oForm)
    End Sub

    ''' <summary>
    ''' SettingName is ignored here, so every setting the plug-in asks for shares one file. Any
    ''' action other than GetSetting is treated as a save.
    ''' </summary>
    Private Sub Plugin_SettingsAction(sender As Object, e As J2BasePI.PluginSettingsEventArgs)
        If e.SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.GetSetting Then
            e.SettingValue = IO.File.ReadAllText(strSettingsFile)
        Else
            IO.File.WriteAllText(strSettingsFile, e.SettingValue)
        End If
    End Sub

    Private Sub Plugin_PropertyGridSettings(sender As Object, e As CancelEventArgs)
        Using f As New J2.frmPropertyEditor With {.oClass = sender, .Text = "Settings"}
            ' The editor changes the settings object in place. The plug-in saves only when Cancel
            ' ends up False, that is, only after OK.
            e.Cancel = f.ShowDialog() <> DialogResult.OK
        End Using
    End Sub
End Module
