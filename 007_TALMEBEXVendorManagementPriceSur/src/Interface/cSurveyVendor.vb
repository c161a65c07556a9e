Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A vendor taking part in a price survey: when its survey came back (ReceivedDt) and when its
    ''' prices were entered (Completeddt). Only those dates, the response counts, the keys and the
    ''' stamps are stored. The screens also show the vendor, its local agency and its peer group,
    ''' copied in by the constructors that take a vendor, and keep the vendor's survey product rows
    ''' here while they are edited (the stored product rows live in the dataset).
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cSurveyVendor
        Inherits cWICBusinessObject

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new stored survey vendor made from a row the user included: new key and stamps, the
        ''' row's survey and vendor, and its display values.
        ''' </summary>
        Public Sub New(ByVal item As cSurveyVendor)
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            PS_ID = item.PS_ID
            Vend_ID = item.Vend_ID
            FFVendorID = item.FFVendorID
            VendorName = item.VendorName
            LaGuid = item.LaGuid
            LaID = item.LaID
            LaName = item.LaName
            Chain_ID = item.Chain_ID
            VOwn_ID = item.VOwn_ID
            PeerGroupID = item.PeerGroupID
            PeerGroupNumber = item.PeerGroupNumber
            PG = item.PG
            PeerGroupTypeCd = item.PeerGroupTypeCd
            Wic50PercentStore = item.Wic50PercentStore
            Include = item.Include
            IncludeInPrint = item.IncludeInPrint
            HasBeenPopulatedAfterRetrieval = item.HasBeenPopulatedAfterRetrieval
        End Sub

        ''' <summary>
        ''' A stored survey vendor with the vendor's display values. The copy keeps the stored row's
        ''' key, dates, counts, stamps and loaded values, so it reports the same new and changed
        ''' state.
        ''' </summary>
        Public Sub New(ByVal sv As cSurveyVendor, ByVal vendor As cVendorReadOnly, ByVal vendorPG As cPeerGroupVendor)
            ID = sv.ID
            PS_ID = sv.PS_ID
            Vend_ID = sv.Vend_ID
            ReceivedDt = sv.ReceivedDt
            Completeddt = sv.Completeddt
            ProductResponses = sv.ProductResponses
            ContainsCVVProduct = sv.ContainsCVVProduct
            ContainsNonCVVProduct = sv.ContainsNonCVVProduct
            NonCVVProductResponses = sv.NonCVVProductResponses
            InsertStfpID = sv.InsertStfpID
            InsertDt = sv.InsertDt
            ModifyStfpID = sv.ModifyStfpID
            ModifyDt = sv.ModifyDt
            LocalInsertDt = sv.LocalInsertDt
            LocalModifiedDt = sv.LocalModifiedDt
            LocalModifiedDate = sv.LocalModifiedDate
            ModifiedDate = sv.ModifiedDate
            ModifiedUserName = sv.ModifiedUserName
            For Each original As KeyValuePair(Of String, Object) In sv.OriginalValues
                OriginalValues.Add(original.Key, original.Value)
            Next
            SetVendorValues(vendor, vendorPG)
        End Sub

        ''' <summary>
        ''' A vendor that may be added to the survey psId; it is not stored unless the user includes
        ''' it.
        ''' </summary>
        Public Sub New(ByVal psId As Guid, ByVal vendor As cVendorReadOnly, ByVal vendorPG As cPeerGroupVendor)
            PS_ID = psId
            Vend_ID = vendor.ID
            SetVendorValues(vendor, vendorPG)
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property PS_ID() As System.Guid

        Public Overridable Property Vend_ID() As System.Guid

        Public Overridable Property ReceivedDt() As System.Nullable(Of System.DateTime)

        Public Overridable Property Completeddt() As System.Nullable(Of System.DateTime)

        Public Overridable Property ProductResponses() As System.Nullable(Of System.Int32)

        Public Overridable Property ContainsCVVProduct() As System.Nullable(Of System.Boolean)

        Public Overridable Property ContainsNonCVVProduct() As System.Nullable(Of System.Boolean)

        Public Overridable Property NonCVVProductResponses() As System.Nullable(Of System.Int32)

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

#Region "Vendor Properties"

        Public Property FFVendorID() As Integer

        Public Property VendorName() As String

        ''' <summary>The vendor's local agency.</summary>
        Public Property LaGuid() As Guid

        ''' <summary>The local agency's number as two digits, for example "07".</summary>
        Public Property LaID() As String

        Public Property LaName() As String

        ''' <summary>The vendor's chain; empty when it belongs to none.</summary>
        Public Property Chain_ID() As Guid

        ''' <summary>The vendor's owner; empty when it has none.</summary>
        Public Property VOwn_ID() As Guid

        Public Property PeerGroupID() As Guid

        ''' <summary>The vendor's peer group number; 0 when none is assigned.</summary>
        Public Property PeerGroupNumber() As Byte

        ''' <summary>The peer group as the grid shows it (the statewide group by its name).</summary>
        Public Property PG() As String

        Public Property PeerGroupTypeCd() As String

        ''' <summary>"Yes" for a vendor that is a WIC 50 percent store, otherwise "No".</summary>
        Public Property Wic50PercentStore() As String

        ''' <summary>
        ''' The vendor number padded with leading zeros to the System.VendorIDLength parameter,
        ''' capped at 9. PadLeft never truncates, and without the parameter the number is shown as
        ''' it is.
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

        ''' <summary>The peer group number as text; empty when none is assigned.</summary>
        Public ReadOnly Property PeerGroupNumberAsString() As String
            Get
                If PeerGroupNumber = 0 Then
                    Return String.Empty
                End If
                Return PeerGroupNumber.ToString()
            End Get
        End Property

        Public ReadOnly Property IsReceivedString() As String
            Get
                Return If(ReceivedDt.HasValue, "Yes", "No")
            End Get
        End Property

        Public ReadOnly Property IsEnteredString() As String
            Get
                Return If(Completeddt.HasValue, "Yes", "No")
            End Get
        End Property

        ''' <summary>
        ''' Local agency number, vendor number and vendor name, of fixed width for the first two.
        ''' </summary>
        Public ReadOnly Property SortString() As String
            Get
                Return If(LaID, String.Empty).PadLeft(5) & FFVendorID.ToString("0000000000") & If(VendorName, String.Empty)
            End Get
        End Property

#End Region

#Region "Working Lists and Flags"

        Public Property Include() As Boolean

        Public Property IncludeInPrint() As Boolean

        ''' <summary>Set by the record survey screen: copy this vendor's prices to its chain.</summary>
        Public Property UpdateAssociatedChainVendors() As Boolean

        Public Property HasOtherVendorChainUpdate() As Boolean

        ''' <summary>True once the vendor's display values have been filled in.</summary>
        Public Property HasBeenPopulatedAfterRetrieval() As Boolean

        Public Property cSurveyProductList() As ClientList(Of cSurveyProduct) = New ClientList(Of cSurveyProduct)

        Public Property cSurveyProductDeletedList() As ClientList(Of cSurveyProduct) = New ClientList(Of cSurveyProduct)

        ''' <summary>The product rows the price grid shows, sorted by category and description.</summary>
        Public Property FilteredSurveyProductList() As ClientList(Of cSurveyProduct) = New ClientList(Of cSurveyProduct)

#End Region

#Region "Methods"

        Private Sub SetVendorValues(ByVal vendor As cVendorReadOnly, ByVal vendorPG As cPeerGroupVendor)
            FFVendorID = vendor.FFVendorID
            VendorName = vendor.StoreName
            LaGuid = vendor.LA_ID
            Chain_ID = vendor.Chain_ID.GetValueOrDefault()
            VOwn_ID = vendor.VOwn_ID.GetValueOrDefault()
            PeerGroupID = vendorPG.PeerGroupID
            PeerGroupNumber = vendorPG.PeerGroupNumber
            PeerGroupTypeCd = vendorPG.PGStoreTypeCd
            Wic50PercentStore = If(vendorPG.WIC50Percent, "Yes", "No")
            HasBeenPopulatedAfterRetrieval = True
        End Sub

        Private Sub SetKey()
            ID = Guid.NewGuid
        End Sub

        Private Sub SetInsertStamps()
            InsertStfpID = Guid.NewGuid
            InsertDt = Now
        End Sub

        Private Sub SetModifyStamps()
            ModifyDt = Now
            ModifyStfpID = Guid.NewGuid
        End Sub

        ''' <summary>
        ''' The survey vendor's own state only; its product rows are saved through the dataset.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' True means the caller may drop this record, because it is neither new nor changed.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

#End Region

#Region "Validation"

        ''' <summary>
        ''' Neither date lies in the future, prices can only have been entered for a survey that was
        ''' received, and not before it was received.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)

            If ReceivedDt.HasValue AndAlso ReceivedDt.Value.Date > Date.Today Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Received Date"}, "9024", Me, "Received Date", Nothing, Nothing))
            End If

            If Completeddt.HasValue Then
                If Completeddt.Value.Date > Date.Today Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Entered Date"}, "9024", Me, "Entered Date", Nothing, Nothing))
                End If
                If Not ReceivedDt.HasValue Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Received Date"}, "9001", Me, "Received Date", Nothing, Nothing))
                ElseIf Completeddt.Value.Date < ReceivedDt.Value.Date Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Entered Date", "Received Date"}, "9022", Me, "Entered Date", Nothing, Nothing))
                End If
            End If

        End Sub

#End Region

    End Class

End Namespace
