Imports System.Windows.Forms
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services

Namespace ErrorMessageController.Services

    ''' <summary>
    ''' Messages read from Data\messages.xml.
    ''' </summary>
    Public Class ErrorMessageService
        Implements IErrorMessageService

        ''' <summary>
        ''' Handed to ReferenceData.Load. Nothing or empty means the Data folder beside the
        ''' assembly.
        ''' </summary>
        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding messages.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        ''' <summary>
        ''' Throws KeyNotFoundException for an id the message file does not hold.
        ''' </summary>
        Public Function GetErrorMessage(ByVal id As Integer) As cErrorMessage Implements IErrorMessageService.GetErrorMessage
            ' The comparison with the id attribute is an exact string match. An attribute written
            ' "042" does not match id 42.
            Dim idText As String = id.ToString(Globalization.CultureInfo.InvariantCulture)
            ' If several messages share an id, the first in the file wins.
            Dim row As XElement = ReferenceData.Load(_dataFolder, "messages.xml").Elements("message").FirstOrDefault(Function(m) ReferenceData.Text(m, "id") = idText)
            If row Is Nothing Then
                Throw New KeyNotFoundException("No message " & idText & " in messages.xml.")
            End If
            ' PublicErrorDc is all text inside the element. A missing boxType gives Nothing, which
            ' cErrorMessage treats as a blocking error. Enum.Parse takes a MessageBoxIcon member
            ' name or number; it throws when the icon attribute is missing or unknown.
            Return New cErrorMessage With {
                .PublicErrorCd = id,
                .PublicErrorDc = row.Value,
                .MessageBoxType = ReferenceData.NullableInteger(row, "boxType"),
                .MessageboxIcon = CType([Enum].Parse(GetType(MessageBoxIcon), ReferenceData.Text(row, "icon")), MessageBoxIcon)}
        End Function

    End Class

End Namespace
