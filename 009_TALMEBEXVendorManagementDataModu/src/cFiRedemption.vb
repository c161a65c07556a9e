' Carries one redemption's amount, card number and date, with the date kept in three forms: a
' DateTimeOffset, a saved DateTimeOffset and a plain Date. It has no validation or defaults of its
' own. CheckIfSaveNeeded and RemoveUnchanged report the base class's isNew and isChanged flags,
' and CloneMe copies all five values to a new instance.
Imports TALMEBEX
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities


<Serializable()>
<HasSelfValidation()> _
Partial Public Class cFiRedemption 
Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Declarations"

Public Overridable Property RedemptionDt() As Nullable(Of DateTimeOffset)
Public Overridable Property RedemptionDtAsSaved() As Nullable(Of DateTimeOffset)
Public Overridable Property RedemptionDtDate() As Nullable(Of Date)
Public Overridable Property RedemptionAmt() As Nullable(of Decimal)
Public Overridable Property CardNr() As String
#End Region

#Region "DisplayHelperMethods"

'Override the following three methods

Public Overridable Function CheckIfSaveNeeded() as Boolean
Return Me.isNew  OrElse Me.isChanged
End Function

Public Overridable Function RemoveUnchanged() as Boolean
Return Not (Me.isNew OrElse Me.isChanged)
End Function

Public Overridable Function CloneMe() as cFiRedemption
'this is a shallow clone function to move back and forth between 
'business object and child object
Dim cNew as New cFiRedemption
' The three date properties are copied independently, and nothing in this class keeps them in step
' with each other.
cNew.RedemptionDt = Me.RedemptionDt
    cNew.RedemptionDtAsSaved = Me.RedemptionDtAsSaved
    cNew.RedemptionDtDate = Me.RedemptionDtDate
cNew.RedemptionAmt = Me.RedemptionAmt
cNew.CardNr = Me.CardNr
Return cNew
End Function                                 


#End Region
End Class
