Namespace Control

    ''' <summary>
    ''' Binding of a control property to a data member. An empty or null control value is written to
    ''' the data source as Nothing, so nullable and reference properties can be cleared.
    ''' </summary>
    Public Class WicBinding
        Inherits Binding

        ''' <summary>
        ''' True once the control's value was written while it changed, until the control validates.
        ''' </summary>
        Private _writtenSinceValidating As Boolean

        ''' <summary>
        ''' True when the binding writes on validation and its control reports changes of its value.
        ''' </summary>
        Private _writesOnValidation As Boolean

        ''' <summary>
        ''' The value the control was last given from the record, or last wrote to it.
        ''' </summary>
        Private _shown As Object

        ''' <summary>
        ''' The bindings of the control this binding joined, once it formatted its first value.
        ''' </summary>
        Private _bindings As ControlBindingsCollection

        ''' <summary>
        ''' Mono's handler of a binding's manager moving, and Mono's removal of a binding from a collection.
        ''' </summary>
        Private Shared ReadOnly _positionChangedHandler As Reflection.MethodInfo = _
            GetType(Binding).GetMethod("PositionChangedHandler", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _removeBinding As Reflection.MethodInfo = _
            GetType(BindingsCollection).GetMethod("Remove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String)
            MyBase.New(propertyName, dataSource, dataMember)
            Me.DataSourceNullValue = Nothing
            CurrentRecordWatch.Watch(dataSource)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
            Me.DataSourceNullValue = Nothing
            CurrentRecordWatch.Watch(dataSource)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, _
                       ByVal dataSourceUpdateMode As DataSourceUpdateMode)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode)
            Me.DataSourceNullValue = Nothing
            CurrentRecordWatch.Watch(dataSource)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, _
                       ByVal dataSourceUpdateMode As DataSourceUpdateMode, ByVal nullValue As Object, ByVal formatString As String)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode, nullValue, formatString)
            Me.DataSourceNullValue = Nothing
            CurrentRecordWatch.Watch(dataSource)
        End Sub

        ''' <summary>
        ''' A value shown as text is shown in the binding's FormatString (with its FormatInfo), as the
        ''' framework does; a nullable date or amount arrives here as its value. Mono's constructors
        ''' drop formattingEnabled, so it shows the value unformatted.
        ''' </summary>
        Protected Overrides Sub OnFormat(ByVal cevent As ConvertEventArgs)
            MyBase.OnFormat(cevent)
            If Not String.IsNullOrEmpty(Me.FormatString) AndAlso cevent.DesiredType Is GetType(String) AndAlso TypeOf cevent.Value Is IFormattable Then
                cevent.Value = DirectCast(cevent.Value, IFormattable).ToString(Me.FormatString, Me.FormatInfo)
            End If
            If Not _writesOnValidation AndAlso Me.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation AndAlso Me.Control IsNot Nothing Then
                Dim changed As Reflection.EventInfo = Me.Control.GetType().GetEvent(Me.PropertyName & "Changed")
                If changed IsNot Nothing AndAlso changed.EventHandlerType Is GetType(EventHandler) Then
                    _writesOnValidation = True
                    changed.AddEventHandler(Me.Control, New EventHandler(AddressOf OnControlValueChanged))
                End If
            End If
            If _bindings Is Nothing AndAlso Me.Control IsNot Nothing Then
                _bindings = Me.Control.DataBindings
                AddHandler _bindings.CollectionChanged, AddressOf OnControlBindingsChanged
            End If
            Shown(cevent.Value)
        End Sub

        ''' <summary>
        ''' The control's bindings changed: once this binding is no longer among them it no longer
        ''' listens to the control or writes to the record, and leaves its binding manager, as the
        ''' framework's does when it is removed. Mono's keeps both, so the bindings a screen removed
        ''' and added again (Demographics rebinds its address many times a save) were all still shown
        ''' and their handlers run, and each save took longer than the one before.
        ''' </summary>
        Private Sub OnControlBindingsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
            If _bindings(Me.PropertyName) Is Me Then Return
            RemoveHandler _bindings.CollectionChanged, AddressOf OnControlBindingsChanged
            If _writesOnValidation Then
                Me.Control.GetType().GetEvent(Me.PropertyName & "Changed").RemoveEventHandler(Me.Control, New EventHandler(AddressOf OnControlValueChanged))
            End If
            Me.DataSourceUpdateMode = DataSourceUpdateMode.Never
            RemoveHandler Me.BindingManagerBase.PositionChanged, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), Me, _positionChangedHandler), EventHandler)
            _removeBinding.Invoke(Me.BindingManagerBase.Bindings, New Object() {Me})
        End Sub

        ''' <summary>
        ''' The control shows the record's value. As the framework does for a property that reports its
        ''' changes, the value is written on validation only once the control has changed it; Mono writes
        ''' it on every validation, so a control left after its record was deleted wrote what it showed of
        ''' the next record into that record (such as its owner's account type in Operations).
        ''' </summary>
        Private Sub Shown(ByVal value As Object)
            If _writesOnValidation Then
                _shown = value
                Me.DataSourceUpdateMode = DataSourceUpdateMode.Never
            End If
        End Sub

        ''' <summary>
        ''' The control's value changed: it is written on validation unless it is still the value shown
        ''' (an empty text and Nothing being the same).
        ''' </summary>
        Private Sub OnControlValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim value As Object = CallByName(Me.Control, Me.PropertyName, CallType.Get)
            If Not Object.Equals(value, _shown) AndAlso Not (Convert.ToString(value) = "" AndAlso Convert.ToString(_shown) = "") Then
                Me.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation
            End If
        End Sub

        ''' <summary>
        ''' The control's value is about to be written to the current record. An amount shown in the
        ''' FormatString (e.g. "$1,234.50") is read back as the framework reads it (any number style, in
        ''' the FormatInfo), a "$" written in the FormatString being its currency sign in any culture.
        ''' When the write changes the record, its binding source reports the current item as changed
        ''' (see CurrentRecordWatch), as the framework's binding source does for records that do not
        ''' report their own changes (Mono's does not), so the screens validate what was entered.
        ''' </summary>
        Protected Overrides Sub OnParse(ByVal cevent As ConvertEventArgs)
            Shown(cevent.Value)
            MyBase.OnParse(cevent)
            If Not String.IsNullOrEmpty(Me.FormatString) AndAlso TypeOf cevent.Value Is String _
                AndAlso (cevent.DesiredType Is GetType(Decimal) OrElse cevent.DesiredType Is GetType(Nullable(Of Decimal))) Then
                Dim numbers As Globalization.NumberFormatInfo = DirectCast(Globalization.NumberFormatInfo.GetInstance(Me.FormatInfo).Clone(), Globalization.NumberFormatInfo)
                If Me.FormatString.Contains("$") Then
                    numbers.CurrencySymbol = "$"
                End If
                Dim amount As Decimal
                If Decimal.TryParse(DirectCast(cevent.Value, String), Globalization.NumberStyles.Any, numbers, amount) Then
                    cevent.Value = amount
                End If
            End If
            Dim source As BindingSource = TryCast(Me.DataSource, BindingSource)
            If source Is Nothing OrElse Me.BindingManagerBase Is Nothing OrElse Me.BindingManagerBase.Count = 0 Then Return
            Dim item As Object = Me.BindingManagerBase.Current
            Dim member As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(item).Find(Me.BindingMemberInfo.BindingField, True)
            If member Is Nothing OrElse member.IsReadOnly Then Return
            Dim before As Object = member.GetValue(item)
            Dim written As EventHandler = Nothing
            Dim watch As CurrentRecordWatch = CurrentRecordWatch.Watch(source)
            If Me.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged AndAlso Me.Control IsNot Nothing AndAlso Not _writtenSinceValidating Then
                _writtenSinceValidating = True
                AddHandler Me.Control.Validating, AddressOf OnControlValidating
            End If
            watch.Writing = Me
            written = Sub(sender As Object, e As EventArgs)
                          member.RemoveValueChanged(item, written)
                          watch.Writing = Nothing
                          If Not Object.Equals(before, member.GetValue(item)) Then
                              watch.Report(Me)
                          End If
                      End Sub
            member.AddValueChanged(item, written)
        End Sub

        ''' <summary>
        ''' The control validates after its value was written while it changed (OnPropertyChanged): the
        ''' framework writes the value once more then, and that write shows the record again in every
        ''' control bound to the source, this one included, even when the value stays the same; Mono
        ''' does not write it again. So what a screen set in the record itself when the control was left
        ''' (as a Leave handler does) is shown before the next control is left.
        ''' </summary>
        Private Sub OnControlValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            RemoveHandler DirectCast(sender, System.Windows.Forms.Control).Validating, AddressOf OnControlValidating
            _writtenSinceValidating = False
            Dim watch As CurrentRecordWatch = CurrentRecordWatch.Watch(Me.DataSource)
            If watch IsNot Nothing AndAlso Me.IsBinding AndAlso Me.BindingManagerBase.Count > 0 Then
                watch.Report(Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Reports the current record of the binding source as changed (ListChanged ItemChanged and
        ''' CurrentItemChanged, as the framework's ResetCurrentItem does), so the screen checks it.
        ''' </summary>
        Friend Shared Sub ReportCurrentItem(ByVal source As BindingSource)
            CurrentRecordWatch.Watch(source).Report(Nothing)
        End Sub

        ''' <summary>
        ''' Does for a binding source what the framework's binding source does and Mono's does not: a
        ''' change of its current record, reported by the record (PropertyChanged) or written by a
        ''' binding, is shown by every control bound to the source (except the binding writing) and
        ''' reported as ListChanged ItemChanged and CurrentItemChanged.
        ''' </summary>
        Private Class CurrentRecordWatch

            Private Shared ReadOnly _watches As New System.Runtime.CompilerServices.ConditionalWeakTable(Of BindingSource, CurrentRecordWatch)
            Private Shared ReadOnly _onCurrentItemChanged As Reflection.MethodInfo = _
                GetType(BindingSource).GetMethod("OnCurrentItemChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

            Private ReadOnly _source As BindingSource
            Private _record As System.ComponentModel.INotifyPropertyChanged
            Private _reporting As Boolean
            Private _changedWhileReporting As Boolean

            ''' <summary>
            ''' The binding whose value is being written to the record, if any.
            ''' </summary>
            Public Writing As Binding

            ''' <summary>
            ''' The watch of the data source when it is a binding source (one per source), else Nothing.
            ''' </summary>
            Public Shared Function Watch(ByVal dataSource As Object) As CurrentRecordWatch
                Dim source As BindingSource = TryCast(dataSource, BindingSource)
                If source Is Nothing Then Return Nothing
                Return _watches.GetValue(source, Function(s) New CurrentRecordWatch(s))
            End Function

            Private Sub New(ByVal source As BindingSource)
                _source = source
                NavigatorUserControl.HandleListChangesFirst(source)
                AddHandler source.CurrentChanged, AddressOf OnCurrentChanged
                OnCurrentChanged(source, EventArgs.Empty)
            End Sub

            Private Sub OnCurrentChanged(ByVal sender As Object, ByVal e As EventArgs)
                If _record IsNot Nothing Then
                    RemoveHandler _record.PropertyChanged, AddressOf OnRecordChanged
                    _record = Nothing
                End If
                If _source.Position >= 0 AndAlso _source.Position < _source.Count Then
                    _record = TryCast(_source.Current, System.ComponentModel.INotifyPropertyChanged)
                End If
                If _record IsNot Nothing Then
                    AddHandler _record.PropertyChanged, AddressOf OnRecordChanged
                End If
            End Sub

            Private Sub OnRecordChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
                Report(Writing)
            End Sub

            ''' <summary>
            ''' Reports the current record as changed. A change made while reporting (by a handler of
            ''' the report, or of a control it shows the record in) is reported again once it is done,
            ''' as the framework reports each change, so the screen checks the record as it stands.
            ''' </summary>
            Public Sub Report(ByVal writing As Binding)
                If _reporting Then
                    _changedWhileReporting = True
                    Return
                End If
                _reporting = True
                Try
                    Do
                        _changedWhileReporting = False
                        _source.ResetCurrentItem()
                        For Each binding As Binding In _source.CurrencyManager.Bindings
                            If binding IsNot writing Then
                                binding.ReadValue()
                            End If
                        Next
                        _onCurrentItemChanged.Invoke(_source, New Object() {EventArgs.Empty})
                    Loop While _changedWhileReporting
                Finally
                    _reporting = False
                End Try
            End Sub

        End Class

    End Class

End Namespace
