''' <summary>
''' The chooser shown in "ModalWindows" when a ZIP code has several cities, counties or states:
''' a list to pick one from. OK (or a double click) keeps the selected item as Choice; Cancel or
''' closing the window leaves Choice Nothing.
''' </summary>
Public Class PopupChooser

    Private _choice As Object

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' A Form must have TopLevel False before another control can host it as a child.
        Me.TopLevel = False

    End Sub

    ''' <summary>
    ''' The picked item, or Nothing when the chooser was left without a pick.
    ''' </summary>
    Public ReadOnly Property Choice() As Object
        Get
            Return _choice
        End Get
    End Property

    ''' <summary>
    ''' Fills the list with the candidates, each shown by its displayMember property; the first one
    ''' is selected.
    ''' </summary>
    Public Sub SetChoices(ByVal choices As IList, ByVal displayMember As String)
        lstChoices.DisplayMember = displayMember
        lstChoices.DataSource = choices
        If lstChoices.Items.Count > 0 Then
            lstChoices.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, lstChoices.DoubleClick
        _choice = lstChoices.SelectedItem
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        _choice = Nothing
        Me.Close()
    End Sub

End Class
