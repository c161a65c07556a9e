Imports System.Text.RegularExpressions
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' A contact person of a vendor owner. Phone and fax are each stored as an area code plus a
    ''' number and joined or split by the properties below. A contact names one of the owner's
    ''' address types, which must exist among the owner's addresses.
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cOwnerContact
        Inherits cWICBusinessObject

        Private _parent As cVendorOwner

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Key, stamps and defaults are set only for a new contact. The default area code
        ''' prefills both phone and fax.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal defaultAreaCode As String)
            If isNew Then
                SetKey()
                SetInsertStamps()
                SetModifyStamps()
                SetDefaultValues(parentGuid, defaultAreaCode)
            End If
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property VOwn_id() As System.Guid

        Public Overridable Property FirstName() As System.String

        Public Overridable Property LastName() As System.String

        Public Overridable Property ContactTypeCd() As System.String

        Public Overridable Property ContactTitle() As System.String

        Public Overridable Property BusPhoneNr() As System.String

        Public Overridable Property BusPhoneAreaCd() As System.String

        Public Overridable Property BusFaxNr() As System.String

        Public Overridable Property BusFaxAreaCd() As System.String

        Public Overridable Property EmailAddress() As System.String

        Public Overridable Property AddressTypeCd() As System.String

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

#Region "Properties"

        Public Property Parent() As cVendorOwner
            Get
                Return _parent
            End Get
            Set(ByVal value As cVendorOwner)
                _parent = value
            End Set
        End Property

        ''' <summary>
        ''' Area code and number as one string of digits; empty when both parts are Nothing. The
        ''' setter accepts masked or bare input, and empty text or the blank mask clear both parts.
        ''' </summary>
        Public Property BusinessPhoneNumber() As String
            Get
                If BusPhoneAreaCd Is Nothing AndAlso BusPhoneNr Is Nothing Then
                    Return String.Empty
                End If
                Return BusPhoneAreaCd & BusPhoneNr
            End Get
            Set(ByVal value As String)
                Dim parts As String() = cVendorOwner.SplitPhoneNumber(value)
                BusPhoneAreaCd = parts(0)
                BusPhoneNr = parts(1)
            End Set
        End Property

        Public Property BusinessFaxNumber() As String
            Get
                If BusFaxAreaCd Is Nothing AndAlso BusFaxNr Is Nothing Then
                    Return String.Empty
                End If
                Return BusFaxAreaCd & BusFaxNr
            End Get
            Set(ByVal value As String)
                Dim parts As String() = cVendorOwner.SplitPhoneNumber(value)
                BusFaxAreaCd = parts(0)
                BusFaxNr = parts(1)
            End Set
        End Property

        ''' <summary>
        ''' The phone number as "(302) 555-1234", for the contacts grid. Padding to ten keeps the
        ''' parts in range for short numbers; the setter parses like BusinessPhoneNumber.
        ''' </summary>
        Public Property FormattedBusinessPhoneNumber() As String
            Get
                Return FormatPhoneNumber(BusinessPhoneNumber)
            End Get
            Set(ByVal value As String)
                BusinessPhoneNumber = value
            End Set
        End Property

        Public Property FormattedBusinessFaxNumber() As String
            Get
                Return FormatPhoneNumber(BusinessFaxNumber)
            End Get
            Set(ByVal value As String)
                BusinessFaxNumber = value
            End Set
        End Property

        ''' <summary>
        ''' True when the owner has an address of this contact's type. Codes are compared trimmed.
        ''' </summary>
        Private ReadOnly Property IsAddressTypeAvailable() As Boolean
            Get
                If _parent Is Nothing Then
                    Return False
                End If
                For Each address As cOwnerAddress In _parent.cOwnerAddressList
                    If Not String.IsNullOrEmpty(address.AddressTypeCd) AndAlso address.AddressTypeCd.Trim() = AddressTypeCd.Trim() Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property

#End Region

#Region "Methods"

        Private Shared Function FormatPhoneNumber(ByVal digits As String) As String
            Dim phoneString As String = digits.PadRight(10)
            Return String.Format("({0}) {1}-{2}", phoneString.Substring(0, 3), phoneString.Substring(3, 3), phoneString.Substring(6))
        End Function

        Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal defaultAreaCode As String)
            BusFaxAreaCd = defaultAreaCode
            BusPhoneAreaCd = defaultAreaCode
            VOwn_id = parentGuid
            FirstName = String.Empty
            LastName = String.Empty
        End Sub

        Private Sub SetKey()
            ID = Guid.NewGuid
        End Sub

        Private Sub SetInsertStamps()
            InsertStfpID = Guid.NewGuid
            InsertDt = Now
        End Sub

        Private Sub SetModifyStamps()
            ModifyDt = Now
            ModifyStfpID = Guid.NewGuid
        End Sub

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' True means the caller may drop this record, because it is neither new nor changed.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

#End Region

#Region "Validation"

        ''' <summary>
        ''' Phone and fax must hold ten digits when a number is given, the email address must be
        ''' well formed when given, and the address type is required and must be one of the owner's
        ''' addresses.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)

            If Not String.IsNullOrWhiteSpace(BusPhoneNr) AndAlso _
               (BusinessPhoneNumber.Trim().Length <> 10 OrElse BusinessPhoneNumber.Trim().Contains(" ")) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Phone Number"}, "9055", Me, "Phone Number"))
            End If

            If Not String.IsNullOrWhiteSpace(BusFaxNr) AndAlso _
               (BusinessFaxNumber.Trim().Length <> 10 OrElse BusinessFaxNumber.Trim().Contains(" ")) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Fax Number"}, "9055", Me, "Fax Number"))
            End If

            If Not String.IsNullOrWhiteSpace(EmailAddress) AndAlso Not Regex.IsMatch(EmailAddress.Trim(), cVendorOwner.EmailPattern) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Email Address"}, "9033", Me, "Email Address"))
            End If

            ' At most one address-type result: 9001 when the type is missing, 9094 when the owner
            ' has no address of that type.
            If String.IsNullOrWhiteSpace(AddressTypeCd) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Contact Information - Address Type"}, "9001", Me, "Contact Information - Address Type"))
            ElseIf Not IsAddressTypeAvailable Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Contact Information - Address Type", "Owner", "Addresses"}, "9094", Me, "Contact Information - Address Type"))
            End If

        End Sub

#End Region

    End Class

End Namespace
