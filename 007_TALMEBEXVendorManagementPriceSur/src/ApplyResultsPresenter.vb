' Binds the apply-results view to the survey whose ID is stored as a string in the work item
' state, and passes each lifecycle step on to the view. When binding with context, it turns the
' stored ID into a Guid, publishes a ready status, and binds the view to that Guid. On close, it
' keeps the survey ID in state only when the next unit of work is survey processing. Otherwise it
' removes the ID.
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface
Imports Microsoft.Practices.CompositeUI.EventBroker
Public Class ApplyResultsPresenter
  Inherits SurveyBasePresenter(Of IApplyResults)

  Private _mainViewedGuid As Guid

  <EventPublication("StatusUpdate", PublicationScope.Global)> _
  Public Event ShowStatus As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

  Protected Overrides Sub BindView()
    View.BindAll()
  End Sub

  Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)

    Dim value As String = CType(WorkItem.State(Constants.surveyID), String)
    If Not String.IsNullOrEmpty(value) Then
      ' The Guid constructor throws if the stored string is not in a GUID format.
      _mainViewedGuid = New Guid(value)
      RaiseEvent ShowStatus(Me, New Infrastructure.Interface.EventArgs(Of String)(ApplicationMessages.mrRDY))
      ' Processing pending window messages here lets the status published above be handled before
      ' the view is bound.
      Application.DoEvents()
    End If

    ' If the state held no ID, this binds to whatever Guid the field already has, which is
    ' Guid.Empty on first use.
    View.BindAll(_mainViewedGuid)

    If makeReadOnly Then
      View.MakeReadOnly(True)
    End If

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

  Protected Overrides Sub CloseView()
    Select Case CType(WorkItem.RootWorkItem.State("NextUnitOfWork"), String)
      Case Workitems.DoSurveyProcessing
        ' setting or overriding the value
        SetViewContext()
        ' The Guid comes from the view, through SetViewContext, and not from the earlier state
        ' value.
        WorkItem.State(Constants.surveyID) = _mainViewedGuid.ToString()
      Case Else
        WorkItem.State.Remove(Constants.surveyID)
    End Select
    MyBase.CloseView()
  End Sub

End Class
