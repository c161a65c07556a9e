Imports System.ComponentModel

Namespace Control

    ''' <summary>
    ''' Checked list of a bound list whose items carry their own check in the property named by
    ''' CheckBoxValueMember: the checks are read from the items when the data source is set, and a
    ''' check changed by the user is written back to the item. With TriState an item holding Nothing
    ''' shows as indeterminate. While read-only the checks cannot be changed.
    ''' </summary>
    Public Class WICCheckBoxList
        Inherits CheckedListBox

        Private _checkBoxValueMember As String
        Private _readOnly As Boolean
        Private _triState As Boolean
        Private _checkBoxed As Boolean
        Private _loadingChecks As Boolean

        ''' <summary>
        ''' Name of the item property holding the item's check.
        ''' </summary>
        Public Property CheckBoxValueMember() As String
            Get
                Return _checkBoxValueMember
            End Get
            Set(ByVal value As String)
                _checkBoxValueMember = value
                LoadChecks()
            End Set
        End Property

        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
            End Set
        End Property

        Public Property TriState() As Boolean
            Get
                Return _triState
            End Get
            Set(ByVal value As Boolean)
                _triState = value
            End Set
        End Property

        Public Property CheckBoxed() As Boolean
            Get
                Return _checkBoxed
            End Get
            Set(ByVal value As Boolean)
                _checkBoxed = value
            End Set
        End Property

        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            LoadChecks()
        End Sub

        Protected Overrides Sub OnDisplayMemberChanged(ByVal e As EventArgs)
            MyBase.OnDisplayMemberChanged(e)
            LoadChecks()
        End Sub

        ''' <summary>
        ''' Shows each item's own check.
        ''' </summary>
        Private Sub LoadChecks()
            If String.IsNullOrEmpty(_checkBoxValueMember) Then
                Exit Sub
            End If
            _loadingChecks = True
            Try
                For i As Integer = 0 To Me.Items.Count - 1
                    Dim checkValue As Object = CheckProperty(Me.Items(i))?.GetValue(Me.Items(i))
                    Dim state As CheckState
                    If checkValue Is Nothing Then
                        state = If(_triState, CheckState.Indeterminate, CheckState.Unchecked)
                    Else
                        state = If(CBool(checkValue), CheckState.Checked, CheckState.Unchecked)
                    End If
                    Me.SetItemCheckState(i, state)
                Next
            Finally
                _loadingChecks = False
            End Try
        End Sub

        Private Function CheckProperty(ByVal item As Object) As PropertyDescriptor
            If item Is Nothing Then
                Return Nothing
            End If
            Return TypeDescriptor.GetProperties(item).Find(_checkBoxValueMember, True)
        End Function

        ''' <summary>
        ''' A read-only list keeps its checks; otherwise the new check goes to the item.
        ''' </summary>
        Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
            If Not _loadingChecks Then
                If _readOnly Then
                    ice.NewValue = ice.CurrentValue
                Else
                    Dim item As Object = Me.Items(ice.Index)
                    Dim prop As PropertyDescriptor = CheckProperty(item)
                    If prop IsNot Nothing AndAlso Not prop.IsReadOnly Then
                        prop.SetValue(item, ice.NewValue = CheckState.Checked)
                    End If
                End If
            End If
            MyBase.OnItemCheck(ice)
        End Sub

    End Class

End Namespace
