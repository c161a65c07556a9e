Imports TALMEBEX.CodeController.Services
Imports TALMEBEX.ErrorMessageController.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.SecurityController.Services
Imports TALMEBEX.SystemParameterController.Services
Imports TALMEBEX.ZipCodeLookUpController.Services

''' <summary>
''' The reference-data lookups the jobs rest on, read from the Data files the program ships.
''' </summary>
Public Class ControllerTests

    <Fact>
    Public Sub CodeTablesGiveDescriptionsAndActiveOnlyLists()
        Dim codes As New CodeService()

        ' Chain status as the owner screen decodes it: padding ignored, unknown codes give "".
        Assert.Equal("Active", codes.GetCodeDescription(113, "A   "))
        Assert.Equal(String.Empty, codes.GetCodeDescription(113, "ZZ"))

        ' Bank account types: the full list keeps the retired type, the active list drops it and
        ' starts with a blank entry.
        Dim all = codes.GetCodeList(196, True).cCodeList
        Assert.Contains(all, Function(c) c.AssignedCd.Trim() = "M" AndAlso c.Status = "D")
        Dim active = codes.GetCodeList(196, True, True).cCodeList
        Assert.Equal(String.Empty, active(0).AssignedCd)
        Assert.DoesNotContain(active, Function(c) c.Status <> "A")

        ' A code looked up the way the data module does, by the stored (unpadded here) code.
        Dim criteria As New Collections.Hashtable From {{"AssignedCd", "P"}}
        Assert.Equal("Physical", codes.GetCodeList(17).cCodeList.FindFirstInTheList(criteria).LongDc)
    End Sub

    <Fact>
    Public Sub MessagesAreFreshCopiesFilledWithTheirParameters()
        Dim messages As New ErrorMessageService()

        Dim message = messages.GetErrorMessage(9022)
        message.PublicErrorDc = String.Format(message.PublicErrorDc, New String() {"End Date", "Start Date"})
        Assert.Equal("End Date must be on or after Start Date.", message.PublicErrorDc)
        Assert.Equal(16, message.MessageBoxType.Value)

        ' Formatting one copy leaves the next one untouched.
        Assert.Equal("{0} must be on or after {1}.", messages.GetErrorMessage(9022).PublicErrorDc)
        Assert.NotEqual(16, messages.GetErrorMessage(29806).MessageBoxType.Value)
    End Sub

    <Fact>
    Public Sub ZipCodesGiveOneOrSeveralCitiesCountiesAndStates()
        Dim zipCodes As New ZipCodeService()

        Dim dover = zipCodes.GetZipCodeLookUp(19901)
        Assert.Equal({"Dover"}, dover.cCityList.Select(Function(c) c.CityName).ToArray())
        Assert.Equal("Delaware", dover.cStateList.Single().StateName)

        Assert.Equal(3, zipCodes.GetZipCodeLookUp(19702).cCityList.Count)
        Assert.Equal(2, zipCodes.GetZipCodeLookUp(19977).cCountyList.Count)
        ' "08069" arrives as 8069 once the screen converts it to a number.
        Assert.Equal("NJ", zipCodes.GetZipCodeLookUp(Convert.ToInt32("08069")).cStateList.Single().StateAbbreviation)
        Assert.Empty(zipCodes.GetZipCodeLookUp(99999).cCityList)
    End Sub

    <Fact>
    Public Sub UnitRightsFollowTheUnitAndTheAgencyScope()
        Dim security As New SecurityService(New LoginService())
        Dim ownAgency As New Guid("10000000-0000-0000-0000-000000000001")
        Dim assignedAgency As New Guid("10000000-0000-0000-0000-000000000002")
        Dim otherAgency As New Guid("10000000-0000-0000-0000-000000000003")

        Dim readOnlyUnit = security.GetUnitPermission("Appeal Log", otherAgency)
        Assert.True(readOnlyUnit.CanAccess)
        Assert.False(readOnlyUnit.CanEdit)
        Assert.Equal(Level.None, security.GetUpdatePermissionLevel("Appeal Log"))

        ' An agency-level unit reaches the user's own and assigned agencies only.
        Assert.NotNull(security.GetUnitPermission("Appeal Log - Investigations", ownAgency))
        Assert.NotNull(security.GetUnitPermission("Appeal Log - Investigations", assignedAgency))
        Assert.Null(security.GetUnitPermission("Appeal Log - Investigations", otherAgency))

        Assert.Null(security.GetUnitPermission("No Such Unit", ownAgency))
        Assert.Equal(Level.None, security.GetViewPermissionLevel("No Such Unit"))
    End Sub

    <Fact>
    Public Sub SystemParametersMadeWithNewReadTheShippedValues()
        Dim parameters As New SystemParameterService()

        Assert.Equal(5, parameters.GetSystemParameter("System.VendorIDLength").IntegerValue.Value)
        Assert.Null(parameters.GetSystemParameter("No.Such.Parameter"))

        ' Callers trim and overwrite the value they get; the next caller still sees the original.
        parameters.GetSystemParameter("System.FoodBenefitDeliveryMethod").CharacterValue = "FI"
        Assert.Equal("EBT", parameters.GetSystemParameter("System.FoodBenefitDeliveryMethod").CharacterValue)
    End Sub

End Class
