Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' Presenter of the D4 search popup: publishes the D4 record the user picked on
''' "ARFD4SearchPopUpReturn", where the screen that asked for the search takes it.
''' </summary>
Public Class ARFD4SearchPopUpPresenter
    Inherits VMPresenter(Of IARFD4SearchPopUp)

    <EventPublication("ARFD4SearchPopUpReturn", PublicationScope.Global)> _
    Public Event ARFD4Selected As EventHandler(Of EventArgs(Of cARFD4))

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        View.BindData()
    End Sub

    ''' <summary>
    ''' The popup keeps no changes of its own, so closing it never asks to save.
    ''' </summary>
    Protected Overrides ReadOnly Property IsGoingToSameUnitOfWork As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Hands the picked record to the asking screen, then closes the popup.
    ''' </summary>
    Friend Sub SelectD4(ByVal d4 As cARFD4)
        RaiseEvent ARFD4Selected(Me, New EventArgs(Of cARFD4)(d4))
        OnCloseView()
    End Sub

End Class
