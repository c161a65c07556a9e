' Presenter for the risk view: it passes binding, control setup, focus, close and save steps to
' the view, and it supplies a cached investigation list and risk validation for the view to use.
Option Strict On
Option Explicit On

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Public Class RiskPresenter
    Inherits VMViewModule.VMPresenter(Of IRisk)

    ''' <summary>
    ''' Filled on the first call to InvestigationsList and never reset, so later changes to the data
    ''' service list do not show here.
    ''' </summary>
    Private _investigations As ClientList(Of cVendorInvestigation)

    Protected Overrides Sub BindView()
        View.BindAll()
    End Sub

    Protected Overrides Sub BindViewWithContext(makeReadOnly As Boolean)
        View.BindAll()
    End Sub

    Friend Function InvestigationsList() As ClientList(Of cVendorInvestigation)
        If _investigations Is Nothing Then
            _investigations = New ClientList(Of cVendorInvestigation)
            ' A new, empty investigation always comes first, ahead of the data service's
            ' investigations in their listed order.
            _investigations.Add(New cVendorInvestigation)
            For Each investigation As cVendorInvestigation In DataService.Vendor.cVendorInvestigationList
                _investigations.Add(investigation)
            Next
        End If
        Return _investigations
    End Function

    Protected Overrides Sub PrepareControls()
        View.PrepareControls()
    End Sub

    Protected Overrides Sub PrepareToClose()
        ' The base close handling runs before the view's.
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

    Protected Overrides Sub SetViewFocus()
        View.SetFocus()
    End Sub

    Friend Function Validate(ByVal risk As cVendorRisk, ByVal currentObject As cWICBusinessObject) As Boolean
        Dim validationResults As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
        Dim success As Boolean = True

        ValidateWicObject(Of cVendorRisk)(validationResults, risk, currentObject, success)

        ' The results are shown whether validation passed or failed.
        ShowValidationResults(validationResults)

        Return success
    End Function

    Protected Overrides Sub PrepareToSave()
        ' The view prepares before the base save handling runs.
        View.PrepareToSave()
        MyBase.PrepareToSave()
    End Sub
End Class
