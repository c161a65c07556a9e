' Presenter for the inventory-audit view, built on VMPresenter and driving an IInventoryAudit
' view. Most lifecycle hooks pass straight through to the view. The presenter keeps one audit
' guid, taken either from DataService.InventoryAuditID in PrepareControls or from the view in
' SetViewContext. BindViewWithContext then passes that guid, together with
' DataService.InvestigationID, to the view's BindAll. Validate gathers the results for an
' activity, its food lines, a violation and an action, and shows them in one batch.
' IsDataAvailable checks that the food cache table is loaded before work continues.
Imports System.Windows.Forms
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.CacheConfigController.Interface.Services

Public Class InventoryAuditPresenter
    Inherits VMPresenter(Of IInventoryAudit)

    ''' <summary>
    ''' Audit record the contextual bind targets; PrepareControls or SetViewContext must run first,
    ''' otherwise BindAll receives an unset guid.
    ''' </summary>
    Private _mainViewedGuid As Guid

    Public ReadOnly Property IsEBT As Boolean
        Get
            Return Me.DataService.IsEbtFoodDelivery
        End Get
    End Property

    Protected Overrides Sub BindView()
        Me.View.BindAll()
    End Sub
    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)

        Me.View.BindAll(Me.DataService.InvestigationID, Me._mainViewedGuid)
        If makeReadOnly Then
            Me.View.MakeReadOnly(True)
            ' A read-only view cannot be corrected, so messages left from earlier validation are
            ' cleared with it.
            Me.ClearAllMessages()
        End If
    End Sub
    Protected Overrides Sub PrepareControls()

        Me._mainViewedGuid = Me.DataService.InventoryAuditID
        ' The id is consumed once: a later PrepareControls with no new id in the data service sets
        ' _mainViewedGuid to Guid.Empty.
        Me.DataService.InventoryAuditID = Guid.Empty
        Me.View.PrepareControls()
    End Sub

    Public Overrides Sub SetViewContext()
        Me._mainViewedGuid = Me.View.CurrentMainViewedGuid
    End Sub

    Protected Overrides Sub SetViewFocus()
        Me.View.SetFocus()
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        Me.View.PrepareToClose()

    End Sub

    Friend Function Validate(ByVal activity As cVendorInvestActivity, ByVal food As cVendorInvestFood, ByVal violation As cVendorInvActViolation, ByVal action As cVendorInvestAction, ByVal currentObject As cWICBusinessObject) As Boolean
        Dim vRsultBase As New ValidationResults
        Dim valid As Boolean = True

        ' Only an unset IsEBT is filled, so a user's choice is kept; for example, Nothing with
        ' IsEbtFoodDelivery True becomes True.
        If Not food Is Nothing Then ' update EBT column in vicf user populates
            If Not food.IsEBT.HasValue Then food.IsEBT = IsEBT

        End If

        Me.ValidateWicObject(vRsultBase, activity, currentObject, valid)
        Me.ValidateWicObject(vRsultBase, food, currentObject, valid)
        ' The activity's other food lines are checked too: a line left incomplete when another row
        ' is made current keeps its messages, and the save stays refused, until it is completed.
        If Not activity Is Nothing Then
            For Each line As cVendorInvestFood In activity.cVendorInvestFoodList
                ' The current food line was validated just above, so it is skipped here to avoid
                ' reporting its results twice.
                If Not line Is food Then Me.ValidateWicObject(vRsultBase, line, currentObject, valid)
            Next
        End If
        Me.ValidateWicObject(vRsultBase, violation, currentObject, valid)
        Me.ValidateWicObject(vRsultBase, action, currentObject, valid)
        ' All collected results are shown in one call, so messages for every part appear together.
        Me.ShowValidationResults(vRsultBase)
        Return valid

    End Function

    Protected Overrides Sub EndSave(isdone As Boolean)
        MyBase.EndSave(isdone)
        Me.View.EndSave()
        If isdone Then
            ' Grid buttons are disabled only after a completed save; a failed save leaves them
            ' usable for another attempt.
            Me.View.DisableGridButtonsOnly()
        End If
    End Sub
    Protected Overrides Sub PrepareToSave()
        Me.View.PrepareToSave()
        MyBase.PrepareToSave()
    End Sub

    Public Function IsDataAvailable() As Boolean
        Dim canContinue As Boolean = True
        ' Passing True makes the lookup require the service to be registered in the work item.
        Dim cacheService As ICacheConfigService = Me.WorkItem.Services.Get(Of ICacheConfigService)(True)

        If Not cacheService.IsDataAvailable(CodeController.Interface.BusinessEntities.eCacheConfigTable.Food) Then
            canContinue = False
            'show error message
            Dim errorMessageService As ErrorMessageController.Interface.Services.IErrorMessageService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
            Dim errorMessage As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = errorMessageService.GetErrorMessage(9557)
            ' Fills the message's placeholder with the table name.
            errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, "Food")
            MessageBox.Show(errorMessage.PublicErrorDc, "Wait State")
        End If
        ' False only when the food table is not available, after the user has dismissed the modal
        ' box.
        Return canContinue

    End Function
End Class
