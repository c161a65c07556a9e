' Holds one vendor's identifiers, store name, address, phone and ACH flag, and turns them into
' display text. VendorDisplay builds a multi-line block from the non-empty fields and calls
' GetPhysicalPhoneNumber for its last line. VendorUsesAch maps the nullable ACH flag to a Yes or
' No label. The save and clone helpers follow the same pattern as the other business objects,
' based on the base class's isNew and isChanged flags.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()>
<HasSelfValidation()>
Partial Public Class cFIVendorInfo
    Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Properties"

    Public Overridable Property Vend_ID As Nullable(Of Guid)
    Public Overridable Property FFVendorId As Nullable(Of Int32)
    Public Overridable Property StoreName As String
    Public Overridable Property VendorAchIn As Nullable(Of Boolean)
    Public Overridable Property StreetAddrLine1 As String
    Public Overridable Property StreetAddrLine2 As String
    Public Overridable Property Location As String
    Public Overridable Property Suite As String
    Public Overridable Property PoBox As String
    Public Overridable Property City As String
    Public Overridable Property State As String
    Public Overridable Property ZipCode As String
    Public Overridable Property ZipPlus4 As String
    Public Overridable Property CountyNm As String
    Public Overridable Property PhoneNumber As String

#End Region

#Region "DisplayHelperMethods"

    'Override the following three methods

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return Me.isNew OrElse Me.isChanged
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Copies all fifteen properties, and nullable ones keep their missing state. Fields added
    ''' later must be added here too.
    ''' </summary>
    Public Overridable Function CloneMe() As cFIVendorInfo
        'this is a shallow clone function to move back and forth between 
        'business object and child object
        Dim cNew As New cFIVendorInfo
        cNew.Vend_ID() = Me.Vend_ID
        cNew.FFVendorId = Me.FFVendorId
        cNew.StoreName = Me.StoreName
        cNew.VendorAchIn = Me.VendorAchIn
        cNew.StreetAddrLine1 = Me.StreetAddrLine1
        cNew.StreetAddrLine2 = Me.StreetAddrLine2
        cNew.Location = Me.Location
        cNew.Suite = Me.Suite
        cNew.PoBox = Me.PoBox
        cNew.City = Me.City
        cNew.State = Me.State
        cNew.ZipCode = Me.ZipCode
        cNew.ZipPlus4 = Me.ZipPlus4
        cNew.CountyNm = Me.CountyNm
        cNew.PhoneNumber = Me.PhoneNumber
        Return cNew
    End Function


#End Region

#Region "DisplayHelperProperties"

    'common information vendor display on page
    Public ReadOnly Property VendorDisplay As String
        Get
            ' Lines are joined with vbNewLine. For example, FFVendorId 12, StoreName "Store A",
            ' StreetAddrLine1 "1 First St", City "Town", State "ST", ZipCode "00000", ZipPlus4
            ' "1111" and PhoneNumber "5550001111" give five lines: 12, Store A, 1 First St, "Town,
            ' ST 00000-1111" and "(555) 000-1111".
            Dim vendorInfo As String = String.Empty
            If FFVendorId.HasValue Then
                vendorInfo = FFVendorId.Value & vbNewLine
            End If
            If Not String.IsNullOrEmpty(StoreName) Then
                vendorInfo &= StoreName & vbNewLine
            End If
            If Not String.IsNullOrEmpty(StreetAddrLine1) Then
                vendorInfo &= StreetAddrLine1 & vbNewLine
            End If
            ' StreetAddrLine2, PoBox and ZipPlus4 are also skipped when they hold only spaces.
            ' StoreName, StreetAddrLine1, Suite, City, State and ZipCode are skipped only when
            ' Nothing or empty.
            If (Not String.IsNullOrEmpty(StreetAddrLine2) AndAlso Not StreetAddrLine2.Trim = "") Then
                vendorInfo &= StreetAddrLine2 & vbNewLine
            End If
            If (Not String.IsNullOrEmpty(Suite)) Then
                vendorInfo &= "Suite " & Suite & vbNewLine
            End If
            If (Not String.IsNullOrEmpty(PoBox) AndAlso Not PoBox.Trim = "") Then
                vendorInfo &= PoBox & vbNewLine
            End If
            ' City, State and ZipCode share one line. The comma follows City and each later part
            ' adds its own leading space, so a missing City leaves the line starting with a space.
            If (Not String.IsNullOrEmpty(City)) Then
                vendorInfo &= City & ","
            End If
            If (Not String.IsNullOrEmpty(State)) Then
                vendorInfo &= " " & State
            End If
            If (Not String.IsNullOrEmpty(ZipCode)) Then
                vendorInfo &= " " & ZipCode
            End If
            If (Not String.IsNullOrEmpty(ZipPlus4) AndAlso Not ZipPlus4.Trim = "") Then
                vendorInfo &= "-" & ZipPlus4
            End If
            ' The phone line is always appended, so when PhoneNumber is Nothing the text still
            ' ends with a line break.
            vendorInfo &= vbNewLine & Me.GetPhysicalPhoneNumber

            Return vendorInfo

        End Get
    End Property

    Private Function GetPhysicalPhoneNumber() As String

        Dim physicalPhone As String
        ' Only a value of exactly ten characters is split 3-3-4, so "5551234567" becomes "(555)
        ' 123-4567". The characters are not checked for digits, and any other length, including
        ' Nothing, is returned unchanged.
        If Me.PhoneNumber IsNot Nothing AndAlso Me.PhoneNumber.Length = 10 Then

            physicalPhone = String.Format("({0}) {1}-{2}", Me.PhoneNumber.Substring(0, 3), _
                                          Me.PhoneNumber.Substring(3, 3), Me.PhoneNumber.Substring(6))
        Else
            physicalPhone = Me.PhoneNumber
        End If
        Return physicalPhone
    End Function

    Private Const AchInfoYes As String = "Yes"
    Private Const AchInfoNo As String = "No"


    Public ReadOnly Property VendorUsesAch As String
        Get
            Dim usesAch As String = String.Empty
            ' GetValueOrDefault turns Nothing into False, so an unanswered ACH flag shows as No.
            If Me.VendorAchIn.GetValueOrDefault() Then
                usesAch = AchInfoYes
            Else
                usesAch = AchInfoNo
            End If
            Return usesAch
        End Get
    End Property


#End Region

End Class
