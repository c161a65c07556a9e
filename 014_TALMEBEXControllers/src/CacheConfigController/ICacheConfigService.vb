Imports TALMEBEX.CodeController.Interface.BusinessEntities

Namespace CacheConfigController.Interface.Services

    Public Interface ICacheConfigService

        ''' <summary>
        ''' True when the cached table can be used. ComponentData.DataTypeCacheMaint values name the
        ''' same tables.
        ''' </summary>
        Function IsDataAvailable(ByVal table As eCacheConfigTable) As Boolean

        ''' <summary>
        ''' Drops the cached owner data, so the next read fetches the owners as saved.
        ''' </summary>
        Sub UpdateOwner()

    End Interface

End Namespace

Namespace ComponentData

    ''' <summary>
    ''' The cached tables under their maintenance names; each value equals the eCacheConfigTable value
    ''' of the same table.
    ''' </summary>
    Public Enum DataTypeCacheMaint
        Foods = eCacheConfigTable.Food
    End Enum

End Namespace
