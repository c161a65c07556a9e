' Hands the base presenter's close, change-check, validity, reset and save hooks to an injected
' Context that holds an owner. It also switches a BindingSource between the context's
' cVendorOwnerList and a FilteredList that is rebuilt on demand.
Imports System.Windows.Forms
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VMViewModule
Imports Microsoft.Practices.CompositeUI

Public Class OwnerBasePresenter(Of TView)
    Inherits VAPresenter(Of TView)

    Private _context As Context

    Protected Overrides Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        ' The CheckAndSave result goes back into e.Data so the caller learns whether closing may
        ' go ahead, and the view closes only when it is True.
        e.Data = CheckAndSave()
        If (e.Data) Then
            OnCloseView()
        End If
    End Sub

    <ServiceDependency()> _
    Public Property Context() As Context
        Get
            Return _context
        End Get
        Set(ByVal value As Context)
            _context = value
        End Set
    End Property

    Protected Overrides Function IsDataChanged() As Boolean
        Return Context.IsDataChanged()
    End Function

    Protected Overrides Function HasValidContext() As Boolean
        ' Valid only when a context was injected and it holds an owner.
        Return ((Not Context Is Nothing) AndAlso (Not Context.Owner Is Nothing))
    End Function

    Protected Overrides Sub ResetContext()
        Context.Reset()
    End Sub

    Protected Overrides Sub SaveData()
        Context.Save()
    End Sub

    Friend Sub ShowActiveRecords(ByVal bindingSource As BindingSource)
        ' Under Mono a list that becomes shorter than the position fails before the position is
        ' moved, so the first record is made current before the list changes.
        bindingSource.Position = 0
        Context.BuildFilteredList()
        ' If the source is already bound to FilteredList, resetting bindings shows the rebuilt
        ' list, and otherwise setting DataMember rebinds it.
        If (bindingSource.DataMember = "FilteredList") Then
            bindingSource.ResetBindings(False)
        Else
            bindingSource.DataMember = "FilteredList"
        End If
    End Sub

    Friend Sub ShowAllRecords(ByVal bindingSource As BindingSource)
        bindingSource.DataMember = "cVendorOwnerList"
    End Sub
    Friend Sub ShowFilteredRecords(ByVal bindingSource As BindingSource, ByVal showAll As Boolean)
        ' The choice is stored on the context before the binding switches.
        Context.ShowAll = showAll
        If showAll Then
            ShowAllRecords(bindingSource)
        Else
            ShowActiveRecords((bindingSource))
        End If
    End Sub
End Class
