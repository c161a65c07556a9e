' Stand-in for the Enterprise Library Validation Application Block (Microsoft.Practices.EnterpriseLibrary.Validation):
' only the members the program calls - self-validation through attributes, and the results collection.
Imports System.Reflection
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.Microsoft.Practices.EnterpriseLibrary.Validation

    ''' <summary>
    ''' Entry point of the validation block.
    ''' </summary>
    Public NotInheritable Class Validation

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Validates the target: when its class carries HasSelfValidation, every method marked SelfValidation with the
        ''' signature Sub X(results As ValidationResults), declared on the class or inherited, is called once with the
        ''' same fresh results object, which is then returned. Methods are chosen by attribute and signature, not name.
        ''' </summary>
        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults()
            If target Is Nothing Then Return results

            Dim targetType As Type = target.GetType()
            If Not targetType.IsDefined(GetType(HasSelfValidationAttribute), True) Then Return results

            ' Walk from the base class down so inherited rules run first; an overridden method runs once.
            Dim chain As New List(Of Type)
            Dim current As Type = targetType
            While current IsNot Nothing AndAlso current IsNot GetType(Object)
                chain.Insert(0, current)
                current = current.BaseType
            End While

            Dim seen As New HashSet(Of MethodInfo)
            Dim args As Object() = {results}
            For Each declaring As Type In chain
                Dim methods = declaring.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                For Each method As MethodInfo In methods.OrderBy(Function(m) m.MetadataToken)
                    If Not method.IsDefined(GetType(SelfValidationAttribute), False) Then Continue For
                    If method.ReturnType IsNot GetType(Void) Then Continue For
                    Dim parameters = method.GetParameters()
                    If parameters.Length <> 1 OrElse parameters(0).ParameterType IsNot GetType(ValidationResults) Then Continue For
                    If Not seen.Add(method.GetBaseDefinition()) Then Continue For
                    Try
                        method.Invoke(target, args)
                    Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                        System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    End Try
                Next
            Next
            Return results
        End Function

    End Class

    ''' <summary>
    ''' The outcome of one validation check.
    ''' </summary>
    Public Class ValidationResult

        Private ReadOnly _message As String
        Private ReadOnly _target As Object
        Private ReadOnly _key As String
        Private ReadOnly _tag As String

        Public Sub New(ByVal message As String, ByVal target As Object, ByVal key As String, ByVal tag As String)
            _message = message
            _target = target
            _key = key
            _tag = tag
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

        Public ReadOnly Property Key() As String
            Get
                Return _key
            End Get
        End Property

        Public ReadOnly Property Tag() As String
            Get
                Return _tag
            End Get
        End Property

        Public ReadOnly Property Target() As Object
            Get
                Return _target
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The results of a validation, kept as the same instances and in the order they were added.
    ''' </summary>
    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        Public Sub AddResult(ByVal result As ValidationResult)
            _results.Add(result)
        End Sub

        Public Sub AddAllResults(ByVal sourceResults As IEnumerable(Of ValidationResult))
            _results.AddRange(sourceResults)
        End Sub

        ''' <summary>True when no result has been added.</summary>
        Public ReadOnly Property IsValid() As Boolean
            Get
                Return _results.Count = 0
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return _results.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _results.GetEnumerator()
        End Function

    End Class

End Namespace

Namespace Global.Microsoft.Practices.EnterpriseLibrary.Validation.Validators

    ''' <summary>
    ''' Marks a class whose SelfValidation methods Validation.Validate calls.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, AllowMultiple:=False, Inherited:=True)>
    Public NotInheritable Class HasSelfValidationAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Marks a Sub X(results As ValidationResults) as a self-validation method.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=False, Inherited:=False)>
    Public NotInheritable Class SelfValidationAttribute
        Inherits Attribute
    End Class

End Namespace
