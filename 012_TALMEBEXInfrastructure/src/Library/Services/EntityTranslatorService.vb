Imports TALMEBEX.Infrastructure.Interface.Services

Namespace Library.Services

    ''' <summary>
    ''' The translator service the shell registers as IEntityTranslatorService. Registration and lookup
    ''' may happen on different threads.
    ''' </summary>
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService

        Private ReadOnly _translators As New List(Of IEntityTranslator)

        Public Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RegisterEntityTranslator
            SyncLock _translators
                _translators.Add(translator)
            End SyncLock
        End Sub

        Public Sub RemoveEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RemoveEntityTranslator
            SyncLock _translators
                Dim index As Integer = _translators.FindIndex(Function(t) t Is translator)
                If index >= 0 Then _translators.RemoveAt(index)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Arrays are translated element by element into a new array of TTarget's element type (a
        ''' Nothing array gives an empty one, a Nothing element stays Nothing); any other source goes
        ''' to the translator registered last for its type pair. A Nothing source gives Nothing.
        ''' </summary>
        Public Function Translate(Of TTarget)(ByVal source As Object) As TTarget Implements IEntityTranslatorService.Translate
            Return DirectCast(Translate(GetType(TTarget), source), TTarget)
        End Function

        Private Function Translate(ByVal targetType As Type, ByVal source As Object) As Object
            If targetType.IsArray Then
                Dim elementType As Type = targetType.GetElementType()
                If source Is Nothing Then Return Array.CreateInstance(elementType, 0)
                Dim sourceItems As Array = DirectCast(source, Array)
                Dim result As Array = Array.CreateInstance(elementType, sourceItems.Length)
                For index As Integer = 0 To sourceItems.Length - 1
                    result.SetValue(Translate(elementType, sourceItems.GetValue(index)), index)
                Next
                Return result
            End If

            If source Is Nothing Then Return Nothing
            Return FindTranslator(targetType, source.GetType()).Translate(Me, targetType, source)
        End Function

        Private Function FindTranslator(ByVal targetType As Type, ByVal sourceType As Type) As IEntityTranslator
            SyncLock _translators
                For index As Integer = _translators.Count - 1 To 0 Step -1
                    If _translators(index).CanTranslate(targetType, sourceType) Then Return _translators(index)
                Next
            End SyncLock
            Throw New InvalidOperationException(String.Format("No translator is registered from {0} to {1}.", sourceType.FullName, targetType.FullName))
        End Function

    End Class

End Namespace
