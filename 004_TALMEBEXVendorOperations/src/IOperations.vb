''' <summary>
''' View contract the presenter drives: binding, read-only state, focus, cursor and closing, plus
''' the current vendor, its selected operation, and an item ID the presenter sets before saving.
''' </summary>
Public Interface IOperations

    Sub BindAllControls()
    Sub BindAfterSave()
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub PrepareToClose()
    Sub SetFocus()

#Region "Cursor"
    Sub SetCursor(ByVal theCursor As System.Windows.Forms.Cursor)
#End Region

#Region "Properties"
    ReadOnly Property CurrentOperation() As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorOperations
    ReadOnly Property CurrentVendor() As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendor
    Property CurrentItemID() As Guid

#End Region

End Interface
