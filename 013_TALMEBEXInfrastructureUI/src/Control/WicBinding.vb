Namespace Control

    ''' <summary>
    ''' Binding of a control property to a data member. An empty or null control value is written to
    ''' the data source as Nothing, so nullable and reference properties can be cleared.
    ''' </summary>
    Public Class WicBinding
        Inherits Binding

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String)
            MyBase.New(propertyName, dataSource, dataMember)
            Me.DataSourceNullValue = Nothing
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
            Me.DataSourceNullValue = Nothing
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, _
                       ByVal dataSourceUpdateMode As DataSourceUpdateMode)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode)
            Me.DataSourceNullValue = Nothing
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, _
                       ByVal dataSourceUpdateMode As DataSourceUpdateMode, ByVal nullValue As Object, ByVal formatString As String)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode, nullValue, formatString)
            Me.DataSourceNullValue = Nothing
        End Sub

        ''' <summary>
        ''' The control's value is about to be written to the current record. When the write changes
        ''' the record, its binding source reports the current item as changed (ListChanged
        ''' ItemChanged), as the framework's binding source does for records that do not report their
        ''' own changes (Mono's does not), so the screens validate what was entered.
        ''' </summary>
        Protected Overrides Sub OnParse(ByVal cevent As ConvertEventArgs)
            MyBase.OnParse(cevent)
            Dim source As BindingSource = TryCast(Me.DataSource, BindingSource)
            If source Is Nothing OrElse Me.BindingManagerBase Is Nothing OrElse Me.BindingManagerBase.Count = 0 Then Return
            Dim item As Object = Me.BindingManagerBase.Current
            Dim member As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(item).Find(Me.BindingMemberInfo.BindingField, True)
            If member Is Nothing OrElse member.IsReadOnly Then Return
            Dim before As Object = member.GetValue(item)
            Dim written As EventHandler = Nothing
            written = Sub(sender As Object, e As EventArgs)
                          member.RemoveValueChanged(item, written)
                          If Not Object.Equals(before, member.GetValue(item)) Then
                              source.ResetCurrentItem()
                          End If
                      End Sub
            member.AddValueChanged(item, written)
        End Sub

    End Class

End Namespace
