Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' Presenter of the food waiver popup. The waivers belong to the vendor being worked on, so the
''' popup keeps no changes of its own and closing it never asks to save.
''' </summary>
Public Class FoodWaiverPopupPresenter
    Inherits VMPresenter(Of IFoodWaiverPopup)

    Private _firstErrorText As String = String.Empty

    Protected Overrides Sub BindView()
        View.BindAll()
    End Sub

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        View.BindAll()
    End Sub

    Protected Overrides ReadOnly Property IsGoingToSameUnitOfWork As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The messages stay in the popup (the shell's message list is behind it); the first one is
    ''' kept for its status line.
    ''' </summary>
    Protected Overrides Function ConvertValidationResults(ByVal valResults As ValidationResults) As ClientList(Of cErrorMessage)
        Dim errorMessages As ClientList(Of cErrorMessage) = MyBase.ConvertValidationResults(valResults)
        If errorMessages.Count = 0 Then
            _firstErrorText = String.Empty
        Else
            _firstErrorText = errorMessages(0).PublicErrorDc
        End If
        Return errorMessages
    End Function

    Friend ReadOnly Property FirstErrorText As String
        Get
            Return _firstErrorText
        End Get
    End Property

    ''' <summary>
    ''' Checks the waivers' rules; True when none of them fails.
    ''' </summary>
    Friend Function Validate(ByVal waivers As IEnumerable(Of cFoodWaiver)) As Boolean
        Dim results As New ValidationResults
        For Each waiver As cFoodWaiver In waivers
            results.AddAllResults(Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(waiver))
        Next
        Return ShowValidationResults(results, False)
    End Function

End Class
