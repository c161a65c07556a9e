Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Services

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' One vendor of a vendor owner that belongs to no chain, as listed on the owner's chains and
    ''' vendors screen. The row is read-only; StatusCodeDc is the description of the vendor's
    ''' current status, supplied by the server. DisplayID is the vendor number as the screens show
    ''' it.
    ''' </summary>
    <Serializable()> _
    Public Class cOwnerVendorList
        Inherits cWICBusinessObject

        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property VOwn_ID() As System.Nullable(Of System.Guid)

        Public Overridable Property FFVendorID() As System.Int32

        Public Overridable Property StoreName() As System.String

        Public Overridable Property StreetAddrLine1() As System.String

        Public Overridable Property City() As System.String

        Public Overridable Property LA_ID() As System.Guid

        Public Overridable Property VendorStatusCd() As System.String

        Public Overridable Property Chain_ID() As System.Nullable(Of System.Guid)

        Public Overridable Property ACHDataCd() As System.String

        Public Overridable Property FFLocalAgencyID() As System.Int16

        Public Overridable Property StatusCodeDc() As System.String

        Public Overridable Property cVendorAddressList() As ClientList(Of cVendorAddress) = New ClientList(Of cVendorAddress)

        Public Overridable Property cVendorAddressDeletedList() As ClientList(Of cVendorAddress) = New ClientList(Of cVendorAddress)

#End Region

        ''' <summary>
        ''' The vendor number padded with leading zeros to the System.VendorIDLength parameter,
        ''' capped at 9; for example a length of 5 and number 42 give "00042". PadLeft never
        ''' truncates, and without the parameter the number is shown as it is.
        ''' </summary>
        Public ReadOnly Property DisplayID() As String
            Get
                Dim parameter As cSystemParameter = New SystemParameterService().GetSystemParameter("System.VendorIDLength")
                Dim padLen As Integer = 0
                If parameter IsNot Nothing AndAlso parameter.IntegerValue.HasValue Then
                    padLen = Math.Min(parameter.IntegerValue.Value, 9)
                End If
                Return FFVendorID.ToString().PadLeft(padLen, "0"c)
            End Get
        End Property

        ''' <summary>
        ''' True when the row or one of its addresses is new or changed, or an address is waiting
        ''' to be deleted.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            If isNew OrElse isChanged Then Return True
            For Each address As cVendorAddress In cVendorAddressList
                If address.CheckIfSaveNeeded() Then Return True
            Next
            Return cVendorAddressDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Prunes unchanged addresses and never-saved deleted ones. Returns True only when nothing
        ''' is left to send.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Dim unchanged As Boolean = Not (isNew OrElse isChanged)

            Dim i As Integer = 0
            Do While i <= cVendorAddressList.Count - 1
                If cVendorAddressList(i).RemoveUnchanged() Then
                    Dim removedItem As cVendorAddress = cVendorAddressList(i)
                    cVendorAddressList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cVendorAddressDeletedList.Count - 1
                If cVendorAddressDeletedList(i).isNew Then
                    Dim removedItem As cVendorAddress = cVendorAddressDeletedList(i)
                    cVendorAddressDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            Return unchanged
        End Function

    End Class

End Namespace
