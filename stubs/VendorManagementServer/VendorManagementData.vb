' Stands in for the vendor-management server's data store: the rows the in-process server keeps,
' the reader of its seed file, and the copy and merge of service objects.

Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Namespace Global.TALMEBEX.VendorManagementProxyService

    ''' <summary>
    ''' Everything the server stores. Vendors hold their whole tree (ARF files included); the RSR
    ''' rows that are not part of a vendor tree are kept beside them.
    ''' </summary>
    Friend Class VendorManagementData
        Public Property Codes As ReferenceCode() = {}
        Public Property Chains As OwnerChainList() = {}
        Public Property Wholesalers As WholesalerReadOnly() = {}
        Public Property Owners As VendorOwner() = {}
        Public Property Vendors As Vendor() = {}
        Public Property VendorAdjustments As VendorAdjustment() = {}
        Public Property ClaimErrorFiles As ClaimErrorFile() = {}
        Public Property VendorNoticeofChanges As VendorNoticeofChange() = {}
        Public Property FIs As FI() = {}
        Public Property SurveyLists As SurveyList() = {}
        Public Property PriceSurveys As PriceSurvey() = {}
        Public Property SurveyProducts As SurveyProduct() = {}
        Public Property DetailProducts As DetailProducts() = {}
        Public Property ContainerPeerGroups As ContainerPeerGroup() = {}
        Public Property DetailProductPeerGroups As DetailProductPGReadOnly() = {}
    End Class

    ''' <summary>
    ''' A code the server needs to describe its projections: status texts, agency names and numbers,
    ''' peer-group numbers, violation and risk types, staff names and the code texts of the alerts.
    ''' </summary>
    Friend Class ReferenceCode
        Public Property Category As String
        Public Property ID As Guid
        Public Property Code As String
        Public Property Number As Nullable(Of Integer)
        Public Property Description As String
    End Class

    ''' <summary>
    ''' Reflection over the service objects: reading the seed, deep copies, copies by property name
    ''' and the merge of a saved live/deleted pair into the stored rows.
    ''' </summary>
    Friend Module ServiceObjectTools

        ' Lists the server works out on every read; what a save sends in them is dropped.
        Private ReadOnly _projections As New HashSet(Of String) From {
            "VendorViolationSummaryList", "EventLogsList", "OwnerVendorListList", "OwnerChainListList",
            "ARFD5AdjustmentList", "FIVendorInfoList"}

        Private ReadOnly _properties As New Concurrent.ConcurrentDictionary(Of Type, PropertyInfo())

        Private ReadOnly _relativeDate As New Regex("^Today(?<days>[+-]\d+)?(?:T(?<time>\d{1,2}:\d{2}(?::\d{2})?))?$")

        Friend Function PropertiesOf(ByVal type As Type) As PropertyInfo()
            Return _properties.GetOrAdd(type, Function(t) t.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.CanWrite).ToArray())
        End Function

        ''' <summary>True for an array of service rows (not Byte() or String()).</summary>
        Private Function IsRowArray(ByVal type As Type) As Boolean
            Return type.IsArray AndAlso type.GetElementType().IsClass AndAlso type.GetElementType() IsNot GetType(String)
        End Function

#Region " Seed reader "

        ''' <summary>
        ''' Reads an element into a new object of the type: attributes are scalar properties, child
        ''' elements are arrays whose own children are the rows. Dates may be written relative to
        ''' the day the program starts, as Today, Today-30 or Today+5T14:30.
        ''' </summary>
        Friend Function Read(ByVal element As XElement, ByVal type As Type) As Object
            Dim target As Object = Activator.CreateInstance(type, True)
            For Each attribute As XAttribute In element.Attributes()
                Dim p As PropertyInfo = PropertyNamed(type, attribute.Name.LocalName, element)
                p.SetValue(target, ParseValue(attribute.Value, p.PropertyType), Nothing)
            Next
            For Each child As XElement In element.Elements()
                Dim p As PropertyInfo = PropertyNamed(type, child.Name.LocalName, element)
                Dim rows As Object() = child.Elements().Select(Function(e) Read(e, p.PropertyType.GetElementType())).ToArray()
                Dim result As Array = Array.CreateInstance(p.PropertyType.GetElementType(), rows.Length)
                Array.Copy(rows, result, rows.Length)
                p.SetValue(target, result, Nothing)
            Next
            Return target
        End Function

        Private Function PropertyNamed(ByVal type As Type, ByVal name As String, ByVal element As XElement) As PropertyInfo
            Dim p As PropertyInfo = PropertiesOf(type).FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            If p Is Nothing Then
                Throw New IO.InvalidDataException(String.Format("Seed data: {0} has no field {1} (element {2}).", type.Name, name, element.Name.LocalName))
            End If
            Return p
        End Function

        Private Function ParseValue(ByVal text As String, ByVal type As Type) As Object
            Dim t As Type = If(Nullable.GetUnderlyingType(type), type)
            If t Is GetType(String) Then Return text
            If t Is GetType(Guid) Then Return New Guid(text)
            If t Is GetType(Byte()) Then Return Convert.FromBase64String(text)
            If t Is GetType(Date) OrElse t Is GetType(DateTimeOffset) Then
                Dim m As Match = _relativeDate.Match(text)
                Dim value As Date
                If m.Success Then
                    value = Date.Today.AddDays(If(m.Groups("days").Success, Integer.Parse(m.Groups("days").Value, CultureInfo.InvariantCulture), 0))
                    If m.Groups("time").Success Then value = value.Add(TimeSpan.Parse(m.Groups("time").Value, CultureInfo.InvariantCulture))
                    If t Is GetType(Date) Then Return value
                    Return New DateTimeOffset(value)
                End If
                If t Is GetType(Date) Then Return Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
                Return DateTimeOffset.Parse(text, CultureInfo.InvariantCulture)
            End If
            Return Convert.ChangeType(text, t, CultureInfo.InvariantCulture)
        End Function

#End Region

#Region " Copies "

        ''' <summary>A deep copy, so callers never hold the stored rows.</summary>
        Friend Function Copy(Of T)(ByVal source As T) As T
            Return DirectCast(CopyObject(source), T)
        End Function

        Friend Function CopyAll(Of T)(ByVal rows As IEnumerable(Of T)) As T()
            Return rows.Select(Function(r) Copy(r)).ToArray()
        End Function

        Private Function CopyObject(ByVal source As Object) As Object
            If source Is Nothing Then Return Nothing
            Dim target As Object = Activator.CreateInstance(source.GetType(), True)
            For Each p As PropertyInfo In PropertiesOf(source.GetType())
                Dim value As Object = p.GetValue(source, Nothing)
                If IsRowArray(p.PropertyType) Then
                    Dim rows As Array = If(DirectCast(value, Array), Array.CreateInstance(p.PropertyType.GetElementType(), 0))
                    Dim copied As Array = Array.CreateInstance(p.PropertyType.GetElementType(), rows.Length)
                    For i As Integer = 0 To rows.Length - 1
                        copied.SetValue(CopyObject(rows.GetValue(i)), i)
                    Next
                    value = copied
                ElseIf TypeOf value Is Array Then
                    value = DirectCast(value, Array).Clone()
                End If
                p.SetValue(target, value, Nothing)
            Next
            Return target
        End Function

        ''' <summary>A new T holding the source's scalar values of the same name and type.</summary>
        Friend Function Project(Of T As New)(ByVal source As Object) As T
            Dim target As New T
            CopyValues(source, target)
            Return target
        End Function

        ''' <summary>
        ''' Copies every scalar property of the source to the target property of the same name
        ''' (case ignored, as in VB) and type. Change flags and child lists are left alone.
        ''' </summary>
        Friend Sub CopyValues(ByVal source As Object, ByVal target As Object)
            Dim sourceProperties As PropertyInfo() = PropertiesOf(source.GetType())
            For Each p As PropertyInfo In PropertiesOf(target.GetType())
                If IsRowArray(p.PropertyType) OrElse p.Name = "isNew" OrElse p.Name = "isChanged" Then Continue For
                Dim sp As PropertyInfo = sourceProperties.FirstOrDefault(Function(x) String.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase) AndAlso x.PropertyType Is p.PropertyType)
                If sp Is Nothing Then Continue For
                Dim value As Object = sp.GetValue(source, Nothing)
                If TypeOf value Is Array Then value = DirectCast(value, Array).Clone()
                p.SetValue(target, value, Nothing)
            Next
        End Sub

#End Region

#Region " Merge "

        ''' <summary>
        ''' Applies a saved pair to stored rows, by ID, and returns the new stored rows. Rows in the
        ''' deleted list go, with their children. A row not stored yet is added whatever its flags;
        ''' a stored row takes the sent values only when flagged new or changed, otherwise it only
        ''' carries changed children. Rows missing from the list stay as they are.
        ''' </summary>
        Friend Function Merge(Of T As ServiceEntityBase)(ByVal stored As T(), ByVal changed As T(), ByVal deleted As T()) As T()
            Return DirectCast(MergeRows(stored, changed, deleted, GetType(T)), T())
        End Function

        Private Function MergeRows(ByVal stored As Array, ByVal changed As Array, ByVal deleted As Array, ByVal rowType As Type) As Array
            Dim idProperty As PropertyInfo = rowType.GetProperty("ID")
            Dim rows As New List(Of Object)
            If stored IsNot Nothing Then rows.AddRange(stored.Cast(Of Object)())
            If deleted IsNot Nothing Then
                For Each d As Object In deleted
                    Dim id As Object = idProperty.GetValue(d, Nothing)
                    rows.RemoveAll(Function(r) idProperty.GetValue(r, Nothing).Equals(id))
                Next
            End If
            If changed IsNot Nothing Then
                For Each c As ServiceEntityBase In changed
                    Dim id As Object = idProperty.GetValue(c, Nothing)
                    Dim row As Object = rows.FirstOrDefault(Function(r) idProperty.GetValue(r, Nothing).Equals(id))
                    If row Is Nothing Then
                        row = Activator.CreateInstance(rowType)
                        rows.Add(row)
                        ApplyRow(row, c, True)
                    Else
                        ApplyRow(row, c, c.isNew OrElse c.isChanged)
                    End If
                Next
            End If
            Dim result As Array = Array.CreateInstance(rowType, rows.Count)
            For i As Integer = 0 To rows.Count - 1
                result.SetValue(rows(i), i)
            Next
            Return result
        End Function

        Private Sub ApplyRow(ByVal row As Object, ByVal incoming As Object, ByVal takeValues As Boolean)
            If takeValues Then CopyValues(incoming, row)
            For Each p As PropertyInfo In PropertiesOf(row.GetType())
                If Not IsRowArray(p.PropertyType) OrElse p.Name.EndsWith("DeletedList") OrElse _projections.Contains(p.Name) Then Continue For
                Dim deletedList As PropertyInfo = row.GetType().GetProperty(p.Name.Substring(0, p.Name.Length - "List".Length) & "DeletedList")
                p.SetValue(row, MergeRows(DirectCast(p.GetValue(row, Nothing), Array), DirectCast(p.GetValue(incoming, Nothing), Array),
                                          DirectCast(deletedList.GetValue(incoming, Nothing), Array), p.PropertyType.GetElementType()), Nothing)
            Next
        End Sub

#End Region

    End Module

End Namespace
