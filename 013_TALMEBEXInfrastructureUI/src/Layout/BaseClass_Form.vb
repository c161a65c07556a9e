Namespace Layout

    ''' <summary>
    ''' Base of the screens. A screen is hosted as a child form in a workspace. It has an off-screen
    ''' focus sink (txtFocus), the audit labels of the current record, the user's rights on it
    ''' (_canAdd, _canEdit, _canDelete, filled by a SetSecurity override before it calls the base)
    ''' and a read-only (browse) mode.
    ''' </summary>
    Public Class BaseClass_Form
        Inherits Form

        ''' <summary>
        ''' Off-screen text box. Moving the focus here ends the current edit, so the bindings of the
        ''' control left are written (unless their update mode is Never).
        ''' </summary>
        Protected Friend WithEvents txtFocus As TextBox
        ''' <summary>
        ''' Audit labels: when and by whom the current record was last changed.
        ''' </summary>
        Protected Friend WithEvents lblmodifiedDate As Label
        Protected Friend WithEvents lblModifiedUser As Label

        Protected _canAdd As Boolean
        Protected _canEdit As Boolean
        Protected _canDelete As Boolean

        Private _viewName As String
        Private _headerText As String
        Private _showDeferred As Boolean

        Shared Sub New()
            Application.AddMessageFilter(New FocusOnClick())
        End Sub

        Public Sub New()
            Me.txtFocus = New TextBox()
            Me.txtFocus.Name = "txtFocus"
            Me.txtFocus.Location = New Point(-20, 0)
            Me.txtFocus.Size = New Size(20, 20)
            Me.txtFocus.TabIndex = 0
            Me.lblModifiedUser = NewAuditLabel("lblModifiedUser", New Point(479, 478))
            Me.lblmodifiedDate = NewAuditLabel("lblmodifiedDate", New Point(703, 478))
            Me.ClientSize = New Size(800, 500)
            Me.Controls.Add(Me.txtFocus)
            Me.Controls.Add(Me.lblModifiedUser)
            Me.Controls.Add(Me.lblmodifiedDate)
        End Sub

        ''' <summary>
        ''' A control of a screen or popup that is clicked has the focus before it hears of the click,
        ''' as the framework's controls take it on a mouse-down. Mono's make the control clicked the
        ''' active one, but give it the focus only while the program's window still holds it: not
        ''' after a message box, nor after a grid's editing box, which had it, was hidden as the grid
        ''' was left. The control then took no keys and a combo wrote no pick. When the control left
        ''' refuses to be left (its validation is cancelled), the click is not passed on, as Mono's
        ''' own mouse-down then passes on none.
        ''' </summary>
        Private Class FocusOnClick
            Implements IMessageFilter

            Private Const WM_LBUTTONDOWN As Integer = &H201

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                If m.Msg <> WM_LBUTTONDOWN Then
                    Return False
                End If
                Dim clicked As System.Windows.Forms.Control = System.Windows.Forms.Control.FromHandle(m.HWnd)
                If clicked Is Nothing OrElse clicked.Focused OrElse Not clicked.CanSelect _
                    OrElse Not (TypeOf clicked.FindForm() Is BaseClass_Form OrElse TypeOf clicked.FindForm() Is BaseClass_Simple_Popup) Then
                    Return False
                End If
                clicked.Focus()
                Dim container As IContainerControl = clicked.GetContainerControl()
                Return container IsNot Nothing AndAlso container.ActiveControl IsNot clicked
            End Function
        End Class

        Friend Shared Function NewAuditLabel(ByVal name As String, ByVal location As Point) As Label
            Dim label As New Label()
            label.Name = name
            label.AutoSize = False
            label.Location = location
            label.Size = New Size(90, 13)
            label.UseMnemonic = False
            Return label
        End Function

        ''' <summary>
        ''' The security unit of the screen (the unit name of the navigation node that opened it).
        ''' </summary>
        Public Property ViewName() As String
            Get
                Return _viewName
            End Get
            Set(ByVal value As String)
                _viewName = value
            End Set
        End Property

        ''' <summary>
        ''' The screen's title.
        ''' </summary>
        Public Property HeaderText() As String
            Get
                Return _headerText
            End Get
            Set(ByVal value As String)
                _headerText = value
            End Set
        End Property

        ''' <summary>
        ''' Applies the rights in _canAdd, _canEdit and _canDelete. Runs when the screen is first
        ''' shown, after the host has set ViewName; overrides fill the rights and then call the base.
        ''' </summary>
        Protected Overridable Sub SetSecurity()
        End Sub

        ''' <summary>
        ''' Sets the screen's input controls read-only (value True) or editable: text boxes, the WIC
        ''' combos, check boxes, date pickers and check lists, and grids, in all containers. The focus
        ''' sink, labels, buttons and navigators are left as they are.
        ''' </summary>
        Protected Overridable Sub MakeReadOnly(ByVal value As Boolean)
            MakeReadOnly(Me.Controls, value)
        End Sub

        Private Sub MakeReadOnly(ByVal controls As System.Windows.Forms.Control.ControlCollection, ByVal value As Boolean)
            For Each ctl As System.Windows.Forms.Control In controls
                If ctl Is Me.txtFocus OrElse TypeOf ctl Is Label OrElse TypeOf ctl Is Button _
                   OrElse TypeOf ctl Is Control.NavigatorUserControl Then
                    Continue For
                End If
                If TypeOf ctl Is TextBoxBase Then
                    DirectCast(ctl, TextBoxBase).ReadOnly = value
                ElseIf TypeOf ctl Is Control.WICComboBox Then
                    DirectCast(ctl, Control.WICComboBox).ReadOnly = value
                ElseIf TypeOf ctl Is Control.ToggleCheckBox Then
                    DirectCast(ctl, Control.ToggleCheckBox).ReadOnly = value
                ElseIf TypeOf ctl Is Control.WICDateTimePicker Then
                    DirectCast(ctl, Control.WICDateTimePicker).ReadOnly = value
                ElseIf TypeOf ctl Is Control.WICCheckBoxList Then
                    DirectCast(ctl, Control.WICCheckBoxList).ReadOnly = value
                ElseIf TypeOf ctl Is DataGridView Then
                    DirectCast(ctl, DataGridView).ReadOnly = value
                ElseIf TypeOf ctl Is ComboBox OrElse TypeOf ctl Is CheckBox OrElse TypeOf ctl Is RadioButton _
                       OrElse TypeOf ctl Is DateTimePicker OrElse TypeOf ctl Is ListBox Then
                    ctl.Enabled = Not value
                Else
                    MakeReadOnly(ctl.Controls, value)
                    Continue For
                End If
                ctl.TabStop = Not value
            Next
        End Sub

        ''' <summary>
        ''' The first showing of a screen hosted in a control waits until the code that showed it
        ''' has returned, because that code sets ViewName right after showing it; Load, Shown and
        ''' SetSecurity then see ViewName.
        ''' </summary>
        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            If value AndAlso Not _showDeferred AndAlso Not Me.TopLevel AndAlso Me.Parent IsNot Nothing AndAlso Me.Parent.IsHandleCreated Then
                _showDeferred = True
                Me.Parent.BeginInvoke(New MethodInvoker(AddressOf ShowDeferred))
                Exit Sub
            End If
            MyBase.SetVisibleCore(value)
        End Sub

        Private Sub ShowDeferred()
            If Not Me.IsDisposed Then
                Me.Visible = True
            End If
        End Sub

        ''' <summary>
        ''' The rights are applied before the Shown event, so overrides of OnShown see them after
        ''' calling the base.
        ''' </summary>
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            SetSecurity()
            MyBase.OnShown(e)
        End Sub

        ''' <summary>
        ''' The labels are fitted to their text (FitLabels) before the screen loads.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            FitLabels(Me.Controls)
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' Fits each label that does not size itself (AutoSize False), in all containers, to its
        ''' text in Mono's font, which is larger than the one the designers measured with: a label
        ''' shorter than a line of text in its font grows to that height (Mono draws nothing in it, as
        ''' in the designers' 13 px labels), and a one-line label too narrow for its text grows to its
        ''' width, keeping its right edge or centre when its text is aligned there (Mono wraps the
        ''' rest of the text out of sight). The framework shows the whole text in such labels.
        ''' </summary>
        Friend Shared Sub FitLabels(ByVal controls As System.Windows.Forms.Control.ControlCollection)
            For Each ctl As System.Windows.Forms.Control In controls
                Dim label As Label = TryCast(ctl, Label)
                If label IsNot Nothing AndAlso Not label.AutoSize Then
                    Dim lineHeight As Integer = TextRenderer.MeasureText("X", label.Font).Height
                    If label.Height < lineHeight Then
                        label.Height = lineHeight
                    End If
                    Dim grow As Integer = label.PreferredWidth - label.Width
                    If grow > 0 AndAlso label.Dock = DockStyle.None AndAlso label.Height < 2 * lineHeight AndAlso Not label.Text.Contains(vbLf) Then
                        Select Case label.TextAlign
                            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                                label.Left -= grow
                            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                                label.Left -= grow \ 2
                        End Select
                        label.Width += grow
                    End If
                End If
                FitLabels(ctl.Controls)
            Next
        End Sub

    End Class

End Namespace
