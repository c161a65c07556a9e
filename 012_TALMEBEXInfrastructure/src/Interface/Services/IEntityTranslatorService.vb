Namespace [Interface].Services

    ''' <summary>
    ''' A translator between one business entity type and one service object type, in both directions.
    ''' </summary>
    Public Interface IEntityTranslator

        ''' <summary>
        ''' True when this translator turns an object of sourceType into a targetType.
        ''' </summary>
        Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean

        ''' <summary>
        ''' Translates source into targetType; service is passed on for the translation of child objects.
        ''' </summary>
        Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object

    End Interface

    ''' <summary>
    ''' Translates business entities to service objects and back through the registered translators.
    ''' </summary>
    Public Interface IEntityTranslatorService

        ''' <summary>
        ''' Translates source into a TTarget with a registered translator. When TTarget is an array type,
        ''' source is an array whose elements are translated one by one; a Nothing array gives an empty one.
        ''' </summary>
        Function Translate(Of TTarget)(ByVal source As Object) As TTarget

        ''' <summary>
        ''' Adds a translator. Several instances of one translator type may be registered at once.
        ''' </summary>
        Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator)

        ''' <summary>
        ''' Removes exactly this instance; other instances of its type stay registered.
        ''' </summary>
        Sub RemoveEntityTranslator(ByVal translator As IEntityTranslator)

    End Interface

End Namespace
