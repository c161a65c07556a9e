' Presenter for the owner-vendors view: binding goes to BindAll, and navigation to chain or vendor
' screens simulates tree node clicks carrying a Guid. The view's current owner is copied into the
' shared Context, which also supplies Data.
Imports TALMEBEX
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Public Class OwnerVendorsPresenter
  Inherits OwnerBasePresenter(Of IOwnerVendors)

  Protected Overrides Sub BindView()
    Me.View.BindAll()
  End Sub

  Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
    ' Uses the owner ID held in the shared Context, so that context must be filled before this
    ' runs.
    Me.View.BindAll(Me.Context.GetOwnerID())
  End Sub

  Protected Overrides Sub PrepareToClose()
    MyBase.PrepareToClose()

    Me.View.PrepareToClose()
  End Sub

  Public ReadOnly Property Data() As cOwnerDatasetEntity
    Get
      Return Me.Context.Data
    End Get
  End Property

  Public Sub LoadChainScreen(ByVal guid As Guid)
    Me.OnSimulateNodeClick("nodeChainInformation", "Guid", guid)
  End Sub

  Public Sub LoadVendorScreen(ByVal guid As Guid)
    ' Asks the data service for this vendor first, then simulates the demographics node click with
    ' the same Guid.
    Me.DataService.GetVendor(guid)

    Me.OnSimulateNodeClick("nodeVendorDemographics", "Guid", guid)
  End Sub

  Public Overrides Sub SetViewContext()
    'this is not a data containing screen so we do not collect data
    Me.Context.Owner = Me.View.CurrentOwner
  End Sub

#Region "system message handlers"
  Public Overrides Sub OnViewReady()
    MyBase.OnViewReady()

    RemoveSystemMessage()
  End Sub

#End Region

End Class
