Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services

Namespace Library.EntityTranslators

    ''' <summary>
    ''' Base of the translators between a business entity (TBusinessEntity) and a service object
    ''' (TServiceEntity). Subclasses write the two mappings; this class picks the direction.
    ''' </summary>
    Public MustInherit Class EntityMapperTranslator(Of TBusinessEntity, TServiceEntity)
        Implements IEntityTranslator

        Protected Sub New()
        End Sub

        Public Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean Implements IEntityTranslator.CanTranslate
            Return (targetType Is GetType(TBusinessEntity) AndAlso GetType(TServiceEntity).IsAssignableFrom(sourceType)) _
                OrElse (targetType Is GetType(TServiceEntity) AndAlso GetType(TBusinessEntity).IsAssignableFrom(sourceType))
        End Function

        ''' <summary>
        ''' A business entity made from a service object is marked as read from the service, so it
        ''' reports isNew False.
        ''' </summary>
        Public Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslator.Translate
            If targetType Is GetType(TBusinessEntity) AndAlso TypeOf source Is TServiceEntity Then
                Dim entity As TBusinessEntity = ServiceToBusiness(service, DirectCast(source, TServiceEntity))
                Dim businessObject As cWICBusinessObject = TryCast(entity, cWICBusinessObject)
                If businessObject IsNot Nothing Then businessObject.MarkLoaded()
                Return entity
            End If
            Return BusinessToService(service, DirectCast(source, TBusinessEntity))
        End Function

        ''' <summary>
        ''' Builds the service object for a business entity.
        ''' </summary>
        Protected MustOverride Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As TBusinessEntity) As TServiceEntity

        ''' <summary>
        ''' Builds the business entity for a service object.
        ''' </summary>
        Protected MustOverride Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TServiceEntity) As TBusinessEntity

    End Class

End Namespace
