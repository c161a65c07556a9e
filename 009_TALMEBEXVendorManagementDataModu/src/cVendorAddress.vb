' Models one vendor address row and decides which address data it shows and validates. The stored
' fields sit in the Data Properties region. Each Display property reads from the linked chain
' address when AddressUseCd trims to "C", from the linked owner address when it trims to "O", and
' otherwise from the row's own field, while every Display setter writes only the own field.
' DisplayName and AddressTypeSort resolve AddressTypeCd through the attached code list, and
' CurrentVendorAddress joins the Display values into one text block. Validate, run by the
' Validation Block, needs Parent set because it scans the parent vendor's address and contact
' lists.
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities

<System.Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Partial Public Class cVendorAddress
    Inherits cWICBusinessObject

#Region "Fields"

    ''' <summary>
    ''' Code list used to turn AddressTypeCd into a name and a sort number; AddressCodeList and
    ''' AddressCode both write this one field.
    ''' </summary>
    Private _addressCodeList As ClientList(Of cCode)

    ''' <summary>
    ''' Used by the Display properties only when AddressUseCd trims to "C"; while it is Nothing
    ''' those properties fall back to the row's own fields.
    ''' </summary>
    Private _chainAddress As cChainAddressReadOnly

    Private _ownerAddress As cOwnerAddressReadOnly

    ''' <summary>
    ''' Must be set before Validate runs, because the validation scans this vendor's address and
    ''' contact lists.
    ''' </summary>
    Private _parent As cVendor

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The code list is kept for loaded and new rows alike. Only a new row gets a key, then insert
    ''' and modify stamps, then defaults, with the parent Guid stored as Vend_ID.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal addressCodeList As ClientList(Of cCode))
        _addressCodeList = addressCodeList
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid)
        End If
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Write-only twin of the AddressCode setter; both replace the list captured in the
    ''' constructor.
    ''' </summary>
    Public WriteOnly Property AddressCodeList() As ClientList(Of cCode)
        Set(ByVal value As ClientList(Of cCode))
            _addressCodeList = value
        End Set
    End Property

    Public Property AddressCode() As ClientList(Of cCode)
        Get
            Return _addressCodeList
        End Get
        Set(ByVal value As ClientList(Of cCode))
            _addressCodeList = value
        End Set
    End Property

    Public Property ChainAddress() As cChainAddressReadOnly
        Get
            Return _chainAddress
        End Get
        Set(ByVal value As cChainAddressReadOnly)
            _chainAddress = value
        End Set
    End Property

    Public Property CityDisplay() As String
        Get
            ' Same three-way choice as every Display getter: chain, then owner, then the row's own
            ' value. The setter always writes City, even while the getter shows a linked address,
            ' so a value set here stays hidden until AddressUseCd stops selecting a linked
            ' address.
            If Me.UseChainAddress Then
                Return _chainAddress.City
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.City
            Else
                Return City
            End If
        End Get
        Set(ByVal value As String)
            City = value
        End Set
    End Property

    Public Property CountyNmDisplay() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.CountyNm
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.CountyNm
            Else
                Return CountyNm
            End If
        End Get
        Set(ByVal value As String)
            CountyNm = value
        End Set
    End Property

    Public ReadOnly Property CurrentVendorAddress() As String
        Get
            Dim vendorAddress As String = String.Empty
            If Not String.IsNullOrEmpty(StreetAddrLine1Display) Then
                vendorAddress = StreetAddrLine1Display & vbCrLf
            End If
            If Not String.IsNullOrEmpty(StreetAddrLine2Display) Then
                vendorAddress &= StreetAddrLine2Display & vbCrLf
            End If
            If Not String.IsNullOrEmpty(SuiteDisplay) Then
                vendorAddress &= "Suite " & SuiteDisplay & vbCrLf
            End If
            If Not String.IsNullOrEmpty(POBoxDisplay) Then
                vendorAddress = vendorAddress & "P.O. Box "
                vendorAddress &= POBoxDisplay & vbCrLf
            End If
            If Not String.IsNullOrEmpty(CityDisplay) Then
                vendorAddress &= CityDisplay & ", "
            End If
            If Not String.IsNullOrEmpty(StateDisplay) Then
                vendorAddress &= StateDisplay
            End If
            If Not String.IsNullOrEmpty(ZipCodeDisplay) Then
                vendorAddress = vendorAddress & " " & ZipCodeDisplay
            End If
            If Not String.IsNullOrEmpty(ZipPlus4Display) Then
                vendorAddress = vendorAddress & "-" & ZipPlus4Display
            End If
            Return vendorAddress
        End Get
    End Property

    Public ReadOnly Property DisplayName() As String
        Get
            Dim displayNameString As String = String.Empty
            ' An empty or Nothing type code gives an empty name.
            If Not String.IsNullOrEmpty(AddressTypeCd) Then
                displayNameString = AddressTypeCd.Trim()
                ' Without a code list the trimmed code itself is returned. With one, the result is
                ' the LongDc of the cCode that FindFirstInTheList leaves in addType, searched on
                ' the untrimmed AssignedCd.
                If AddressCode IsNot Nothing Then
                    '' GET Address Type from AddressTypeList
                    Dim searchParams As New Hashtable
                    searchParams.Add("AssignedCd", AddressTypeCd)

                    Dim addType As New cCode
                    AddressCode.FindFirstInTheList(searchParams, addType)
                    displayNameString = addType.LongDc
                End If
            End If
            Return displayNameString
        End Get
    End Property

    Public ReadOnly Property AddressTypeSort() As Integer
        Get
            ' Stays 0 when there is no type code, no code list, or the found code has no
            ' DisplaySeqNr, so all such rows share sort position 0.
            Dim displaySeqNr As Integer = 0

            If Not String.IsNullOrEmpty(AddressTypeCd) AndAlso AddressCode IsNot Nothing Then
                Dim searchParams As New Hashtable
                searchParams.Add("AssignedCd", AddressTypeCd)

                Dim addType As New cCode
                AddressCode.FindFirstInTheList(searchParams, addType)

                If addType.DisplaySeqNr.HasValue Then
                    displaySeqNr = addType.DisplaySeqNr.Value
                End If
            End If

            Return displaySeqNr
        End Get

    End Property

    Private ReadOnly Property IsAddressTypeAvailable() As Boolean
        Get
            Dim contactsAvailable As Boolean = False

            ' Linear scan of the parent's address list with an exact, case-sensitive, untrimmed
            ' match. Validate calls this only after checking that AddressTypeCd is not empty,
            ' because calling Equals on Nothing would raise a NullReferenceException.
            For Each other As cVendorAddress In Parent.cVendorAddressList
                If AddressTypeCd.Equals(other.AddressTypeCd) Then
                    contactsAvailable = True
                    Exit For
                End If
            Next
            Return contactsAvailable
        End Get
    End Property

    Private ReadOnly Property IsAddressTypeCdChanged() As Boolean
        Get
            ' AddressTypeCd changes
            Dim originalAddressTypeString As String = OriginalAddressTypeCd

            ' Counts as changed only when there is a non-empty original that differs exactly from
            ' the current code; a new row's original is empty, so a new row never counts as
            ' changed.
            If originalAddressTypeString.Length > 0 AndAlso Not originalAddressTypeString.Equals(AddressTypeCd) Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Property LocationDisplay() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.Location
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.Location
            Else
                Return Location
            End If
        End Get
        Set(ByVal value As String)
            Location = value
        End Set
    End Property

    Private ReadOnly Property OriginalAddressTypeCd() As String
        Get
            Dim originalAddressString As String = String.Empty
            ' New rows have no original value and report an empty string; otherwise the value
            ' comes from the base class's OriginalValues entry for AddressTypeCd.
            If Not isNew Then
                originalAddressString = OriginalValues("AddressTypeCd").ToString()
            End If

            Return originalAddressString
        End Get
    End Property

    Public Property OwnerAddress() As cOwnerAddressReadOnly
        Get
            Return _ownerAddress
        End Get
        Set(ByVal value As cOwnerAddressReadOnly)
            _ownerAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Neither constructor in this class sets it, so the owner of the row must assign it.
    ''' </summary>
    Public Property Parent() As cVendor
        Get
            Return _parent
        End Get
        Set(ByVal value As cVendor)
            _parent = value
        End Set
    End Property

    Public Property POBoxDisplay() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.POBox
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.POBox
            Else
                Return POBox
            End If
        End Get
        Set(ByVal value As String)
            POBox = value
        End Set
    End Property

#End Region

#Region "Methods"

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        ' AddressUseCd is left Nothing, so UseChainAddress and UseOwnerAddress return False and
        ' the Display properties read the row's own fields until a use code is set. CountyNm
        ' starts as an empty string while the other text fields start as Nothing; Validate treats
        ' both as empty.
        AddressTypeCd = Nothing
        CountyNm = String.Empty
        Location = Nothing
        POBox = Nothing
        StreetAddrLine1 = Nothing
        StreetAddrLine2 = Nothing
        Suite = Nothing
        Vend_ID = parentGuid
        ZipPlus4 = Nothing
    End Sub

    Private Sub SetKey()
        ID = System.Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        ' The insert staff ID is a newly generated Guid rather than one passed in, and InsertDt
        ' takes the local time from Now.
        InsertStfpID = System.Guid.NewGuid
        InsertDt = Now
    End Sub

    Private Sub SetModifyStamps()
        ' A new row gets modify stamps at creation too, so both ModifyDt and InsertDt are filled
        ' during construction.
        ModifyDt = Now
        ModifyStfpID = System.Guid.NewGuid
    End Sub

    Public Property StateDisplay() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.State
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.State
            Else
                Return State
            End If
        End Get
        Set(ByVal value As String)
            State = value
        End Set
    End Property

    Public Property StreetAddrLine1Display() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.StreetAddrLine1
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.StreetAddrLine1
            Else
                Return StreetAddrLine1
            End If
        End Get
        Set(ByVal value As String)
            StreetAddrLine1 = value
        End Set
    End Property

    Public Property StreetAddrLine2Display() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.StreetAddrLine2
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.StreetAddrLine2
            Else
                Return StreetAddrLine2
            End If
        End Get
        Set(ByVal value As String)
            StreetAddrLine2 = value
        End Set
    End Property

    Public Property SuiteDisplay() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.Suite
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.Suite
            Else
                Return Suite
            End If
        End Get
        Set(ByVal value As String)
            Suite = value
        End Set
    End Property

    Public Function UseChainAddress() As Boolean
        ' When AddressUseCd is Nothing the If body is skipped and the function returns False, the
        ' Boolean default. The comparison is case-sensitive after trimming, so "c" does not select
        ' the chain address, and a "C" row with no linked chain address falls back to its own
        ' fields.
        If Not AddressUseCd Is Nothing Then
            Return (AddressUseCd.Trim = "C" AndAlso Not _chainAddress Is Nothing)
        End If
    End Function

    Public Function UseOwnerAddress() As Boolean
        If Not AddressUseCd Is Nothing Then
            ' Checked after UseChainAddress in every Display getter, so it matters only when the
            ' chain address is not chosen; "O" must be upper case.
            Return (AddressUseCd.Trim = "O" AndAlso Not _ownerAddress Is Nothing)
        End If
    End Function

#End Region

#Region "Validation"

    ' only one self validation is allowed for each business object
    ' being value of HasSelfValidation attribute should be true
    ' and being the class should also have the attribute <HasSelfValidation()>
    ' prior to declaration.
    ' the method "Validate", which must be decorated with the attribute <SelfValidation()>
    ' must return a ValidationResults object with error messages. This method is automatically
    ' called by the Validation Block every time an object of this class is validated.
    <Microsoft.Practices.EnterpriseLibrary.Validation.Validators.SelfValidation()> _
    Public Sub Validate(ByVal results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults)
        ' Validation rules.
        ' 1) Where (Address Use) = "Vendor Address", the following are required:
        '   1.1) Address Type (“Contact Address Type”)
        '   1.2) Address Line 1 (“Address Line 1”; if PO Box is not provided)
        '   1.3) Address Line 1 (“Address Line 1”; if PO Box is not provided)
        '   1.4) City (“City”)
        '   1.5) State (“State”)
        '   1.6) Zip Code (“Zip Code”)

        Dim validateVendorAddress As Boolean = False

        ' Each missing required field in this method is reported as 9001, with the field names in
        ' the first argument.
        If String.IsNullOrEmpty(AddressTypeCd) Then
            results.AddResult(New WICValidationResult(New List(Of String) From {"Address Type"}, "9001", (Me), _
                                                           "Address Type", Nothing, Nothing))
        ElseIf IsAddressTypeCdChanged Then
            ' Reached only for a loaded row whose type code changed. Every contact of the parent
            ' vendor still on the original type adds one 9093 result, so two such contacts give
            ' two results. The comparison here is trimmed, unlike the one in
            ' IsAddressTypeAvailable.
            For Each other As cVendorContact In Parent.cVendorContactList

                If Not String.IsNullOrEmpty(other.AddressTypeCd) AndAlso _
                OriginalAddressTypeCd.Trim.Equals(other.AddressTypeCd.Trim) Then

                    results.AddResult(New WICValidationResult(New List(Of String) From {"Address Type", "Contacts"}, "9093", (Me), _
                                                             "Address Type", Nothing, Nothing))

                End If
            Next
        End If

        ' Reports 9094 when no address in the parent's list has exactly this type code.
        If Not String.IsNullOrEmpty(AddressTypeCd) AndAlso Not IsAddressTypeAvailable() Then
            results.AddResult(New WICValidationResult(New List(Of String) From {"Contact Address Type", "Vendor", "Addresses"}, "9094", (Me), _
                                                           "Contact Address Type", Nothing, Nothing))
        End If

        ' A missing use code both reports 9001 and forces the vendor-address checks below. "V" in
        ' any case, after trimming, forces them too, while "C", "O" or any other code skips them.
        If String.IsNullOrEmpty(AddressUseCd) Then
            validateVendorAddress = True
            results.AddResult(New WICValidationResult(New List(Of String) From {"Address to Use"}, "9001", (Me), _
                                                           "Address to Use", Nothing, Nothing))
        ElseIf AddressUseCd.Trim.ToUpper = "V" Then
            validateVendorAddress = True
        End If

        If validateVendorAddress Then 'A (V)
            If String.IsNullOrEmpty(StreetAddrLine1Display) OrElse StreetAddrLine1Display.Trim.Length < 1 Then
                If String.IsNullOrEmpty(POBoxDisplay) OrElse POBoxDisplay.Trim.Length < 1 Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Address Line 1", "P.O. Box"}, "9089", (Me), _
                                                            "Address Line 1", Nothing, Nothing))
                End If
            End If

            ' A second line needs a first line, even when a P.O. Box is present; otherwise 9092 is
            ' reported.
            If Not String.IsNullOrEmpty(StreetAddrLine2Display) AndAlso StreetAddrLine2Display.Trim.Length > 0 Then
                If String.IsNullOrEmpty(StreetAddrLine1Display) OrElse StreetAddrLine1Display.Trim.Length < 1 Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Address Line 2", "Address Line 1"}, "9092", (Me), _
                                                            "Address Line 2", Nothing, Nothing))
                End If
            End If

            If String.IsNullOrEmpty(CityDisplay) OrElse CityDisplay.Trim.Length < 1 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"City"}, "9001", (Me), _
                                                           "City", Nothing, Nothing))
            End If

            If String.IsNullOrEmpty(StateDisplay) OrElse StateDisplay.Trim.Length < 1 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"State"}, "9001", (Me), _
                                                           "State", Nothing, Nothing))
            End If

            ' A whitespace-only zip reports both 9001 here and 9056 below, since its trimmed
            ' length 0 is not 5; "7870" reports only 9056.
            If String.IsNullOrEmpty(ZipCodeDisplay) OrElse ZipCodeDisplay.Trim.Length < 1 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Zip Code"}, "9001", (Me), _
                                                          "Zip Code", Nothing, Nothing))
            End If
            If Not String.IsNullOrEmpty(ZipCodeDisplay) AndAlso ZipCodeDisplay.Trim.Length <> 5 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Zip Code"}, "9056", (Me), _
                                                          "Zip Code", Nothing, Nothing))
            End If

            ' The length here is untrimmed: "123 " has length 4 and passes, while "12345" gives
            ' 9002.
            If Not String.IsNullOrEmpty(ZipPlus4Display) AndAlso ZipPlus4Display.Length <> 4 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Zip Plus 4"}, "9002", (Me), _
                                                          "Zip Plus 4", Nothing, Nothing))
            End If
            ' County must be non-blank for vendor-use addresses; a new row starts with an empty
            ' CountyNm, so it fails here until a county is set.
            If String.IsNullOrEmpty(CountyNmDisplay) OrElse CountyNmDisplay.Trim.Length < 1 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"County"}, "9001", (Me), "County", Nothing, Nothing))
            End If
        End If

    End Sub

    Public Property ZipCodeDisplay() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.ZipCode
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.ZipCode
            Else
                Return ZipCode
            End If
        End Get
        Set(ByVal value As String)
            ZipCode = value
        End Set
    End Property

    Public Property ZipPlus4Display() As String
        Get
            If Me.UseChainAddress Then
                Return _chainAddress.ZipPlus4
            ElseIf Me.UseOwnerAddress Then
                Return _ownerAddress.ZipPlus4
            Else
                Return ZipPlus4
            End If
        End Get
        Set(ByVal value As String)
            ZipPlus4 = value
        End Set
    End Property

#End Region

#Region "Data Properties"

    Private _ID As System.Guid
    Private _Vend_ID As System.Guid
    Private _AddressTypeCd As String
    ''' <summary>
    ''' Selects the address source: "C" chain, "O" owner; any other value, including "V" or empty,
    ''' makes the Display properties use this row's own fields.
    ''' </summary>
    Private _AddressUseCd As String
    Private _StreetAddrLine1 As String
    Private _StreetAddrLine2 As String
    Private _Location As String
    Private _Suite As String
    Private _POBox As String
    Private _City As String
    Private _State As String
    Private _ZipCode As String
    Private _ZipPlus4 As String
    Private _CountyNm As String
    Private _LocationDescription As String
    Private _NoDistinctPhyAddrIn As Nullable(Of Boolean)
    Private _InsertStfpID As System.Guid
    Private _InsertDt As System.DateTime
    Private _ModifyStfpID As System.Guid
    Private _ModifyDt As System.DateTime

    Public Sub New()
    End Sub

    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property Vend_ID() As System.Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As System.Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property AddressTypeCd() As String
        Get
            Return _AddressTypeCd
        End Get
        Set(ByVal value As String)
            _AddressTypeCd = value
        End Set
    End Property

    Public Overridable Property AddressUseCd() As String
        Get
            Return _AddressUseCd
        End Get
        Set(ByVal value As String)
            _AddressUseCd = value
        End Set
    End Property

    Public Overridable Property StreetAddrLine1() As String
        Get
            Return _StreetAddrLine1
        End Get
        Set(ByVal value As String)
            _StreetAddrLine1 = value
        End Set
    End Property

    Public Overridable Property StreetAddrLine2() As String
        Get
            Return _StreetAddrLine2
        End Get
        Set(ByVal value As String)
            _StreetAddrLine2 = value
        End Set
    End Property

    Public Overridable Property Location() As String
        Get
            Return _Location
        End Get
        Set(ByVal value As String)
            _Location = value
        End Set
    End Property

    Public Overridable Property Suite() As String
        Get
            Return _Suite
        End Get
        Set(ByVal value As String)
            _Suite = value
        End Set
    End Property

    Public Overridable Property POBox() As String
        Get
            Return _POBox
        End Get
        Set(ByVal value As String)
            _POBox = value
        End Set
    End Property

    Public Overridable Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal value As String)
            _City = value
        End Set
    End Property

    Public Overridable Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal value As String)
            _State = value
        End Set
    End Property

    Public Overridable Property ZipCode() As String
        Get
            Return _ZipCode
        End Get
        Set(ByVal value As String)
            _ZipCode = value
        End Set
    End Property

    Public Overridable Property ZipPlus4() As String
        Get
            Return _ZipPlus4
        End Get
        Set(ByVal value As String)
            _ZipPlus4 = value
        End Set
    End Property

    Public Overridable Property CountyNm() As String
        Get
            Return _CountyNm
        End Get
        Set(ByVal value As String)
            _CountyNm = value
        End Set
    End Property

    Public Overridable Property LocationDescription() As String
        Get
            Return _LocationDescription
        End Get
        Set(ByVal value As String)
            _LocationDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Set on a physical address that is not a separate location; Nothing when not answered.
    ''' </summary>
    Public Overridable Property NoDistinctPhyAddrIn() As Nullable(Of Boolean)
        Get
            Return _NoDistinctPhyAddrIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _NoDistinctPhyAddrIn = value
        End Set
    End Property

    ''' <summary>
    ''' True when the address type trims to "P", the physical address, the only type the
    ''' no-distinct-physical-address flag applies to.
    ''' </summary>
    Public ReadOnly Property PhysicalType() As Boolean
        Get
            Return (Not AddressTypeCd Is Nothing AndAlso AddressTypeCd.Trim = "P")
        End Get
    End Property

    Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property

    Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As System.Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Public Overridable Property ModifyDt() As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyDt = value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' Reads isNew and isChanged from the cWICBusinessObject base; RemoveUnchanged returns the
        ' exact opposite.
        Return (isNew OrElse isChanged)
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (isNew OrElse isChanged)
    End Function

    Public Overridable Function CloneMe() As cVendorAddress

        ' Built through the parameterless constructor, so only stored fields are copied. The code
        ' list, linked chain and owner addresses, and Parent stay Nothing in the copy, which makes
        ' its Display properties read its own fields and its DisplayName return the trimmed code.
        ' ID is copied, not regenerated.
        Return New cVendorAddress With {.ID = Me._ID, .Vend_ID = Me._Vend_ID, .AddressTypeCd = Me._AddressTypeCd, .AddressUseCd = Me._AddressUseCd, .StreetAddrLine1 = Me._StreetAddrLine1, .StreetAddrLine2 = Me._StreetAddrLine2, .Location = Me._Location, .Suite = Me._Suite, .POBox = Me._POBox, .City = Me._City, .State = Me._State, .ZipCode = Me._ZipCode, .ZipPlus4 = Me._ZipPlus4, .CountyNm = Me._CountyNm, .LocationDescription = Me._LocationDescription, .NoDistinctPhyAddrIn = Me._NoDistinctPhyAddrIn, .InsertStfpID = Me._InsertStfpID, .InsertDt = Me._InsertDt, .ModifyStfpID = Me._ModifyStfpID, .ModifyDt = Me._ModifyDt}

    End Function

#End Region

End Class
