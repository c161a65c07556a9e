Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' Base of the business entities. It tracks whether an entity is new or changed: an entity made
    ''' with New is new until it is saved and read back; one that a translator produced from a service
    ''' object (or whose saved values were recorded in OriginalValues) is not new, and is changed as soon
    ''' as one of its public properties differs from the value recorded for it in OriginalValues.
    ''' It also carries the audit display values the screens show.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class cWICBusinessObject
        Implements IDisposable

        Private ReadOnly _originalValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private _loaded As Boolean

        Private _localInsertDt As Date
        Private _localModifiedDt As Date
        Private _localModifiedDate As String
        Private _modifiedDate As String
        Private _modifiedUserName As String

        Protected Sub New()
        End Sub

        ''' <summary>
        ''' The saved values of the entity, keyed by property name, as the translator read them from
        ''' the service. isChanged compares the current property values with these; keys that name no
        ''' property are ignored, and properties without a key are never counted as changes.
        ''' </summary>
        Public ReadOnly Property OriginalValues() As Dictionary(Of String, Object)
            Get
                Return _originalValues
            End Get
        End Property

        ''' <summary>
        ''' True for an entity not yet stored: made with New and never filled from a service object.
        ''' </summary>
        Public ReadOnly Property isNew() As Boolean
            Get
                Return Not (_loaded OrElse _originalValues.Count > 0)
            End Get
        End Property

        ''' <summary>
        ''' True for a stored entity when a property recorded in OriginalValues no longer holds its
        ''' saved value. Nothing and an empty string count as the same value. Always False for a new
        ''' entity, which callers test through isNew.
        ''' </summary>
        Public ReadOnly Property isChanged() As Boolean
            Get
                If isNew Then Return False
                For Each original As KeyValuePair(Of String, Object) In _originalValues
                    Dim info = PropertyReader.Find(Me.GetType(), original.Key)
                    If info Is Nothing Then Continue For
                    If Not PropertyReader.ValuesEqual(info.GetValue(Me, Nothing), original.Value, False) Then Return True
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Marks the entity as read from the service. Called by the entity translators once
        ''' ServiceToBusiness has produced it.
        ''' </summary>
        Friend Sub MarkLoaded()
            _loaded = True
        End Sub

        ''' <summary>Insert time in local time, for display.</summary>
        Public Property LocalInsertDt() As Date
            Get
                Return _localInsertDt
            End Get
            Set(ByVal value As Date)
                _localInsertDt = value
            End Set
        End Property

        ''' <summary>Last modify time in local time.</summary>
        Public Property LocalModifiedDt() As Date
            Get
                Return _localModifiedDt
            End Get
            Set(ByVal value As Date)
                _localModifiedDt = value
            End Set
        End Property

        ''' <summary>Last modify date in local time, as display text.</summary>
        Public Property LocalModifiedDate() As String
            Get
                Return _localModifiedDate
            End Get
            Set(ByVal value As String)
                _localModifiedDate = value
            End Set
        End Property

        ''' <summary>Last modify date as stored (UTC), as display text.</summary>
        Public Property ModifiedDate() As String
            Get
                Return _modifiedDate
            End Get
            Set(ByVal value As String)
                _modifiedDate = value
            End Set
        End Property

        ''' <summary>Display name of the staff person who last modified the entity.</summary>
        Public Property ModifiedUserName() As String
            Get
                Return _modifiedUserName
            End Get
            Set(ByVal value As String)
                _modifiedUserName = value
            End Set
        End Property

        ''' <summary>
        ''' Entities removed from a list are disposed. The base holds no resources, and keeps its
        ''' state, so a disposed entity still reports the same isNew and isChanged.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
