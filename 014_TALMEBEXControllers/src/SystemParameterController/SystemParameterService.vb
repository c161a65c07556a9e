Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace SystemParameterController.Services

    ''' <summary>
    ''' System parameters read from Data\parameters.xml. Business objects create it with New and read
    ''' the same file as the registered service.
    ''' </summary>
    Public Class SystemParameterService
        Implements ISystemParameterService

        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding parameters.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
            Dim row As XElement = ReferenceData.Load(_dataFolder, "parameters.xml").Elements("parameter").FirstOrDefault(Function(p) String.Equals(ReferenceData.Text(p, "name"), name, StringComparison.OrdinalIgnoreCase))
            If row Is Nothing Then
                Return Nothing
            End If
            Return New cSystemParameter With {
                .CharacterValue = ReferenceData.Text(row, "character"),
                .IntegerValue = ReferenceData.NullableInteger(row, "integer"),
                .DecimalValue = ReferenceData.NullableDecimal(row, "decimal")}
        End Function

    End Class

End Namespace
