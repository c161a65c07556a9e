Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Services

Namespace Global.TALMEBEX.VendorManagement.Search.Interface.BusinessEntities

    ''' <summary>
    ''' One row of a vendor search: the vendor, its store address, its status description as of the
    ''' searched date and the name of its local agency (Name). The row is read-only.
    ''' </summary>
    <Serializable()> _
    Public Class cSearchVendorDataset
        Inherits cWICBusinessObject

        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property FFVendorID() As System.Int32

        Public Overridable Property StoreName() As System.String

        Public Overridable Property StreetAddrLine1() As System.String

        Public Overridable Property City() As System.String

        Public Overridable Property StatusCodeDc() As System.String

        Public Overridable Property Name() As System.String

        Public Overridable Property LA_ID() As System.Guid

#End Region

        ''' <summary>
        ''' The vendor number padded with leading zeros to the System.VendorIDLength parameter,
        ''' capped at 9; for example a length of 5 and number 42 give "00042". PadLeft never
        ''' truncates, and without the parameter the number is shown as it is.
        ''' </summary>
        Public ReadOnly Property PaddedFFVendorID() As String
            Get
                Dim parameter As cSystemParameter = New SystemParameterService().GetSystemParameter("System.VendorIDLength")
                Dim padLen As Integer = 0
                If parameter IsNot Nothing AndAlso parameter.IntegerValue.HasValue Then
                    padLen = Math.Min(parameter.IntegerValue.Value, 9)
                End If
                Return FFVendorID.ToString().PadLeft(padLen, "0"c)
            End Get
        End Property

    End Class

End Namespace
