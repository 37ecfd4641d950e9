Imports IBS_DAL
Imports NorvoMex

Public Class JobTests
    <Fact>
    Public Sub DescribesThePluginToTheHost()
        Dim p As New ucTransaction
        ' The host-facing Name of the interface is expected to be the same text as AboutFullName.
        Assert.Equal(p.AboutFullName, DirectCast(p, IBSPI.IIBSPI).Name)
        Assert.Equal(p.AboutDescription, p.ToolTipText)
        Assert.Equal("NorvoMex.dll", IO.Path.GetFileName(p.DLLFile))
        Assert.Equal(IO.File.GetLastWriteTime(p.DLLFile), p.AboutDate)
        Assert.Equal(GetType(ucTransaction).Assembly.GetName.Version, p.AboutVersion)
        Assert.NotNull(p.Logo)
    End Sub

    <Fact>
    Public Sub ReadsTheGeneralSettingOnce()
        Dim h As New TestHost
        Assert.True(h.Plugin.Enabled)
        Assert.Equal(3, h.Plugin.SortOrder)
        ' Enabled and SortOrder together cause just one GetSetting request, so the plug-in reads
        ' the settings once and caches them.
        Assert.Equal(1, h.GetSettingCount)
    End Sub

    <Fact>
    Public Sub SettingsFailWithoutAHandlerOrAValue()
        Dim p As New ucTransaction
        Assert.Equal("Event 'SettingsAction' is not handled!", Assert.Throws(Of Exception)(Function() p.Enabled).Message)
        ' With Settings set to Nothing, the handler answers GetSetting with no value, which gives
        ' the second message.
        Dim h As New TestHost With {.Settings = Nothing}
        Assert.Equal("Could not get Settigns for this Plugin!", Assert.Throws(Of Exception)(Function() h.Plugin.SortOrder).Message)
    End Sub

    <Fact>
    Public Sub EditSettingsSavesOnlyWhenTheHostClearsCancel()
        Dim h As New TestHost
        Dim strOld As String = h.Settings
        ' This handler changes the object but leaves Cancel alone. Nothing is saved, so the
        ' plug-in must raise the event with Cancel already True.
        AddHandler h.Plugin.PropertyGridSettings, Sub(s, e) DirectCast(s, clsPluginSettings).SortOrder = 9
        h.Plugin.EditSettings()
        Assert.Equal(strOld, h.Settings)
        ' Both handlers now run in order: the first sets SortOrder 9 and this one clears Cancel,
        ' so the edit is saved through SaveSetting.
        AddHandler h.Plugin.PropertyGridSettings, Sub(s, e) e.Cancel = False
        h.Plugin.EditSettings()
        Assert.Equal(9, clsPluginSettings.DeserializeFromXML(h.Settings).SortOrder)
    End Sub

    <Fact>
    Public Sub ShownEverywhereButSalesOrders()
        Dim p As New ucTransaction
        Assert.False(p.ShowUserControl(enumLedger.Sales, enumSubLedger.Orders))
        Assert.True(p.ShowUserControl(enumLedger.Sales, enumSubLedger.Invoices))
        Assert.True(p.ShowUserControl(enumLedger.Purchases, enumSubLedger.Orders))
    End Sub

    <Fact>
    Public Sub AttachShowsAPanelPerFilterBitAndLoadsThePersons()
        ' 11 is binary 1011, so bits 0, 1 and 3 get panels. Bit 3 has no filter in the database
        ' and falls back to "Filter #3". The padded " Food " comes out trimmed.
        Dim h As New TestHost With {.Settings = New clsPluginSettings With {.FiltersValuesToShow = 11}.SerializeToXML}
        h.Stored = New clsPluginData With {.PersonCount = 4}
        h.Attach()
        Assert.Equal({"Food", "Drinks", "Filter #3"}, h.Panels.Select(Function(p) p.FilterDesc))
        Assert.Equal(4, h.Plugin.spnPersons.Value)
    End Sub

    <Fact>
    Public Sub PricePerPersonFollowsTheTotals()
        Dim h As New TestHost
        h.Attach()
        ' With no stored data the person count is 0, so both panels (bits 0 and 1 of the default
        ' 3) show the missing text and no prices are kept.
        Assert.Equal({"# of Persons Missing", "# of Persons Missing"}, h.Panels.Select(Function(p) p.Text))
        Assert.Empty(h.Stored.FiltersPricePerPersion)
        ' The count 3 is written to the header after Attach while the spinner still holds 0, so
        ' the recompute below must read the count from the header data.
        h.Stored = New clsPluginData With {.PersonCount = 3}
        ' Changing a SubTotal raises ListChanged and then TransactionTotalsChanged. Food is (101 +
        ' 50) / 3 = 50.33 and Drinks is (30 + 50) / 3 = 26.67. The item-less 1000 line counts for
        ' neither.
        h.Transaction.TransactionLines(0).SubTotal = 101
        Assert.Equal({"50.33", "26.67"}, h.Panels.Select(Function(p) p.Text))
        Assert.Equal({"0 50.33", "1 26.67"}, h.Stored.FiltersPricePerPersion.Select(Function(o) $"{o.Filter} {o.Price}"))
    End Sub

    <Fact>
    Public Sub EnteredPersonsAreStoredAndPricesRecomputed()
        Dim h As New TestHost
        h.Attach()
        ' Food is (100 + 50) / 2 = 75 and Drinks is (30 + 50) / 2 = 40.
        h.Plugin.spnPersons.Value = 2
        Assert.Equal(2, h.Stored.PersonCount)
        Assert.Equal({"75", "40"}, h.Panels.Select(Function(p) p.Text))
    End Sub

    <Fact>
    Public Sub FootnoteIsKeptOnOkOnly()
        Dim h As New TestHost
        h.Attach()
        ' OK stores the editor text as the footnote and switches the icon to the answered image.
        TestHost.Answer(Of J2.frmHTMLNote)(h.Plugin.pbFootNote, True, Sub(f) f.J2HtmlEditor1.Text = "<b>Menu</b>")
        Assert.Equal("<b>Menu</b>", h.Stored.Footnote)
        Assert.Equal(J2Resources.enumImages.Notes__answer_, h.Plugin.pbFootNote.ImageResource)
        Dim strShown As String = Nothing
        ' Reopening the dialog shows the stored footnote, and Cancel leaves it as it was.
        TestHost.Answer(Of J2.frmHTMLNote)(h.Plugin.pbFootNote, False, Sub(f) strShown = f.J2HtmlEditor1.DocumentHtml)
        Assert.Equal("<b>Menu</b>", strShown)
        TestHost.Answer(Of J2.frmHTMLNote)(h.Plugin.pbFootNote, False, Sub(f) f.J2HtmlEditor1.Text = "")
        Assert.Equal("<b>Menu</b>", h.Stored.Footnote)
        ' OK with empty text clears the footnote and puts back the plain notes icon.
        TestHost.Answer(Of J2.frmHTMLNote)(h.Plugin.pbFootNote, True, Sub(f) f.J2HtmlEditor1.Text = "")
        Assert.Equal("", h.Stored.Footnote)
        Assert.Equal(J2Resources.enumImages.Notes__13x13, h.Plugin.pbFootNote.ImageResource)
    End Sub

    <Fact>
    Public Sub OtherDetailsAreKeptOnOkOnly()
        Dim h As New TestHost
        h.Attach()
        TestHost.Answer(Of J2.frmPropertyEditor)(h.Plugin.pbOtherDetails, True, Sub(f) DirectCast(f.oClass, clsOtherDetails).Venue = "Hall")
        Assert.Equal("Hall", h.Stored.OtherDetails.Venue)
        TestHost.Answer(Of J2.frmPropertyEditor)(h.Plugin.pbOtherDetails, False, Sub(f) DirectCast(f.oClass, clsOtherDetails).Venue = "Park")
        ' Changing the spinner rewrites the header data, so the check below also shows that the
        ' cancelled "Park" edit did not reach the plug-in's own details.
        h.Plugin.spnPersons.Value = 5
        Assert.Equal("Hall", h.Stored.OtherDetails.Venue)
    End Sub
End Class
