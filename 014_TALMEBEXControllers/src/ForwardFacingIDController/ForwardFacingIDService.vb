Imports TALMEBEX.ForwardFacingIDController.Interface.Services

Namespace ForwardFacingIDController.Interface.Services

    ''' <summary>
    ''' Numbers users see on documents.
    ''' </summary>
    Public Interface IForwardFacingIDService

        ''' <summary>
        ''' The next unused food instrument (check) number.
        ''' </summary>
        Function GetFINumber() As Integer

    End Interface

End Namespace

Namespace ForwardFacingIDController.Services

    ''' <summary>
    ''' Hands out FI numbers upward from the first number in Data\forwardfacingids.xml, which lies
    ''' above every FI number already issued. Numbers are unique for the run.
    ''' </summary>
    Public Class ForwardFacingIDService
        Implements IForwardFacingIDService

        Private Shared ReadOnly _lock As New Object
        Private Shared ReadOnly _nextNumbers As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding forwardfacingids.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = If(dataFolder, ReferenceData.DefaultFolder())
        End Sub

        Public Function GetFINumber() As Integer Implements IForwardFacingIDService.GetFINumber
            SyncLock _lock
                Dim number As Integer
                If Not _nextNumbers.TryGetValue(_dataFolder, number) Then
                    Dim sequence As XElement = ReferenceData.Load(_dataFolder, "forwardfacingids.xml").Elements("sequence").First(Function(s) ReferenceData.Text(s, "name") = "FI")
                    number = ReferenceData.NullableInteger(sequence, "first").Value
                End If
                _nextNumbers(_dataFolder) = number + 1
                Return number
            End SyncLock
        End Function

    End Class

End Namespace
