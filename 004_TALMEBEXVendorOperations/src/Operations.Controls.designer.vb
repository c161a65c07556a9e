Partial Class Operations
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
#Region " Windows Form Designer generated code "

    Friend WithEvents cboTIPVendorType As Infrastructure.Control.WICComboBox

    Friend WithEvents cboScannersIDWICFoods As Infrastructure.Control.WICComboBox

    Friend WithEvents cboVendorHasScanners As Infrastructure.Control.WICComboBox

    Friend WithEvents cboBusinessState As Infrastructure.Control.WICComboBox

    Friend WithEvents grpDaysandTimes As System.Windows.Forms.GroupBox

    Friend WithEvents lblEndTime As System.Windows.Forms.Label

    Friend WithEvents lblBeginTime As System.Windows.Forms.Label

    Friend WithEvents lblDays As System.Windows.Forms.Label

    Friend WithEvents grpAutomatedClearingHouse As System.Windows.Forms.GroupBox

    Friend WithEvents cboACHDataToUse As Infrastructure.Control.WICComboBox

    Friend WithEvents txtAccountNumber As System.Windows.Forms.TextBox

    Friend WithEvents txtRoutingNumber As System.Windows.Forms.TextBox

    Friend WithEvents txtBankName As System.Windows.Forms.TextBox

    Friend WithEvents lblRoutingNumber As System.Windows.Forms.Label

    Friend WithEvents lblAccountNumber As System.Windows.Forms.Label

    Friend WithEvents lblACHDataToUse As System.Windows.Forms.Label

    Friend WithEvents lblBankName As System.Windows.Forms.Label

    Friend WithEvents txtBusinessLicenseNo As System.Windows.Forms.TextBox

    Friend WithEvents txtEBTLanes As System.Windows.Forms.TextBox

    Friend WithEvents txtFoodStampID As System.Windows.Forms.TextBox

    Friend WithEvents lblBusinessState As System.Windows.Forms.Label

    Friend WithEvents lblEBTLanes As System.Windows.Forms.Label

    Friend WithEvents lblBusinessLicenseNo As System.Windows.Forms.Label

    Friend WithEvents lblBusinessYearEnd As System.Windows.Forms.Label

    Friend WithEvents lblTIPVendorType As System.Windows.Forms.Label

    Friend WithEvents lblBusinessYearStart As System.Windows.Forms.Label

    Friend WithEvents foodStampIDLabel As System.Windows.Forms.Label

    Friend WithEvents lblScanners As System.Windows.Forms.Label

    Friend WithEvents scanWICFoodsLabel As System.Windows.Forms.Label

    Friend WithEvents dtmBusinessYearStart As Infrastructure.Control.WICDateTimePicker

    Friend WithEvents dtmBusinessYearEnd As Infrastructure.Control.WICDateTimePicker

    Friend WithEvents extBase As Infrastructure.Control.WICExtender

    Friend WithEvents bsVendorOperations As System.Windows.Forms.BindingSource

    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource

    Friend WithEvents chkSunday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkMonday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkTuesday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkWednesday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkThursday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkFriday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkSaturday As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkAllDays As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkSameEachDay As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkPrintPriceSurveys As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chkParticipatingInACHTrans As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents chk24Hours As Infrastructure.Control.ToggleCheckBox

    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

    Friend WithEvents cboForwardingInstitution As Infrastructure.Control.WICComboBox

    Friend WithEvents cboAcquiringInstitution As Infrastructure.Control.WICComboBox

    Friend WithEvents lblForwardingInstitution As System.Windows.Forms.Label

    Friend WithEvents lblAcquiringInstitution As System.Windows.Forms.Label

    Friend WithEvents dtmSundayET As System.Windows.Forms.DateTimePicker

    Friend WithEvents dtmSundayBT As System.Windows.Forms.DateTimePicker


#End Region

End Class
