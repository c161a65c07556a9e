Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface

Namespace Layout

    ''' <summary>
    ''' Screen of a list of records browsed with a record navigator (baseNavigatorUserControl).
    ''' The screen opens in browse mode. Edit and Add put it in edit mode and turn on validation of
    ''' item changes (_enableValidate); moving to another record and deleting return it to browse
    ''' mode. The navigator gets the screen's rights when SetSecurity runs.
    ''' </summary>
    Public Class BaseClass_Navigator_Form
        Inherits BaseClass_Form

        ''' <summary>
        ''' The screen's record navigator.
        ''' </summary>
        Protected Friend WithEvents baseNavigatorUserControl As NavigatorUserControl

        ''' <summary>
        ''' True while item changes are to be validated. Set by Edit and Add, cleared by a move or a
        ''' delete; a screen clears it while it binds or filters its data.
        ''' </summary>
        Protected _enableValidate As Boolean

        ''' <summary>
        ''' The user's view and update permission levels, for screens that look them up.
        ''' </summary>
        Protected _viewLevel As Level
        Protected _updateLevel As Level

        Public Sub New()
            MyBase.New()
            Me.baseNavigatorUserControl = New NavigatorUserControl()
            Me.baseNavigatorUserControl.Name = "baseNavigatorUserControl"
            Me.baseNavigatorUserControl.Location = New Point(0, 0)
            Me.baseNavigatorUserControl.Size = New Size(800, 25)
            Me.Controls.Add(Me.baseNavigatorUserControl)
        End Sub

        ''' <summary>
        ''' The screen's record navigator.
        ''' </summary>
        Public ReadOnly Property NavigatorControl() As NavigatorUserControl
            Get
                Return Me.baseNavigatorUserControl
            End Get
        End Property

        ''' <summary>
        ''' Whether the navigator's date (pen) button is shown.
        ''' </summary>
        Public Property PenVisible() As Boolean
            Get
                Return Me.baseNavigatorUserControl.PenVisible
            End Get
            Set(ByVal value As Boolean)
                Me.baseNavigatorUserControl.PenVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Gives the navigator the rights, then lets the screen adjust them (OverrideSecurity).
        ''' </summary>
        Protected Overrides Sub SetSecurity()
            MyBase.SetSecurity()
            Me.NavigatorControl.SetSecurity(_canAdd, _canEdit, _canDelete)
            OverrideSecurity()
        End Sub

        ''' <summary>
        ''' Called at the end of SetSecurity, and after a delete, once the navigator has given the
        ''' rights again for the record that becomes current.
        ''' </summary>
        Protected Overridable Sub OverrideSecurity()
        End Sub

        ''' <summary>
        ''' Shows the navigator's First and Last buttons.
        ''' </summary>
        Protected Sub SetNavigatorMoveFirstLast()
            Me.NavigatorControl.ShowMoveFirstLast()
        End Sub

        ''' <summary>
        ''' Edit was clicked: the screen goes into edit mode. Overrides call the base first.
        ''' </summary>
        Protected Overridable Sub OnEditItemClick()
            _enableValidate = True
            MakeReadOnly(False)
        End Sub

        ''' <summary>
        ''' Delete was clicked. Returns True when the record was removed, and the screen then
        ''' returns to browse mode. The base removes the current record without asking.
        ''' </summary>
        Protected Overridable Function DeleteItem() As Boolean
            Dim records As BindingSource = Me.NavigatorControl.BindingSource
            If records Is Nothing OrElse records.Current Is Nothing Then
                Return False
            End If
            records.RemoveCurrent()
            Return True
        End Function

        ''' <summary>
        ''' Add was clicked, before the record is added. Returns True to cancel the add.
        ''' </summary>
        Protected Overridable Function OnAddingNew() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Next was clicked: moves to the next record, in browse mode. Browse mode comes first, so
        ''' what the screen sets up for the record it moves to stays.
        ''' </summary>
        Protected Overridable Sub OnMoveNextItemClick()
            _enableValidate = False
            MakeReadOnly(True)
            Me.NavigatorControl.OnMoveNextItemClick()
        End Sub

        ''' <summary>
        ''' Previous was clicked: moves to the previous record, in browse mode (set first, as for Next).
        ''' </summary>
        Protected Overridable Sub OnMovePreviousItemClick()
            _enableValidate = False
            MakeReadOnly(True)
            Me.NavigatorControl.OnMovePreviousItemClick()
        End Sub

#Region "Navigator events"

        Private Sub OnNavigatorEditItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.EditItemClick
            OnEditItemClick()
        End Sub

        Private Sub OnNavigatorDeleteItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.DeleteItemClick
            If DeleteItem() Then
                Me.NavigatorControl.ResetCurrent()
                OverrideSecurity()
                _enableValidate = False
                MakeReadOnly(True)
            End If
        End Sub

        Private Sub OnNavigatorAddingNew(ByVal sender As Object, ByVal e As EventArgs(Of Boolean)) Handles baseNavigatorUserControl.AddingNew
            If OnAddingNew() Then
                e.Data = True
            End If
        End Sub

        Private Sub OnNavigatorAddNewItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.AddNewItemClick
            _enableValidate = True
            MakeReadOnly(False)
        End Sub

        Private Sub OnNavigatorMoveNextItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.MoveNextItemClick
            OnMoveNextItemClick()
        End Sub

        Private Sub OnNavigatorMovePreviousItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.MovePreviousItemClick
            OnMovePreviousItemClick()
        End Sub

        Private Sub OnNavigatorSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.cboNavigatorSelectedIndexChanged
            _enableValidate = False
            MakeReadOnly(True)
            Me.NavigatorControl.OnCboNavigatorSelectedIndexChanged()
        End Sub

#End Region

    End Class

End Namespace
