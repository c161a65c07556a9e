' Supplies an owner view with lookup code lists, new owner entities and duplicate checks, working
' against the shared owner dataset held in the presenter's Context. Code lists come from the
' injected code service on first request and are cached in private fields for the presenter's
' lifetime, so the service must be set before any list is asked for. The overridden binding,
' closing and focus steps forward to the view. Validate checks one owner against every other owner
' in the dataset, passes the collected results to the shared object validation and then shows
' them.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Owners.Interface
Imports TALMEBEX.CodeController.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation


Public Class OwnerPresenter
    Inherits OwnerBasePresenter(Of IOwner)
#Region "Services"
    ''' <summary>
    ''' Set by CompositeUI through the ServiceDependency setter below. It stays Nothing until then,
    ''' so asking for any code list earlier raises a NullReferenceException.
    ''' </summary>
    Private _codeService As ICodeService

    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As ICodeService
        Set(ByVal value As ICodeService)
            _codeService = value
        End Set
    End Property
#End Region

#Region "Private Vars"
    ''' <summary>
    ''' These caches are filled on first use and never refreshed, so code changes made later in the
    ''' service are not seen by this presenter.
    ''' </summary>
    Private _ownershipTypeList As ClientList(Of cCode)
    Private _accountTypeList As ClientList(Of cCode)
    Private _activeAccountTypeList As ClientList(Of cCode)
#End Region
    Protected Overrides Sub BindView()
        Me.View.BindData()
    End Sub

#Region "Public Functions"

    Function CreateEntity() As cVendorOwner
        ' Each new owner gets the True flag and the default area code supplied by the base
        ' presenter.
        Return New cVendorOwner(True, GetDefaultAreaCode())
    End Function

    Public ReadOnly Property Data() As cOwnerDatasetEntity
        Get
            Return Me.Context.Data
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh list on every call from the cached full list, keeping only entries whose
    ''' Status is "A".
    ''' </summary>
    Function GetActiveOwnershipTypeCodes() As ClientList(Of cCode)
        Dim allCodes As ClientList(Of cCode) = GetAllOwnershipTypeCodes()
        Dim filteredList As New ClientList(Of cCode)
        Dim criteria As New Hashtable
        criteria.Add("Status", "A")
        allCodes.FindIntheList(criteria, filteredList)
        Return filteredList
    End Function

    Function GetAllOwnershipTypeCodes() As ClientList(Of cCode)

        If _ownershipTypeList Is Nothing Then
            _ownershipTypeList = New ClientList(Of cCode)

            Dim codeTableID As Integer = 146
            _ownershipTypeList = _codeService.GetCodeList(codeTableID, True).cCodeList
        End If
        Return _ownershipTypeList
    End Function

    Function GetAccountTypes() As ClientList(Of cCode)

        If _accountTypeList Is Nothing Then
            Dim codeTableID As Integer = 196
            _accountTypeList = _codeService.GetCodeList(codeTableID, True).cCodeList
        End If
        Return _accountTypeList
    End Function

    ''' <summary>
    ''' Reads the same code table as GetAccountTypes but passes an extra True argument and caches
    ''' the result in its own field, so the two lists are loaded and held independently.
    ''' </summary>
    Function GetActiveAccountTypes() As ClientList(Of cCode)

        If _activeAccountTypeList Is Nothing Then
            Dim codeTableID As Integer = 196
            _activeAccountTypeList = _codeService.GetCodeList(codeTableID, True, True).cCodeList
        End If
        Return _activeAccountTypeList
    End Function

#End Region

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        ' Binding is keyed by the owner id taken from the shared context.
        Me.View.BindData(Me.Context.GetOwnerID())

        ' Messages are cleared only when switching to read-only, so in editable mode earlier
        ' validation messages stay visible.
        If makeReadOnly Then
            Me.View.MakeReadOnly(True)
            ClearAllMessages()
        End If
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()

        Me.View.PrepareToClose()
    End Sub

    Public Overrides Sub SetViewContext()
        Me.Context.Owner = Me.View.CurrentItem
    End Sub

    ''' <summary>
    ''' Runs three duplicate scans over the owner list, each adding at most one result, then the
    ''' shared object validation. Returns False if any duplicate was found.
    ''' </summary>
    Friend Function Validate(ByVal owner As cVendorOwner, ByVal currentObject As cWICBusinessObject) As Boolean
        Dim vr As New ValidationResults
        Dim isValid As Boolean = True
        If owner IsNot Nothing Then
            'check duplicate
            For Each o As cVendorOwner In Data.cVendorOwnerList
                ' The reference test skips the owner being checked. Names are trimmed and compared
                ' ignoring case, so "Acme " matches "ACME". Empty or null names never count as
                ' duplicates.
                If o IsNot owner AndAlso Not String.IsNullOrEmpty(o.Name) AndAlso _
                       Not String.IsNullOrEmpty(owner.Name) AndAlso _
                       o.Name.Trim.Equals(owner.Name.Trim, StringComparison.InvariantCultureIgnoreCase) Then
                    Dim props As New List(Of String)
                    props.Add("Name")
                    vr.AddResult(New WICValidationResult(props, "9006", o, "Name", Nothing, Nothing))
                    isValid = False
                    Exit For
                End If
            Next

            For Each o As cVendorOwner In Data.cVendorOwnerList
                If o IsNot owner AndAlso Not String.IsNullOrEmpty(o.AliasName) AndAlso _
                       Not String.IsNullOrEmpty(owner.AliasName) AndAlso _
                       o.AliasName.Trim.Equals(owner.AliasName.Trim, StringComparison.InvariantCultureIgnoreCase) Then
                    Dim props As New List(Of String)
                    props.Add("Alias Name")
                    vr.AddResult(New WICValidationResult(props, "20001", o, "Vendor Owner Alias Name", Nothing, Nothing))
                    isValid = False
                    Exit For
                End If
            Next

            ' Cross check: this owner's alias must not equal any other owner's Name.
            For Each o As cVendorOwner In Data.cVendorOwnerList
                If o IsNot owner AndAlso Not String.IsNullOrEmpty(o.Name) AndAlso _
                       Not String.IsNullOrEmpty(owner.AliasName) AndAlso _
                       o.Name.Trim.Equals(owner.AliasName.Trim, StringComparison.InvariantCultureIgnoreCase) Then
                    Dim props As New List(Of String)
                    props.Add("Alias Name")
                    vr.AddResult(New WICValidationResult(props, "20002", o, "Vendor Owner Alias Name", Nothing, Nothing))
                    isValid = False
                    Exit For
                End If
            Next
        End If

        ' Runs even when owner is Nothing, and receives the duplicate results and flag gathered
        ' above.
        ValidateWicObject(vr, owner, currentObject, isValid)

        ' Results are shown whether or not any check failed.
        ShowValidationResults(vr)
        Return isValid
    End Function

    Protected Overrides Sub SetViewFocus()
        Me.View.SetFocus()
    End Sub

End Class
