''' <summary>
''' View contract for the vendor list, requiring only control preparation.
''' </summary>
Public Interface IVendorList

    Sub PrepareControls()

End Interface
