' Holds one vendor contact record and turns its stored area-code and number pairs into plain and
' masked phone and fax strings. Masked text written through the Formatted properties goes to the
' plain setters. Those setters split it back into the area-code and number fields, which the
' getters then rejoin. The address-type description is looked up in a code list that the caller
' supplies through AddressCodeList or AddressCode. Validate checks the address type against the
' Parent vendor's address list, so Parent must be set before validation runs. CheckIfSaveNeeded,
' RemoveUnchanged and CloneMe work from the base object's isNew and isChanged flags and the stored
' fields.
Imports System.Text.RegularExpressions
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable, HasSelfValidationAttribute>
Public Class cVendorContact
    Inherits cWICBusinessObject

    ''' <summary>
    ''' Shared backing field for both the write-only AddressCodeList and the read-write AddressCode;
    ''' it stays Nothing until a caller assigns a list, and until then AddressTypeDesc returns an
    ''' empty string.
    ''' </summary>
    Private _addressCodeList As ClientList(Of cCode)

    Private _contactDispSeq As Short
    ''' <summary>
    ''' Starts as an empty string, so SortString can call ToString on it before SetCodeValues has
    ''' run.
    ''' </summary>
    Private _contactTypeDesc As String = ""

    ''' <summary>
    ''' Owning vendor; IsAddressTypeAvailable reads its cVendorAddressList, so Validate throws
    ''' NullReferenceException if this is Nothing while AddressTypeCd is set.
    ''' </summary>
    Public Property Parent As cVendor

    ''' <summary>
    ''' With isNew True the contact gets a fresh key, insert and modify stamps and defaults; with
    ''' False nothing is set, and the properties keep their type defaults for loaded data to fill.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal defaultAreaCode As String)
        If isNew = True Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parentGuid, defaultAreaCode)
        End If
    End Sub

    ''' <summary>
    ''' The plain number is the area code followed by the number; it is empty only when both parts
    ''' are Nothing, because a single Nothing part joins as empty text.
    ''' </summary>
    Public Property BusinessFaxNumber As String
        Get
            If Me.BusFaxAreaCd Is Nothing AndAlso Me.BusFaxNr Is Nothing Then
                Return String.Empty
            Else
                Return (Me.BusFaxAreaCd & Me.BusFaxNr)
            End If
        End Get
        Set(ByVal value As String)

            ' Blank input, including the unfilled mask text, sets both parts to empty strings
            ' rather than Nothing, and the getter then returns an empty string by concatenation.
            If value Is Nothing OrElse value.Equals(String.Empty) OrElse value = "(   )    -" Then
                Me.BusFaxAreaCd = String.Empty
                Me.BusFaxNr = String.Empty
            ElseIf value.StartsWith("(") Then
                ' Masked form: for "(555) 123-4567" the area code is characters 1 to 3, "555", and
                ' the number joins characters 6 to 8 with everything from 10 on, giving "1234567";
                ' input shorter than ten characters throws ArgumentOutOfRangeException.
                Me.BusFaxAreaCd = value.Substring(1, 3)
                Me.BusFaxNr = value.Substring(6, 3) & value.Substring(10)
            Else
                ' Unmasked form: the first three characters are the area code and the rest is the
                ' number, so "5551234567" splits into "555" and "1234567"; fewer than three
                ' characters throws.
                Me.BusFaxAreaCd = value.Substring(0, 3)
                Me.BusFaxNr = value.Substring(3)
            End If

        End Set

    End Property

    Public Property BusinessPhoneNumber As String
        Get
            If Me.BusPhoneAreaCd Is Nothing AndAlso Me.BusPhoneNr Is Nothing Then
                Return String.Empty
            Else
                Return (Me.BusPhoneAreaCd & Me.BusPhoneNr)
            End If

        End Get
        Set(ByVal value As String)
            'This is for formatted phone and it will be set differently than
            'the database phone numbers.
            If value Is Nothing OrElse value.Equals(String.Empty) OrElse value = "(   )    -" Then
                Me.BusPhoneAreaCd = String.Empty
                Me.BusPhoneNr = String.Empty
            ElseIf value.StartsWith("(") Then
                ' Same split as the fax setter: masked text is read at fixed positions and plain
                ' text is cut after three characters.
                Me.BusPhoneAreaCd = value.Substring(1, 3)
                Me.BusPhoneNr = value.Substring(6, 3) & value.Substring(10)
            Else
                Me.BusPhoneAreaCd = value.Substring(0, 3)
                Me.BusPhoneNr = value.Substring(3)
            End If
        End Set

    End Property

    Public Property FormattedBusinessPhoneNumber As String
        Get
            ' Padding to ten keeps the fixed Substring calls in range: an empty number becomes ten
            ' spaces and renders as the blank mask, and a number longer than ten keeps its extra
            ' characters after the dash.
            Dim PhoneString As String = Me.BusinessPhoneNumber.PadRight(10)
            Return (String.Format("({0}) {1}-{2}", PhoneString.Substring(0, 3), PhoneString.Substring(3, 3), PhoneString.Substring(6)))
        End Get
        Set(ByVal value As String)
            ' Accepts masked or plain text; BusinessPhoneNumber does the splitting.
            Me.BusinessPhoneNumber = value
        End Set
    End Property

    Public Property FormattedBusinessFaxNumber As String
        Get
            Dim PhoneString As String = Me.BusinessFaxNumber.PadRight(10)
            Return (String.Format("({0}) {1}-{2}", PhoneString.Substring(0, 3), PhoneString.Substring(3, 3), PhoneString.Substring(6)))
        End Get
        Set(ByVal value As String)
            Me.BusinessFaxNumber = value
        End Set
    End Property

    Public ReadOnly Property SortString As String
        Get
            ' Each description is padded to fifty characters, so ordering by this string sorts by
            ' address type first and contact type second; a description longer than fifty
            ' characters is not cut and shifts the contact type along.
            Return Me.AddressTypeDesc.ToString().PadRight(50) & Me.ContactTypeDesc.ToString().PadRight(50)

        End Get
    End Property

    Public WriteOnly Property AddressCodeList As ClientList(Of cCode)
        Set(ByVal value As ClientList(Of cCode))
            _addressCodeList = value

        End Set
    End Property

    Public Property AddressCode As ClientList(Of cCode)
        Get
            Return _addressCodeList
        End Get
        Set(ByVal value As ClientList(Of cCode))
            _addressCodeList = value
        End Set
    End Property

    Public ReadOnly Property AddressTypeDesc As String
        Get
            Dim addressDesc As String = ""

            ' Without an address type or a code list there is nothing to look up, so the
            ' description stays empty.
            If Not String.IsNullOrEmpty(AddressTypeCd) AndAlso Not AddressCode Is Nothing Then

                Dim SearchHash As New Hashtable

                SearchHash.Add("AssignedCd", AddressTypeCd)
                Dim VendorAddressType As New cCode

                ' Searches for the code whose AssignedCd equals AddressTypeCd; the description is
                ' whatever LongDc holds on the cCode passed in once the search returns.
                Me.AddressCode.FindFirstInTheList(SearchHash, VendorAddressType)
                addressDesc = VendorAddressType.LongDc
            End If


            Return addressDesc

        End Get

    End Property

    Public Sub SetCodeValues(ByVal code As cCode)
        ' Convert.ToInt16 throws OverflowException when the code's display sequence falls outside
        ' the Short range.
        Me.ContactDispSeq = Convert.ToInt16(code.DisplaySeqNr)
        Me.ContactTypeDesc = code.LongDc
    End Sub

    Public Property ContactTypeDesc As String
        Get
            Return _contactTypeDesc
        End Get
        Set(value As String)
            _contactTypeDesc = value
        End Set
    End Property

    Public Property ContactDispSeq As Short

        Get
            Return _contactDispSeq
        End Get
        Set(value As Short)
            _contactDispSeq = value
        End Set
    End Property
    ''' <summary>
    ''' Both area codes start from defaultAreaCode while the numbers stay Nothing, so a new
    ''' contact's plain phone and fax read as just that area code until a number is entered.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal defaultAreaCode As String)
        Me.BusFaxAreaCd = defaultAreaCode
        Me.BusPhoneAreaCd = defaultAreaCode
        Me.Vend_ID = parentGuid
        Me.FirstName = String.Empty
        Me.LastName = String.Empty

    End Sub

    Private Sub SetKey()
        Me.ID = Guid.NewGuid

    End Sub

    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub

    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Enterprise Library self-validation calls this because the class carries HasSelfValidation;
    ''' each failed rule adds one WICValidationResult with its message code and field name, and
    ''' every rule runs, so several results can come back.
    ''' </summary>
    <SelfValidation()> _
   Public Sub Validate(ByVal results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults)

        Dim ValidationException As WICValidationResult
        Dim ParmNames As List(Of String)
        ' After trimming, a number must be empty or exactly ten characters with no inner space: an
        ' area code alone such as "555" fails on length, and "555 123456" fails on the space.
        If (Me.BusinessPhoneNumber.Trim.Length > 0 AndAlso Me.BusinessPhoneNumber.Trim.Length <> 10) OrElse Me.BusinessPhoneNumber.Trim.Contains(" ") Then
            ParmNames = New List(Of String)
            ParmNames.Add("Phone Number")
            ValidationException = New WICValidationResult(ParmNames, "9055", Me, "Phone Number")
            results.AddResult(ValidationException)

        End If

        If (Me.BusinessFaxNumber.Trim.Length > 0 AndAlso Me.BusinessFaxNumber.Trim.Length <> 10) OrElse Me.BusinessFaxNumber.Trim.Contains(" ") Then
            ParmNames = New List(Of String)
            ParmNames.Add("Fax Number")
            ValidationException = New WICValidationResult(ParmNames, "9055", Me, "Fax Number")
            results.AddResult(ValidationException)
        End If
        ' Nothing skips the check, but an empty string fails the pattern, because the part before
        ' @ needs at least one character.
        If Me.EmailAddress IsNot Nothing Then
            ' Accepts a local part of letters, digits, underscore, hyphen or dot, then either a
            ' bracketed dotted-number host or dot-ended name labels, and an ending of two to four
            ' letters or one to three digits with an optional closing bracket.
            Dim emailRegex As String = "^([a-zA-Z0-9_\-\.]+)@(" & _
                "(\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))" & _
                "([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"


            If Not Regex.IsMatch(Me.EmailAddress, emailRegex) Then

                ParmNames = New List(Of String)
                ParmNames.Add("Email Address")
                ValidationException = New WICValidationResult(ParmNames, "9033", Me, "Email Address")

                results.AddResult(ValidationException)

            End If
        End If

        If String.IsNullOrEmpty(Me.AddressTypeCd) Then
            ParmNames = New List(Of String)
            ParmNames.Add("Contact Information - Address Type")
            ValidationException = New WICValidationResult(ParmNames, "9001", Me, "Contact Information - Address Type")
            results.AddResult(ValidationException)

        End If

        ' A set address type must also appear among the parent vendor's addresses; an empty one is
        ' already reported by the previous rule.
        If Not String.IsNullOrEmpty(AddressTypeCd) AndAlso Not IsAddressTypeAvailable Then
            ParmNames = New List(Of String)
            ParmNames.Add("Contact Information - Address Type")
            ParmNames.Add("Vendor")
            ParmNames.Add("Addresses")
            ValidationException = New WICValidationResult(ParmNames, "9094", Me, "Contact Information - Address Type")
            results.AddResult(ValidationException)
        End If

    End Sub

    Private ReadOnly Property IsAddressTypeAvailable As Boolean
        Get
            Dim isAddressAvailable As Boolean = False

            ' Comparison is case-sensitive and stops at the first match; a parent with no
            ' addresses yields False.
            For Each va As cVendorAddress In Me.Parent.cVendorAddressList
                If AddressTypeCd.Equals(va.AddressTypeCd) Then
                    isAddressAvailable = True
                    Exit For
                End If
            Next
            Return isAddressAvailable
        End Get
    End Property

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"
	'************ ADD NEW PROPERTIES AT THE BOTTOM OF THE REGION ********
    Public Sub New()
    End Sub

	Public Overridable Property ID() As System.Guid

	Public Overridable Property Vend_ID() As System.Guid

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

'************ ADD NEW PROPERTIES AT THE ABOVE OF THE REGION ********
#End Region

	#Region " Object Extensibility "
	'************ ADD CODE BELOW THIS LINE ***************


    Public Overridable Function CheckIfSaveNeeded() As Boolean
		' isNew and isChanged come from cWICBusinessObject.
		Return (Me.isNew OrElse Me.isChanged)
	End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        ' Exact negation of CheckIfSaveNeeded: True means the contact has nothing to save.
        Return (Not (Me.isNew OrElse Me.isChanged))
    End Function

    Public Overridable Function CloneMe() As cVendorContact
        ' The clone is built with the parameterless constructor, so it gets no new key or stamps;
        ' Parent, the address code list, ContactTypeDesc and ContactDispSeq are not copied.
        Dim clone As New cVendorContact
        clone.ID = Me._ID
        clone.Vend_ID = Me._Vend_ID
        clone.FirstName = Me._FirstName
        clone.LastName = Me._LastName
        clone.ContactTypeCd = Me._ContactTypeCd
        clone.ContactTitle = Me._ContactTitle
        clone.BusPhoneNr = Me._BusPhoneNr
        clone.BusPhoneAreaCd = Me._BusPhoneAreaCd
        clone.BusFaxNr = Me._BusFaxNr
        clone.BusFaxAreaCd = Me._BusFaxAreaCd
        clone.EmailAddress = Me._EmailAddress
        clone.AddressTypeCd = Me._AddressTypeCd
        clone.InsertStfpID = Me._InsertStfpID
        clone.InsertDt = Me._InsertDt
        clone.ModifyStfpID = Me._ModifyStfpID
        clone.ModifyDt = Me._ModifyDt

        Return clone
    End Function

	'************ ADD CODE ABOVE THIS LINE ***************
	#End Region

End Class
