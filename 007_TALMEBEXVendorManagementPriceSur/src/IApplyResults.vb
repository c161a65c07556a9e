''' <summary>
''' Declares members for closing, focus, read-only mode, preparing controls and binding; one BindAll
''' overload takes a nullable Guid.
''' </summary>
Public Interface IApplyResults

    Sub PrepareToClose()

    Sub SetFocus()

    Sub MakeReadOnly(ByVal value As Boolean)

    Function CurrentMainViewedGuid() As System.Guid

    Sub BindAll()

    Sub BindAll(ByVal mainViewedGuid As Nullable(Of System.Guid))

    Sub PrepareControls()

End Interface
