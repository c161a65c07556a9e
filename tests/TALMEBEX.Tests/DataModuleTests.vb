Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

''' <summary>
''' The data module's service (008) as the screens use it, loaded the way the shell loads it, on
''' the in-process server's seed. Seed dates are relative to today.
''' </summary>
Public Class DataModuleTests

    ''' <summary>
    ''' Stands for a screen that finishes its work when the data module is about to save
    ''' (Investigation and Demographics subscribe the topic).
    ''' </summary>
    Public Class ScreenTaskListener
        Public Count As Integer

        <EventSubscription("Perform Screen Task")>
        Public Sub OnPerformScreenTask(ByVal sender As Object, ByVal e As EventArgs)
            Count += 1
        End Sub
    End Class

    Private Shared Function EndOfToday() As Date
        Return Date.Today.AddDays(1).AddMilliseconds(-1)
    End Function

    <Fact>
    Public Sub VendorChangedAndSavedIsSeenOnReload()
        Dim program As New ProgramFixture()
        Dim listener As New ScreenTaskListener()
        program.Root.Items.Add(listener)
        Dim data = program.DataService
        Dim id = program.VendorId(10001)

        Dim vendor = data.GetVendor(id)
        Assert.Equal("Active", vendor.StatusLongDc)
        Dim addresses = vendor.cVendorAddressList.Count

        ' Nothing changed: nothing is sent and no screen is asked to finish.
        data.SaveVendor()
        Assert.Equal(0, listener.Count)

        vendor.AliasName = "FreshWay Main Street"
        vendor.cVendorContactList.Add(New cVendorContact(True, id, "302") With {.Parent = vendor, .FirstName = "Dana", .LastName = "Cole", .ContactTypeCd = "P"})
        data.SaveVendor()
        Assert.Equal(1, listener.Count)
        ' The reply replaces the loaded vendor.
        Assert.NotSame(vendor, data.Vendor)
        Assert.False(data.Vendor.CheckIfSaveNeeded())

        data.ClearVendorDataset()
        Dim reloaded = data.GetVendor(id)
        Assert.Equal("FreshWay Main Street", reloaded.AliasName)
        Assert.Contains(reloaded.cVendorContactList, Function(c) c.FirstName = "Dana" AndAlso c.LastName = "Cole")
        ' Rows left out of the save as unchanged are still there.
        Assert.Equal(addresses, reloaded.cVendorAddressList.Count)
        Assert.Contains(data.VendorReadonlyList, Function(v) v.ID = id AndAlso v.AliasName = "FreshWay Main Street")
    End Sub

    <Fact>
    Public Sub RsrWindowHoldsItsFilesAndKeepsAFlaggedLine()
        Dim program As New ProgramFixture()
        Dim data = program.DataService
        Dim id = program.VendorId(10001)

        ' The last week: one file, the adjustment it points to and the one recorded since.
        data.GetVendorRSR(id, Date.Today.AddDays(-8), EndOfToday())
        Dim arf = data.VendorRSR.cARFList.Single()
        Assert.Equal("ARF0410119", arf.FileNm)
        Assert.Equal(2, data.VendorRSR.cVendorAdjustmentList.Count)
        ' A D5 line linked to an adjustment shows the adjustment's description.
        Assert.Equal("Created from ARF0410119", arf.cARFD5List.Single(Function(d) d.VendorAdj_ID.HasValue).Description)

        ' A month: both files; flag a D4 line for adjustment and save.
        data.GetVendorRSR(id, Date.Today.AddDays(-30), EndOfToday())
        Assert.Equal(2, data.VendorRSR.cARFList.Count)
        data.VendorRSR.cARFList.Single(Function(a) a.FileNm = "ARF0410112").cARFD4List.Single(Function(d) d.RecSeqNr = 2).IncludeVenAdjIn = True
        data.SaveVendorRSR()

        data.GetVendorRSR(id, Date.Today.AddDays(-30), EndOfToday())
        Assert.True(data.VendorRSR.cARFList.Single(Function(a) a.FileNm = "ARF0410112").cARFD4List.Single(Function(d) d.RecSeqNr = 2).IncludeVenAdjIn)
    End Sub

    <Fact>
    Public Sub FIWithItsVendorAndRedemptionAndAReissue()
        Dim program As New ProgramFixture()
        Dim data = program.DataService

        Dim entity = data.GetFiEntity(60000101)
        Dim original = entity.cFIList.Single()
        Assert.Equal("FreshWay Market #101", data.GetFiVendor(60000101).Single().StoreName)
        Assert.Empty(data.GetFiEntity(69999999).cFIList)

        ' Redeemed at its own vendor exactly once; at another vendor not at all.
        Assert.Single(data.GetFiTransactionRedemption(program.VendorId(10001), "60000101"))
        Assert.Empty(data.GetFiTransactionRedemption(program.VendorId(10002), "60000101"))

        ' Reissue to the vendor: the entity the screen holds takes the server's reply, in which the
        ' original is marked reissued to the vendor; the new FI is stored under its own number.
        Assert.False(original.ReissuedToVendorIn)
        entity.cFIList.Add(New cFI(True, original, "70000001") With {.OriginalFINr = "60000101"})
        data.SaveFI("60000101", entity)
        Assert.True(entity.cFIList.Single().ReissuedToVendorIn)
        Assert.False(entity.cFIList.Single().isNew)
        Assert.Equal("60000101", data.GetFiEntity(70000001).cFIList.Single().OriginalFINr)
    End Sub

    <Fact>
    Public Sub D4SearchFindsTheCardsLinesInTheWindow()
        Dim program As New ProgramFixture()
        Dim data = program.DataService
        Dim id = program.VendorId(10001)
        Dim around = Date.Today.AddDays(-13)

        Dim lines = data.SearchARFD4(id, 6010560000000002D, around.AddDays(-1), around.AddDays(2).AddMilliseconds(-1))
        Dim line = lines.Single()
        Assert.Equal("ARF0410112", line.ARFFileName)
        Assert.Equal(2, line.RecSeqNr)

        Assert.Empty(data.SearchARFD4(id, 6010560000000009D, around.AddDays(-1), around.AddDays(2).AddMilliseconds(-1)))
    End Sub

    <Fact>
    Public Sub AlertsAndOversightCountsComeFromTheSeed()
        Dim program As New ProgramFixture()
        Dim data = program.DataService

        ' Pending application for 45 days (over 20) and a contract ending in 20 days (within 31).
        Dim statusAlerts = data.GetVendorStatusAlerts()
        Assert.Equal({10002, 10004}, statusAlerts.Select(Function(a) CInt(a.FFVendorID)).OrderBy(Function(x) x).ToArray())
        Assert.Equal("Pending Application", statusAlerts.Single(Function(a) a.FFVendorID = 10004).Status)

        ' Code texts come from the categories the module names; points reach the threshold (4).
        Dim dateAlerts = data.GetVendorDateAlerts()
        Assert.Equal("Unauthorized substitution", dateAlerts.Single(Function(a) a.Type = "Feedback").Var1)
        Assert.Equal("High risk", dateAlerts.Single(Function(a) a.Type = "Investigation").Var1)
        Assert.Equal("10", dateAlerts.Single(Function(a) a.Type = "Sanctions" AndAlso a.FFVendorID = 10001).Var2)
        Assert.Equal({"Agreement signed", "Corrective training"}, dateAlerts.Where(Function(a) a.FFVendorID = 10002).Select(Function(a) a.Var1).ToArray())
        ' Each store's rows come together.
        Dim stores = dateAlerts.Select(Function(a) a.FFVendorID).ToList()
        Assert.Equal(stores.Distinct().Count(), stores.Where(Function(s, i) i = 0 OrElse s <> stores(i - 1)).Count())

        ' Counts since the first day of the federal fiscal year (month 10 in the parameters).
        Dim lookBack As New Date(Date.Today.Year, 10, 1)
        If lookBack > Date.Today Then lookBack = lookBack.AddYears(-1)
        Dim since As Func(Of Integer, Integer) = Function(daysAgo) If(Date.Today.AddDays(-daysAgo) >= lookBack, 1, 0)
        Dim counts = data.GetVendorOversightCounts().Single()
        Assert.Equal(2, counts.OnGoing.Value)
        Assert.Equal(since(20) + since(300), counts.Closed.Value)
        Assert.Equal(since(30), counts.Monitored.Value)
        ' Three vendors active throughout; one disqualified 150 and one closed 90 days ago count
        ' when that happened within the period.
        Assert.Equal(3 + since(150) + since(90), counts.Active.Value)
    End Sub

    <Fact>
    Public Sub AVendorTheServerDoesNotKnowLoadsNothing()
        Dim program As New ProgramFixture()
        Dim data = program.DataService
        data.GetVendor(program.VendorId(10003))

        Assert.Null(data.GetVendor(Guid.NewGuid()))
        Assert.Null(data.Vendor)
        Assert.Empty(data.Data.cVendorList)

        data.GetVendorRSR(Guid.NewGuid(), Date.Today.AddDays(-30), EndOfToday())
        Assert.Null(data.VendorRSR)
    End Sub

End Class
