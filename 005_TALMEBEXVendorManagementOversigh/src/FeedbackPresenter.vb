' Presents a vendor feedback view by passing each lifecycle hook of the shared presenter base to
' its IFeedback view. SetViewContext records the view's current main viewed Guid, and
' BindViewWithContext later binds the view with it. Validate checks a feedback, a violation and an
' action against the current object, then shows the combined results.
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports VendorManagementController.Interface

Public Class FeedbackPresenter
    Inherits VMPresenter(Of IFeedback)

    ''' <summary>
    ''' Set only in SetViewContext, so BindViewWithContext binds with whatever Guid was last
    ''' captured.
    ''' </summary>
    Private _mainViewedGuid As Guid

    Protected Overrides Sub BindView()
        View.BindAll()
    End Sub

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        View.BindAll(_mainViewedGuid)
        If makeReadOnly Then View.MakeReadOnly(True)
    End Sub

    Protected Overrides Sub PrepareControls()
        View.PrepareControls()
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

    Public Overrides Sub SetViewContext()
        _mainViewedGuid = View.CurrentMainViewedGuid()
    End Sub

    Protected Overrides Sub SetViewFocus()
        View.SetFocus()
    End Sub

    Friend Function Validate(feedback As cVendorFeedback, violation As cVendorFeedbackViolation, action As cVendorFeedbackAction,
                             ByVal currentObject As cWICBusinessObject) As Boolean
        ' One results set and one flag are shared by all three checks, so all problems are shown
        ' together in a single call.
        Dim mResults As New ValidationResults
        Dim mValid As Boolean = True

        ValidateWicObject(mResults, feedback, currentObject, mValid)
        ValidateWicObject(mResults, violation, currentObject, mValid)
        ValidateWicObject(mResults, action, currentObject, mValid)

        ShowValidationResults(mResults)
        Return mValid
    End Function

    Protected Overrides Sub EndSave(ByVal isdone As Boolean)
        MyBase.EndSave(isdone)
        View.EndSave()
        ' View.EndSave runs whether or not the save finished, but the grid buttons are disabled
        ' only when isdone is true.
        If isdone Then
            View.DisableGridButtonsOnly()
        End If
    End Sub

    Protected Overrides Sub PrepareToSave()
        ' The view prepares before the base class, the reverse of the order in PrepareToClose and
        ' EndSave.
        View.PrepareToSave()
        MyBase.PrepareToSave()
    End Sub

End Class
