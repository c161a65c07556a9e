Imports TALMEBEX.Infrastructure.Control

Namespace Layout

    ''' <summary>
    ''' Master-detail screen: the master records are browsed with bngPrimary in the header, the
    ''' detail records with the screen's record navigator (NavigatorControl) below it.
    ''' </summary>
    Public Class BaseClass_HeaderNavigator_Form
        Inherits BaseClass_Header_Form

        ''' <summary>
        ''' The master navigator, in the header panel.
        ''' </summary>
        Protected Friend WithEvents bngPrimary As NavigatorUserControl

        Private _disposeCalled As Boolean

        Public Sub New()
            MyBase.New()
            Me.bngPrimary = New NavigatorUserControl()
            Me.bngPrimary.Name = "bngPrimary"
            Me.bngPrimary.Dock = DockStyle.Top
            Me.pnlHeader.Controls.Add(Me.bngPrimary)
        End Sub

        ''' <summary>
        ''' Disposes the screen. A screen that hooked something up releases it in an override and
        ''' calls the base; disposal through IDisposable or Dispose(Boolean) runs the override too.
        ''' </summary>
        Public Overridable Overloads Sub Dispose()
            If Not _disposeCalled Then
                _disposeCalled = True
                MyBase.Dispose()
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Not _disposeCalled Then
                Me.Dispose()
                Exit Sub
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
