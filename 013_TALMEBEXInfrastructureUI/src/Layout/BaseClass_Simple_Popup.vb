Namespace Layout

    ''' <summary>
    ''' Base of the popups, shown in the "ModalWindows" workspace: the audit labels of the current
    ''' record and a status label for the first error.
    ''' </summary>
    Public Class BaseClass_Simple_Popup
        Inherits Form

        Protected Friend WithEvents lblModifiedDate As Label
        Protected Friend WithEvents lblModifiedUser As Label
        ''' <summary>
        ''' Status line of the popup.
        ''' </summary>
        Protected Friend WithEvents lblBaseStatus As Label

        Public Sub New()
            Me.lblModifiedUser = BaseClass_Form.NewAuditLabel("lblModifiedUser", New Point(200, 420))
            Me.lblModifiedDate = BaseClass_Form.NewAuditLabel("lblModifiedDate", New Point(600, 420))
            Me.lblBaseStatus = New Label()
            Me.lblBaseStatus.Name = "lblBaseStatus"
            Me.lblBaseStatus.Dock = DockStyle.Bottom
            Me.lblBaseStatus.ForeColor = Color.Red
            Me.lblBaseStatus.UseMnemonic = False
            Me.Controls.Add(Me.lblModifiedUser)
            Me.Controls.Add(Me.lblModifiedDate)
            Me.Controls.Add(Me.lblBaseStatus)
        End Sub

        ''' <summary>
        ''' The labels are fitted to their text before the popup loads (see
        ''' BaseClass_Form.FitLabels).
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            BaseClass_Form.FitLabels(Me.Controls)
            MyBase.OnLoad(e)
        End Sub

    End Class

End Namespace
