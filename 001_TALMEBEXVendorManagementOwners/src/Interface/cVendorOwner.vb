Imports System.Text.RegularExpressions
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' A vendor owner with its ACH data, its addresses and contacts, and the read-only lists of the
    ''' chains and non-chain vendors it owns. The screens bind a few wrapper properties instead of the
    ''' stored fields: Deactivate over Status ("I" inactive, "A" active), OwnershipType over
    ''' OwnershipTypeCd, and the phone and fax numbers joined from their area code and number parts.
    ''' Duplicate names and aliases are checked by the presenter, not here.
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cVendorOwner
        Inherits cWICBusinessObject

        ''' <summary>Status of an owner that is in use.</summary>
        Private Const ActiveStatus As String = "A"
        ''' <summary>Status of a deactivated owner.</summary>
        Private Const InactiveStatus As String = "I"

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Key, stamps and defaults are set only for a new owner; the stamps are placeholders that
        ''' the translator replaces on save. The default area code prefills phone and fax.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal defaultAreaCode As String)
            If isNew Then
                SetKey()
                SetInsertStamps()
                SetModifyStamps()
                SetDefaultValues(defaultAreaCode)
            End If
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property Name() As System.String

        Public Overridable Property AliasName() As System.String

        Public Overridable Property OwnershipTypeCd() As System.String

        Public Overridable Property BusinessAreaCode() As System.String

        Public Overridable Property BusPhoneNr() As System.String

        Public Overridable Property BusPhoneExt() As System.String

        Public Overridable Property BusFaxNr() As System.String

        Public Overridable Property BusFaxAreaCd() As System.String

        Public Overridable Property EmailAddress() As System.String

        Public Overridable Property TaxID() As System.String

        Public Overridable Property ACHBankName() As System.String

        Public Overridable Property ACHRoutingNumber() As System.String

        Public Overridable Property ACHAccountNumber() As System.String

        Public Overridable Property ACHAcctTypeCd() As System.String

        Public Overridable Property Comment() As System.String

        Public Overridable Property Status() As System.String

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

        Public Overridable Property cOwnerAddressList() As ClientList(Of cOwnerAddress) = New ClientList(Of cOwnerAddress)

        Public Overridable Property cOwnerAddressDeletedList() As ClientList(Of cOwnerAddress) = New ClientList(Of cOwnerAddress)

        Public Overridable Property cOwnerContactList() As ClientList(Of cOwnerContact) = New ClientList(Of cOwnerContact)

        Public Overridable Property cOwnerContactDeletedList() As ClientList(Of cOwnerContact) = New ClientList(Of cOwnerContact)

        Public Overridable Property cOwnerVendorListList() As ClientList(Of cOwnerVendorList) = New ClientList(Of cOwnerVendorList)

        Public Overridable Property cOwnerVendorListDeletedList() As ClientList(Of cOwnerVendorList) = New ClientList(Of cOwnerVendorList)

        Public Overridable Property cOwnerChainListList() As ClientList(Of cOwnerChainList) = New ClientList(Of cOwnerChainList)

        Public Overridable Property cOwnerChainListDeletedList() As ClientList(Of cOwnerChainList) = New ClientList(Of cOwnerChainList)

#End Region

#Region "Display Properties"

        ''' <summary>
        ''' True for a deactivated owner. Checking the box stores "I" in Status, clearing it stores
        ''' "A"; the filter of active owners looks for False here.
        ''' </summary>
        Public Property Deactivate() As Boolean
            Get
                Return Not String.IsNullOrEmpty(Status) AndAlso Status.Trim() = InactiveStatus
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    Status = InactiveStatus
                Else
                    Status = ActiveStatus
                End If
            End Set
        End Property

        ''' <summary>
        ''' The ownership type code, under the name the ownership type combo binds to.
        ''' </summary>
        Public Property OwnershipType() As String
            Get
                Return OwnershipTypeCd
            End Get
            Set(ByVal value As String)
                OwnershipTypeCd = value
            End Set
        End Property

        ''' <summary>
        ''' A Tax ID can be entered once an ownership type has been chosen.
        ''' </summary>
        Public ReadOnly Property EnableTaxID() As Boolean
            Get
                Return Not String.IsNullOrWhiteSpace(OwnershipTypeCd)
            End Get
        End Property

        ''' <summary>
        ''' Area code and number as one string of digits, for example "3025551234". Empty when both
        ''' parts are Nothing. The setter takes masked input ("(302) 555-1234"), bare digits, or
        ''' empty text or the blank mask, which clear both parts.
        ''' </summary>
        Public Property BusinessPhoneNumber() As String
            Get
                If BusinessAreaCode Is Nothing AndAlso BusPhoneNr Is Nothing Then
                    Return String.Empty
                End If
                Return BusinessAreaCode & BusPhoneNr
            End Get
            Set(ByVal value As String)
                Dim parts As String() = SplitPhoneNumber(value)
                BusinessAreaCode = parts(0)
                BusPhoneNr = parts(1)
            End Set
        End Property

        ''' <summary>
        ''' Same as BusinessPhoneNumber, over the fax area code and number.
        ''' </summary>
        Public Property BusinessFaxNumber() As String
            Get
                If BusFaxAreaCd Is Nothing AndAlso BusFaxNr Is Nothing Then
                    Return String.Empty
                End If
                Return BusFaxAreaCd & BusFaxNr
            End Get
            Set(ByVal value As String)
                Dim parts As String() = SplitPhoneNumber(value)
                BusFaxAreaCd = parts(0)
                BusFaxNr = parts(1)
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' True when any contact of this owner uses the address type. Codes are compared trimmed.
        ''' </summary>
        Public Function HasContactOfAddressTypeCd(ByVal addressTypeCd As String) As Boolean
            If String.IsNullOrEmpty(addressTypeCd) Then
                Return False
            End If
            For Each contact As cOwnerContact In cOwnerContactList
                If Not String.IsNullOrEmpty(contact.AddressTypeCd) AndAlso contact.AddressTypeCd.Trim() = addressTypeCd.Trim() Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Splits a phone number into area code and number. The mask characters "(", ")", "-" and
        ''' the space are dropped; the first three remaining characters are the area code and the
        ''' rest is the number. Nothing, empty text and the blank mask give two empty strings.
        ''' </summary>
        Friend Shared Function SplitPhoneNumber(ByVal value As String) As String()
            If value Is Nothing OrElse value.Trim().Length = 0 OrElse value = "(   )    -" Then
                Return New String() {String.Empty, String.Empty}
            End If
            Dim digits As String = value
            If value.StartsWith("(") Then
                ' Masked input: "(302) 555-1234". An unfilled position of the mask comes through
                ' as a space and is kept, so validation sees the number as incomplete.
                digits = value.Replace("(", String.Empty).Replace(")", String.Empty).Replace("-", String.Empty)
                If digits.Length > 3 AndAlso digits.Chars(3) = " "c Then
                    digits = digits.Remove(3, 1)
                End If
                digits = digits.TrimEnd()
            End If
            If digits.Length <= 3 Then
                Return New String() {digits, String.Empty}
            End If
            Return New String() {digits.Substring(0, 3), digits.Substring(3)}
        End Function

        Private Sub SetDefaultValues(ByVal defaultAreaCode As String)
            BusinessAreaCode = defaultAreaCode
            BusFaxAreaCd = defaultAreaCode
            Name = String.Empty
            Status = ActiveStatus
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

        ''' <summary>
        ''' True when the owner itself or any address or contact is new or changed, or when any
        ''' deleted list holds an item. Stops at the first hit.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            If isNew OrElse isChanged Then Return True
            For Each address As cOwnerAddress In cOwnerAddressList
                If address.CheckIfSaveNeeded() Then Return True
            Next
            For Each contact As cOwnerContact In cOwnerContactList
                If contact.CheckIfSaveNeeded() Then Return True
            Next
            For Each vendor As cOwnerVendorList In cOwnerVendorListList
                If vendor.CheckIfSaveNeeded() Then Return True
            Next
            For Each chain As cOwnerChainList In cOwnerChainListList
                If chain.CheckIfSaveNeeded() Then Return True
            Next
            Return cOwnerAddressDeletedList.Count > 0 OrElse cOwnerContactDeletedList.Count > 0 _
                OrElse cOwnerVendorListDeletedList.Count > 0 OrElse cOwnerChainListDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Prunes unchanged children and never-saved deleted children from every list. Returns
        ''' True only when the owner is neither new nor changed and nothing is left to send.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Dim unchanged As Boolean = Not (isNew OrElse isChanged)

            Dim i As Integer = 0
            Do While i <= cOwnerAddressList.Count - 1
                If cOwnerAddressList(i).RemoveUnchanged() Then
                    Dim removedItem As cOwnerAddress = cOwnerAddressList(i)
                    cOwnerAddressList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cOwnerAddressDeletedList.Count - 1
                If cOwnerAddressDeletedList(i).isNew Then
                    Dim removedItem As cOwnerAddress = cOwnerAddressDeletedList(i)
                    cOwnerAddressDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            i = 0
            Do While i <= cOwnerContactList.Count - 1
                If cOwnerContactList(i).RemoveUnchanged() Then
                    Dim removedItem As cOwnerContact = cOwnerContactList(i)
                    cOwnerContactList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cOwnerContactDeletedList.Count - 1
                If cOwnerContactDeletedList(i).isNew Then
                    Dim removedItem As cOwnerContact = cOwnerContactDeletedList(i)
                    cOwnerContactDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            i = 0
            Do While i <= cOwnerVendorListList.Count - 1
                If cOwnerVendorListList(i).RemoveUnchanged() Then
                    Dim removedItem As cOwnerVendorList = cOwnerVendorListList(i)
                    cOwnerVendorListList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cOwnerVendorListDeletedList.Count - 1
                If cOwnerVendorListDeletedList(i).isNew Then
                    Dim removedItem As cOwnerVendorList = cOwnerVendorListDeletedList(i)
                    cOwnerVendorListDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            i = 0
            Do While i <= cOwnerChainListList.Count - 1
                If cOwnerChainListList(i).RemoveUnchanged() Then
                    Dim removedItem As cOwnerChainList = cOwnerChainListList(i)
                    cOwnerChainListList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cOwnerChainListDeletedList.Count - 1
                If cOwnerChainListDeletedList(i).isNew Then
                    Dim removedItem As cOwnerChainList = cOwnerChainListDeletedList(i)
                    cOwnerChainListDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            Return unchanged
        End Function

#End Region

#Region "Validation"

        ''' <summary>
        ''' Name, ownership type and business phone are required. Phone and fax must hold ten
        ''' digits when given (the fax may be left with only its area code), and the email address
        ''' must be well formed when given.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)

            If String.IsNullOrWhiteSpace(Name) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Name"}, "9001", Me, "Name", Nothing, Nothing))
            End If

            If String.IsNullOrWhiteSpace(OwnershipTypeCd) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Ownership Type"}, "9001", Me, "Ownership Type", Nothing, Nothing))
            End If

            ' A phone number with only the default area code counts as missing.
            If String.IsNullOrWhiteSpace(BusPhoneNr) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Business Phone Number"}, "9001", Me, "Business Phone Number", Nothing, Nothing))
            ElseIf BusinessPhoneNumber.Trim().Length <> 10 OrElse BusinessPhoneNumber.Trim().Contains(" ") Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Business Phone Number"}, "9055", Me, "Business Phone Number", Nothing, Nothing))
            End If

            If Not String.IsNullOrWhiteSpace(BusFaxNr) AndAlso _
               (BusinessFaxNumber.Trim().Length <> 10 OrElse BusinessFaxNumber.Trim().Contains(" ")) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Business Fax Number"}, "9055", Me, "Business Fax Number", Nothing, Nothing))
            End If

            If Not String.IsNullOrWhiteSpace(EmailAddress) AndAlso Not Regex.IsMatch(EmailAddress.Trim(), EmailPattern) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Email Address"}, "9033", Me, "Email Address", Nothing, Nothing))
            End If

        End Sub

        ''' <summary>
        ''' The email pattern the vendor contacts use.
        ''' </summary>
        Friend Const EmailPattern As String = "^([a-zA-Z0-9_\-\.]+)@(" & _
            "(\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))" & _
            "([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"

#End Region

    End Class

End Namespace
