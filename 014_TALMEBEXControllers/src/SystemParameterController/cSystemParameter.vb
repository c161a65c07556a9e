Namespace SystemParameterController.Interface.BusinessEntities

    ''' <summary>
    ''' A system parameter. Only the value columns that apply to it are set.
    ''' </summary>
    <Serializable()> _
    Public Class cSystemParameter

        ''' <summary>
        ''' SystemParameterService.GetSystemParameter fills all three value fields from one
        ''' parameters.xml row. It builds a new instance on every call, so changing one instance
        ''' never affects what another caller gets.
        ''' </summary>
        Private _characterValue As String
        ''' <summary>
        ''' The integer and decimal values are Nullable so a parameter can leave them without a
        ''' value. Check HasValue before reading Value, which throws InvalidOperationException when
        ''' there is none.
        ''' </summary>
        Private _integerValue As Nullable(Of Integer)
        Private _decimalValue As Nullable(Of Decimal)

        Public Property CharacterValue() As String
            Get
                Return _characterValue
            End Get
            Set(ByVal value As String)
                _characterValue = value
            End Set
        End Property

        Public Property IntegerValue() As Nullable(Of Integer)
            Get
                Return _integerValue
            End Get
            Set(ByVal value As Nullable(Of Integer))
                _integerValue = value
            End Set
        End Property

        Public Property DecimalValue() As Nullable(Of Decimal)
            Get
                Return _decimalValue
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                _decimalValue = value
            End Set
        End Property

    End Class

End Namespace
