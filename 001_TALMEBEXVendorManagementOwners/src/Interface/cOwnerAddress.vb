Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' One address of a vendor owner. Each address type may appear once per owner (checked by the
    ''' presenter), and contacts refer to an address through its type. A physical address ("P")
    ''' takes no P.O. Box and needs a street line.
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cOwnerAddress
        Inherits cWICBusinessObject

        Private _addressCodeList As ClientList(Of cCode)
        Private _parent As cVendorOwner

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Key, stamps and the owner link are set only for a new address.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
            If isNew Then
                SetKey()
                SetInsertStamps()
                SetModifyStamps()
                SetDefaultValues(parentGuid)
            End If
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property VOwn_ID() As System.Guid

        Public Overridable Property AddressTypeCd() As System.String

        Public Overridable Property StreetAddrLine1() As System.String

        Public Overridable Property StreetAddrLine2() As System.String

        Public Overridable Property Location() As System.String

        Public Overridable Property Suite() As System.String

        Public Overridable Property POBox() As System.String

        Public Overridable Property City() As System.String

        Public Overridable Property State() As System.String

        Public Overridable Property ZipCode() As System.String

        Public Overridable Property ZipPlus4() As System.String

        Public Overridable Property CountyNm() As System.String

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

#Region "Properties"

        ''' <summary>
        ''' The address type codes, used to show the type's description.
        ''' </summary>
        Public Property AddressCodeList() As ClientList(Of cCode)
            Get
                Return _addressCodeList
            End Get
            Set(ByVal value As ClientList(Of cCode))
                _addressCodeList = value
            End Set
        End Property

        Public Property Parent() As cVendorOwner
            Get
                Return _parent
            End Get
            Set(ByVal value As cVendorOwner)
                _parent = value
            End Set
        End Property

        ''' <summary>
        ''' The description (LongDc) of the address type, found by AssignedCd in AddressCodeList.
        ''' Without a code list, or when the code is not in it, the trimmed code is shown.
        ''' </summary>
        Public ReadOnly Property DisplayName() As String
            Get
                Dim displayNameString As String = String.Empty
                If Not String.IsNullOrEmpty(AddressTypeCd) Then
                    displayNameString = AddressTypeCd.Trim()
                    If _addressCodeList IsNot Nothing Then
                        Dim searchParams As New Hashtable
                        searchParams.Add("AssignedCd", AddressTypeCd)
                        Dim addressType As cCode = _addressCodeList.FindFirstInTheList(searchParams)
                        If addressType IsNot Nothing Then
                            displayNameString = addressType.LongDc
                        End If
                    End If
                End If
                Return displayNameString
            End Get
        End Property

        ''' <summary>
        ''' The address type as loaded from the service; empty for an address not yet saved.
        ''' </summary>
        Public ReadOnly Property OriginalAddressTypeCd() As String
            Get
                Dim original As Object = Nothing
                If isNew OrElse Not OriginalValues.TryGetValue("AddressTypeCd", original) OrElse original Is Nothing Then
                    Return String.Empty
                End If
                Return original.ToString()
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' The screen reads the type and the ZIP code of the current address (Trim, Length), so a
        ''' new address starts with both empty rather than Nothing.
        ''' </summary>
        Private Sub SetDefaultValues(ByVal parentGuid As Guid)
            VOwn_ID = parentGuid
            AddressTypeCd = String.Empty
            ZipCode = String.Empty
            CountyNm = String.Empty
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
        ''' Address type, city, state, ZIP code and county are required. A physical address needs
        ''' Address Line 1; any other needs Address Line 1 or a P.O. Box. Line 2 needs Line 1. The ZIP
        ''' code has five characters and the ZIP+4 four. A saved address whose type was changed
        ''' while contacts still use the old type gets one 9093 per such contact.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)

            If String.IsNullOrWhiteSpace(AddressTypeCd) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Address Type"}, "9001", Me, "Address Type", Nothing, Nothing))
            ElseIf _parent IsNot Nothing Then
                Dim originalType As String = OriginalAddressTypeCd.Trim()
                If originalType.Length > 0 AndAlso Not originalType.Equals(AddressTypeCd.Trim()) Then
                    For Each contact As cOwnerContact In _parent.cOwnerContactList
                        If Not String.IsNullOrEmpty(contact.AddressTypeCd) AndAlso originalType.Equals(contact.AddressTypeCd.Trim()) Then
                            results.AddResult(New WICValidationResult(New List(Of String) From {"Address Type", "Contacts"}, "9093", Me, "Address Type", Nothing, Nothing))
                        End If
                    Next
                End If
            End If

            Dim hasLine1 As Boolean = Not String.IsNullOrWhiteSpace(StreetAddrLine1)
            If Not String.IsNullOrEmpty(AddressTypeCd) AndAlso AddressTypeCd.Trim() = "P" Then
                If Not hasLine1 Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Address Line 1"}, "9001", Me, "Address Line 1", Nothing, Nothing))
                End If
            ElseIf Not hasLine1 AndAlso String.IsNullOrWhiteSpace(POBox) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Address Line 1", "P.O. Box"}, "9089", Me, "Address Line 1", Nothing, Nothing))
            End If

            If Not String.IsNullOrWhiteSpace(StreetAddrLine2) AndAlso Not hasLine1 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Address Line 2", "Address Line 1"}, "9092", Me, "Address Line 2", Nothing, Nothing))
            End If

            If String.IsNullOrWhiteSpace(City) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"City"}, "9001", Me, "City", Nothing, Nothing))
            End If

            If String.IsNullOrWhiteSpace(State) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"State"}, "9001", Me, "State", Nothing, Nothing))
            End If

            If String.IsNullOrWhiteSpace(ZipCode) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Zip Code"}, "9001", Me, "Zip Code", Nothing, Nothing))
            ElseIf ZipCode.Trim().Length <> 5 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Zip Code"}, "9056", Me, "Zip Code", Nothing, Nothing))
            End If

            If Not String.IsNullOrWhiteSpace(ZipPlus4) AndAlso ZipPlus4.Trim().Length <> 4 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Zip Plus 4"}, "9002", Me, "Zip Plus 4", Nothing, Nothing))
            End If

            If String.IsNullOrWhiteSpace(CountyNm) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"County"}, "9001", Me, "County", Nothing, Nothing))
            End If

        End Sub

#End Region

    End Class

End Namespace
