' Holds one participant's identifying numbers and name parts as a serializable business object
' built on cWICBusinessObject. CheckIfSaveNeeded and RemoveUnchanged read the base class's isNew
' and isChanged flags and always return opposite answers. CloneMe produces a detached copy with
' the same property values.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators


<Serializable()>
<HasSelfValidation()>
Partial Public Class cFIParticipantInfo
    Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Properties"

    Public Overridable Property ID As Guid
    Public Overridable Property FFLocalAgencyId As Int16
    Public Overridable Property FFClinicId As Int32
    Public Overridable Property FFFamilyId As Int32
    Public Overridable Property FFMemberId As Int32
    Public Overridable Property FirstName As String
    Public Overridable Property MiddleName As String
    Public Overridable Property LastName As String
    Public Overridable Property LastNameSuffix As String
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
    ''' Copies all nine properties one by one, and strings are shared by reference. No base-class
    ''' state is assigned, so the copy's new and changed flags are whatever a fresh instance starts
    ''' with. Any property added above must also be copied here.
    ''' </summary>
    Public Overridable Function CloneMe() As cFIParticipantInfo
        'this is a shallow clone function to move back and forth between 
        'business object and child object
        Dim cNew As New cFIParticipantInfo
        cNew.ID = Me.ID
        cNew.FFLocalAgencyId = Me.FFLocalAgencyId
        cNew.FFClinicId = Me.FFClinicId
        cNew.FFFamilyId = Me.FFFamilyId
        cNew.FFMemberId = Me.FFMemberId
        cNew.FirstName = Me.FirstName
        cNew.MiddleName = Me.MiddleName
        cNew.LastName = Me.LastName
        cNew.LastNameSuffix = Me.LastNameSuffix
        Return cNew
    End Function


#End Region

End Class
