Imports System.ComponentModel
Imports System.Reflection

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' The list type of the business layer: a List(Of T) that can also be sorted and searched by the
    ''' names of its items' public properties (inherited ones included).
    ''' </summary>
    <Serializable()> _
    Public Class ClientList(Of T)
        Inherits List(Of T)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies the items, so the list never shares storage with the collection it was made from.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of T))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Sorts this list in place by the named property. The sort is stable: items with equal keys
        ''' keep their order. Nothing sorts before any value. An Integer direction of 0 is ascending
        ''' and 1 descending, the values of ListSortDirection.
        ''' </summary>
        Public Sub SortList(ByVal propertyName As String, Optional ByVal direction As ListSortDirection = ListSortDirection.Ascending)
            Dim keyed = Me.Select(Function(item) New With {.Item = item, .Key = PropertyReader.ReadValue(item, propertyName)}).ToList()
            Dim ordered As IEnumerable(Of T)
            If direction = ListSortDirection.Descending Then
                ordered = keyed.OrderByDescending(Function(entry) entry.Key, KeyComparer.Instance).Select(Function(entry) entry.Item)
            Else
                ordered = keyed.OrderBy(Function(entry) entry.Key, KeyComparer.Instance).Select(Function(entry) entry.Item)
            End If
            Dim sorted As List(Of T) = ordered.ToList()
            Me.Clear()
            Me.AddRange(sorted)
        End Sub

        ''' <summary>
        ''' Clears result, then adds every item whose properties equal all the criteria (key =
        ''' property name, value = the value wanted), in the order of this list.
        ''' </summary>
        Public Sub FindIntheList(ByVal criteria As Hashtable, ByVal result As ClientList(Of T))
            result.Clear()
            result.AddRange(Me.Where(Function(item) Matches(item, criteria)))
        End Sub

        ''' <summary>
        ''' Returns a new list of every item whose properties equal all the criteria.
        ''' </summary>
        Public Function FindIntheList(ByVal criteria As Hashtable) As ClientList(Of T)
            Dim result As New ClientList(Of T)
            FindIntheList(criteria, result)
            Return result
        End Function

        ''' <summary>
        ''' Returns the first item whose properties equal all the criteria, or Nothing.
        ''' </summary>
        Public Function FindFirstInTheList(ByVal criteria As Hashtable) As T
            For Each item As T In Me
                If Matches(item, criteria) Then Return item
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Sets result to the first item whose properties equal all the criteria. With no match,
        ''' result keeps the value the caller gave it.
        ''' </summary>
        Public Sub FindFirstInTheList(ByVal criteria As Hashtable, ByRef result As T)
            For Each item As T In Me
                If Matches(item, criteria) Then
                    result = item
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns the first item whose named property equals value, or Nothing.
        ''' </summary>
        Public Function FindFirstInTheList(ByVal propertyName As String, ByVal value As Object) As T
            Dim criteria As New Hashtable
            criteria.Add(propertyName, value)
            Return FindFirstInTheList(criteria)
        End Function

        ''' <summary>
        ''' True when every criterion names a property of the item whose value equals the one given.
        ''' Strings are compared without their padding, since stored codes are padded to the column width.
        ''' </summary>
        Private Shared Function Matches(ByVal item As T, ByVal criteria As Hashtable) As Boolean
            If item Is Nothing Then Return False
            For Each criterion As DictionaryEntry In criteria
                Dim propertyName As String = CStr(criterion.Key)
                If PropertyReader.Find(item.GetType(), propertyName) Is Nothing Then Return False
                If Not PropertyReader.ValuesEqual(PropertyReader.ReadValue(item, propertyName), criterion.Value, True) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Orders sort keys: Nothing first, then by the values' own comparison.
        ''' </summary>
        Private Class KeyComparer
            Implements IComparer(Of Object)

            Public Shared ReadOnly Instance As New KeyComparer

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
                If x Is Nothing AndAlso y Is Nothing Then Return 0
                If x Is Nothing Then Return -1
                If y Is Nothing Then Return 1
                If x.GetType() IsNot y.GetType() AndAlso TypeOf x Is IConvertible AndAlso TypeOf y Is IConvertible Then
                    Try
                        y = Convert.ChangeType(y, x.GetType())
                    Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                        Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCulture)
                    End Try
                End If
                Return Comparer.Default.Compare(x, y)
            End Function
        End Class

    End Class

    ''' <summary>
    ''' Reads public instance properties by name (case as VB sees it: ignored), the most derived
    ''' declaration winning when a property is shadowed.
    ''' </summary>
    Friend NotInheritable Class PropertyReader

        Private Shared ReadOnly _cache As New Dictionary(Of String, PropertyInfo)

        Private Sub New()
        End Sub

        Public Shared Function Find(ByVal type As Type, ByVal propertyName As String) As PropertyInfo
            If String.IsNullOrEmpty(propertyName) Then Return Nothing
            Dim cacheKey As String = type.AssemblyQualifiedName & "|" & propertyName.ToUpperInvariant()
            SyncLock _cache
                Dim found As PropertyInfo = Nothing
                If _cache.TryGetValue(cacheKey, found) Then Return found
            End SyncLock

            Dim result As PropertyInfo = Nothing
            Dim current As Type = type
            While current IsNot Nothing AndAlso result Is Nothing
                result = current.GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) _
                    .FirstOrDefault(Function(p) p.CanRead AndAlso p.GetIndexParameters().Length = 0 AndAlso String.Equals(p.Name, propertyName, StringComparison.OrdinalIgnoreCase))
                current = current.BaseType
            End While

            SyncLock _cache
                _cache(cacheKey) = result
            End SyncLock
            Return result
        End Function

        ''' <summary>
        ''' The value of the named property, or Nothing when the item has no such property.
        ''' </summary>
        Public Shared Function ReadValue(ByVal item As Object, ByVal propertyName As String) As Object
            If item Is Nothing Then Return Nothing
            Dim info As PropertyInfo = Find(item.GetType(), propertyName)
            If info Is Nothing Then Return Nothing
            Return info.GetValue(item, Nothing)
        End Function

        ''' <summary>
        ''' Equality of two property values. Nothing and an empty string are the same; values of
        ''' different types are compared after converting the second to the type of the first.
        ''' With ignorePadding, strings are compared without leading and trailing spaces.
        ''' </summary>
        Public Shared Function ValuesEqual(ByVal current As Object, ByVal other As Object, ByVal ignorePadding As Boolean) As Boolean
            If TypeOf current Is String OrElse TypeOf other Is String OrElse (current Is Nothing AndAlso other Is Nothing) Then
                If (current Is Nothing OrElse TypeOf current Is String) AndAlso (other Is Nothing OrElse TypeOf other Is String) Then
                    Dim a As String = If(CStr(current), String.Empty)
                    Dim b As String = If(CStr(other), String.Empty)
                    If ignorePadding Then
                        a = a.Trim()
                        b = b.Trim()
                    End If
                    Return String.Equals(a, b, StringComparison.Ordinal)
                End If
            End If
            If current Is Nothing OrElse other Is Nothing Then Return False
            If current.Equals(other) Then Return True
            If current.GetType() IsNot other.GetType() AndAlso TypeOf current Is IConvertible AndAlso TypeOf other Is IConvertible Then
                Try
                    Return current.Equals(Convert.ChangeType(other, current.GetType()))
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                    Return False
                End Try
            End If
            Return False
        End Function

    End Class

End Namespace
