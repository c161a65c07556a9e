' Declares the designer-side state of a navigator form that implements IOperations: a presenter
' reference, an operation identifier, a data-binding flag and the form's controls. The controls
' include a pair of date-time pickers for each weekday, combo boxes, toggle check boxes, labels
' and a text box. Every control field is declared WithEvents, so Handles clauses can attach event
' handlers to whatever control is assigned to it. Dispose releases the designer's component
' container and then hands off to the base form.
Imports TALMEBEX.Infrastructure.BLL
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Common
Imports System.ComponentModel
Imports VM.ViewModule
Imports VM.DataModule
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Integration
Imports Microsoft.Practices.EnterpriseLibrary.Validation


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<SmartParts.SmartPartAttribute()> _
Partial Public Class Operations
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IOperations

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Properties"

    ''' <summary>
    ''' Typed to the concrete OperationsPresenter rather than to an interface.
    ''' </summary>
    Private _presenter As OperationsPresenter

#End Region

    ''' <summary>
    ''' The pickers come in BT/ET pairs, one pair for each day from Monday to Saturday, which makes
    ''' twelve pickers; no Sunday pair is declared.
    ''' </summary>
    Friend WithEvents dtmMondayET As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmMondayBT As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmTuesdayET As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmTuesdayBT As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmSaturdayET As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmSaturdayBT As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmFridayET As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmFridayBT As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmThursdayET As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmThursdayBT As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmWednesdayET As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmWednesdayBT As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' The toggle check boxes and combo boxes come from TALMEBEX.Infrastructure.Control rather than
    ''' from the standard Windows Forms controls.
    ''' </summary>
    Friend WithEvents chkVersion4 As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents cboTimeZone As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblTimeZone As System.Windows.Forms.Label
    Friend WithEvents cboECRSystem As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAccountType As System.Windows.Forms.Label
    Friend WithEvents cboAccountType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblInAch As System.Windows.Forms.Label
    Friend WithEvents lblAPLType As System.Windows.Forms.Label
    Friend WithEvents cboAPLType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents grpOnlineOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkDelivery As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents chkCashier As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents chkInternet As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents chkInstoreCurb As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents cboFoodDelivery As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblFoodDelivery As System.Windows.Forms.Label
    Friend WithEvents lblRetailCategory As System.Windows.Forms.Label
    Friend WithEvents cboRetailCategory As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents chkMobile As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents chkOnline As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents lblContractor As System.Windows.Forms.Label
    Friend WithEvents txtContractor As System.Windows.Forms.TextBox

    ''' <summary>
    ''' As a Guid, this field holds Guid.Empty until something assigns it.
    ''' </summary>
    Private _operationID As Guid

    ''' <summary>
    ''' Databind contorls
    ''' </summary>
    ''' <remarks></remarks>
    Private _dataBind As Boolean

    ''' <summary>
    ''' The attribute lets the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on the explicit disposing path, not from a
        ' finalizer. The null check covers a form whose designer never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on both paths and only after this form's own components, so the base form's
        ' cleanup always runs.
        MyBase.Dispose(disposing)
    End Sub

End Class
