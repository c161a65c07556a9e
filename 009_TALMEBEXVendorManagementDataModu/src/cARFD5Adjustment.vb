' Carries a vendor's adjustment amount together with a file name and an optional adjustment link,
' plus a Balance value kept outside the copied fields. CheckIfSaveNeeded and RemoveUnchanged read
' the inherited isNew and isChanged flags and always give opposite answers.
Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()>
<HasSelfValidation()>
Public Class cARFD5Adjustment
    Inherits cWICBusinessObject

#Region "Properties"
    Private _Vend_ID As Guid
    Private _AdjustAmt As Decimal
    Private _FileNm As String
    Private _VendorAdj_ID As System.Nullable(Of Guid)
#End Region

#Region "Accessors"
    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property AdjustAmt() As Decimal
        Get
            Return _AdjustAmt
        End Get
        Set(ByVal value As Decimal)
            _AdjustAmt = value
        End Set
    End Property

    Public Overridable Property FileNm() As String
        Get
            Return _FileNm
        End Get
        Set(ByVal value As String)
            _FileNm = value
        End Set
    End Property

    Public Overridable Property VendorAdj_ID() As System.Nullable(Of Guid)
        Get
            Return _VendorAdj_ID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _VendorAdj_ID = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' True for new or edited rows, the ones a save pass has to write; RemoveUnchanged answers the
    ''' reverse.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Copies the four stored fields through their setters. Balance is not copied, so the clone's
    ''' Balance starts as Nothing.
    ''' </summary>
    Public Overridable Function CloneMe() As cARFD5Adjustment
        Return New cARFD5Adjustment() With {.Vend_ID = _Vend_ID, _
            .AdjustAmt = _AdjustAmt, _
            .FileNm = _FileNm, _
            .VendorAdj_ID = _VendorAdj_ID}
    End Function
    ''' <summary>
    ''' Nullable, so a missing balance can be told apart from a zero balance. No code in this class
    ''' computes or assigns it.
    ''' </summary>
    Private _balance As System.Nullable(Of Decimal)
    Public Property Balance() As System.Nullable(Of Decimal)
        Get
            Return _balance
        End Get
        Set(value As System.Nullable(Of Decimal))
            _balance = value
        End Set
    End Property
#End Region

End Class
