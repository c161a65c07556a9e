Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' Application settings of the logged-in user.
    ''' </summary>
    <Serializable()> _
    Public Class cUserApplicationSettings

        Private _LAID As Guid

        ''' <summary>
        ''' The user's local agency; access is checked against it.
        ''' </summary>
        Public Property LAID() As Guid
            Get
                Return _LAID
            End Get
            Set(ByVal value As Guid)
                _LAID = value
            End Set
        End Property

    End Class

End Namespace
