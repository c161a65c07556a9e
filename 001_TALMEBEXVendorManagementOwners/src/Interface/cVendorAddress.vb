Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' An address of one of an owner's vendors, carried with the owner's vendor list. It has the
    ''' stored fields of the data module's vendor address and nothing else; the owner screens only
    ''' pass it through.
    ''' </summary>
    <Serializable()> _
    Public Class cVendorAddress
        Inherits cWICBusinessObject

        ''' <summary>
        ''' Only a parameterless constructor exists, so unlike an owner address no key, stamps or
        ''' defaults are set here: ID starts as Guid.Empty, strings as Nothing and dates as
        ''' DateTime.MinValue until loading or a caller fills them.
        ''' </summary>
        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property Vend_ID() As System.Guid

        Public Overridable Property AddressTypeCd() As System.String

        Public Overridable Property AddressUseCd() As System.String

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

        ''' <summary>
        ''' True for a new or changed address. cOwnerVendorList.CheckIfSaveNeeded asks each address
        ''' in turn and stops at the first True.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' Always the negation of CheckIfSaveNeeded. When this returns True,
        ''' cOwnerVendorList.RemoveUnchanged removes and disposes the address. When it returns
        ''' False, the address stays and the vendor row counts as changed.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
