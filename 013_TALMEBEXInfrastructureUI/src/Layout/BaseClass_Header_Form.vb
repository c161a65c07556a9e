Namespace Layout

    ''' <summary>
    ''' Navigator screen with a header panel across its top (pnlHeader) for a master navigator.
    ''' </summary>
    Public Class BaseClass_Header_Form
        Inherits BaseClass_Navigator_Form

        ''' <summary>
        ''' The header strip.
        ''' </summary>
        Protected Friend WithEvents pnlHeader As Panel

        Public Sub New()
            MyBase.New()
            Me.pnlHeader = New Panel()
            Me.pnlHeader.Name = "pnlHeader"
            Me.pnlHeader.Dock = DockStyle.Top
            Me.pnlHeader.Size = New Size(800, 50)
            Me.Controls.Add(Me.pnlHeader)
            Me.baseNavigatorUserControl.Location = New Point(0, 50)
        End Sub

    End Class

End Namespace
