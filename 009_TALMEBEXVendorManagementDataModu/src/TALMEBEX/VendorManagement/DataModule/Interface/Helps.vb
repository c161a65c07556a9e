' Small shared helpers for unwrapping nullable values and for the earliest dates SQL Server date
' types accept.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Namespace Global.TALMEBEX.VendorManagement.DataModule.Interface
Public Class MyConvert
    'tailor-made to test for nulls
    Public Shared Function Nullable(Of Type As Structure)(ByVal value As [Nullable](Of Type)) As Type
        If value.HasValue Then
            Return value.Value
        Else
            ' Nothing here yields the type's default, e.g. 0 for Integer.
            Return Nothing
        End If
    End Function
End Class

Public Class Helps
    Public Shared ReadOnly Property MinSqlDate As DateTime
        Get
            ' Earliest value of SQL Server datetime; smalldatetime starts at 1900-01-01 below.
            Return New DateTime(1753, 1, 1)
        End Get
    End Property
    Public Shared ReadOnly Property MinSmallSqlDate As DateTime
        Get
            Return New DateTime(1900, 1, 1)
        End Get
    End Property


End Class
End Namespace
