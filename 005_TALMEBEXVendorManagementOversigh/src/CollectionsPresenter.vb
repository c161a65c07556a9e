' Presents a collections view by forwarding each lifecycle hook from VMPresenter to a matching
' view call. SetViewContext records the view's main viewed Guid, and BindViewWithContext later
' passes it back, so the context must be set before a contextual bind.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports VendorManagementController.Interface
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.Infrastructure.Interface

Public Class CollectionsPresenter
    Inherits VMPresenter(Of ICollections)

    ''' <summary>
    ''' Holds the Guid captured by SetViewContext. Only BindViewWithContext reads it.
    ''' </summary>
    Private _mainViewedGuid As Guid

    Protected Overrides Sub BindView()
        Me.View.BindAll()
    End Sub

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        Me.View.BindAll(_mainViewedGuid)
        ' Read-only mode is applied after binding, so it acts on the freshly bound controls.
        If makeReadOnly Then Me.View.MakeReadOnly(True)
    End Sub

    Protected Overrides Sub PrepareControls()
        Me.View.PrepareControls()
    End Sub

    Protected Overrides Sub PrepareToClose()
        ' The base cleanup runs before the view's own cleanup.
        MyBase.PrepareToClose()
        Me.View.PrepareToClose()
    End Sub

    Public Overrides Sub SetViewContext()
        _mainViewedGuid = Me.View.CurrentMainViewedGuid()
    End Sub

    Protected Overrides Sub SetViewFocus()
        Me.View.SetFocus()
    End Sub

    Friend Function Validate(ByVal collection As cVendor798IncomeTracking, ByVal currentObject As cWICBusinessObject) As Boolean
        Dim results As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults

        ' The result starts True and is handed to ValidateWicObject, so it stays True unless that
        ' call changes it. The results are shown whether it passes or fails.
        Validate = True

        Me.ValidateWicObject(Of cVendor798IncomeTracking)(results, collection, currentObject, _
                                                          Validate)

        Me.ShowValidationResults(results)
    End Function
End Class
