' Carries one event entry for a vendor, holding a type, a description, an optional date and a
' Modifier text as plain properties, with no key field of its own. VendId and EventDate are
' nullable, so an entry can lack either one. CheckIfSaveNeeded and RemoveUnchanged read the
' inherited isNew and isChanged flags and always return opposite values. CloneMe copies all five
' fields into a new instance.
Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()>
<HasSelfValidation()>
Public Class cEventLogs
    Inherits cWICBusinessObject

#Region "Properties"
    Private _VendId As System.Nullable(Of Guid)
    Private _EventType As String
    Private _EventDescription As String
    Private _EventDate As System.Nullable(Of DateTime)
    Private _Modifier As String

#End Region

#Region "Accessors"
    Public Overridable Property VendId() As System.Nullable(Of Guid)
        Get
            Return _VendId
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _VendId = value
        End Set
    End Property

    Public Overridable Property EventType() As String
        Get
            Return _EventType
        End Get
        Set(ByVal value As String)
            _EventType = value
        End Set
    End Property

    Public Overridable Property EventDescription() As String
        Get
            Return _EventDescription
        End Get
        Set(ByVal value As String)
            _EventDescription = value
        End Set
    End Property

    Public Overridable Property EventDate() As System.Nullable(Of DateTime)
        Get
            Return _EventDate
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            _EventDate = value
        End Set
    End Property

    Public Overridable Property Modifier() As String
        Get
            Return _Modifier
        End Get
        Set(ByVal value As String)
            _Modifier = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Every field is either a nullable value or an immutable string, so the copy shares nothing
    ''' that an edit to one object could change in the other.
    ''' </summary>
    Public Overridable Function CloneMe() As cEventLogs
        Return New cEventLogs() With {.VendId = _VendId, _
            .EventType = _EventType, _
            .EventDescription = _EventDescription, _
            .EventDate = _EventDate, _
            .Modifier = _Modifier}
    End Function

#End Region

End Class
