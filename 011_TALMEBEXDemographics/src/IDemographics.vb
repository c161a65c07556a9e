' Declares what a demographics view must provide: data and state-lookup binding, address
' retrieval, rebinding after save, data-source and close preparation, control setup, and read
' access to the current vendor, address and contacts.
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Public Interface IDemographics
    Sub BindAll()
    Sub BindStateLookup()

    Sub GetAddress()
    Sub BindAftersave()
    Sub PrepareDataSource()
    Sub PrepareToClose()
    ReadOnly Property ViewName() As String
    ''' <summary>
    ''' The only property callers can set.
    ''' </summary>
    Property CurrentItemID() As Guid
    ReadOnly Property CurrentAddress() As cVendorAddress
    ReadOnly Property CurrentVendor() As cVendor
    ReadOnly Property VendorContactList() As ClientList(Of cVendorContact)
    ReadOnly Property CurrentContact() As cVendorContact
    Sub PerformScreenTask()

    Sub MakeControlReadOnly(ByVal value As Boolean)
    Sub PrepareControls()
    Sub SetFocus()
End Interface
