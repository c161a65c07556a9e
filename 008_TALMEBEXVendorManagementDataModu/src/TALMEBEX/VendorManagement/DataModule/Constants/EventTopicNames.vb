' Extends the inherited infrastructure event topic names with two topics for this module;
' publishers and subscribers connect only when they use these exact strings, spaces included.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports System.Diagnostics.CodeAnalysis
Imports TALMEBEX.Infrastructure.Interface

Namespace Global.TALMEBEX.VendorManagement.DataModule.Constants
<SuppressMessage("MicrosoftDesign", "CA1004:Generic Methods Should Provide Type Parameter", Justification:="object.ShowView()works best this way.")> _
Public Class EventTopicNames
    Inherits Infrastructure.Interface.Constants.EventTopicNames
    Public Const VendorChanged As String = "VendorChanged"
    ' New Event Topic for Vendor Detail 
    Public Const PerformScreenTask As String = "Perform Screen Task"

End Class
End Namespace
