' Stands in for the vendor-management server. An in-process server: it keeps its data in memory,
' loads it at start from the seed file (VendorManagementSeed.xml in the program's folder), merges the
' program's saves into it and works out the read-only projections from the stored rows. Saves last
' for the run only.

Imports System.Globalization
Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Namespace Global.TALMEBEX.VendorManagementProxyService

    ''' <summary>
    ''' Answers every proxy call from the data in memory. Calls may overlap: each one holds the
    ''' server lock while it reads or changes the data, and each returns copies, never stored rows.
    ''' </summary>
    Public Class VendorManagementServer
        Implements IVendorManagementProxyService

        ' Categories of the seed's reference codes.
        Private Const StatusCategory As String = "Vendor Status"
        Private Const AgencyCategory As String = "Local Agency"
        Private Const PeerGroupCategory As String = "Peer Group"
        Private Const ViolationCategory As String = "Violation Type"
        Private Const RiskCategory As String = "Risk Type"
        Private Const StaffCategory As String = "Staff"
        Private Const TrainingCategory As String = "Vendor Training"

        Private Const DateFormat As String = "MM/dd/yyyy"

        Private ReadOnly _lock As New Object
        Private ReadOnly _data As VendorManagementData

        ''' <summary>Loads VendorManagementSeed.xml from the program's folder, where the build copies it.</summary>
        Public Sub New()
            Me.New(IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(VendorManagementServer).Assembly.CodeBase).LocalPath), "VendorManagementSeed.xml"))
        End Sub

        Public Sub New(ByVal seedFile As String)
            _data = DirectCast(Read(XDocument.Load(seedFile).Root, GetType(VendorManagementData)), VendorManagementData)
        End Sub

#Region " Owners "

        ''' <summary>
        ''' The argument names the address-type code category; no field of the result carries a
        ''' description, so it is not needed here.
        ''' </summary>
        Public Function GetOwners(ByVal addressTypeCategory As String) As OwnerDatasetEntity Implements IVendorManagementProxyService.GetOwners
            SyncLock _lock
                Return New OwnerDatasetEntity With {.VendorOwnerList = _data.Owners.Select(Function(o) ReadOwner(o)).ToArray()}
            End SyncLock
        End Function

        Public Function SaveOwners(ByVal addressTypeCategory As String, ByVal data As OwnerDatasetEntity) As OwnerDatasetEntity Implements IVendorManagementProxyService.SaveOwners
            SyncLock _lock
                _data.Owners = Merge(_data.Owners, data.VendorOwnerList, data.VendorOwnerDeletedList)
                Return GetOwners(addressTypeCategory)
            End SyncLock
        End Function

        ''' <summary>
        ''' The owner with its vendors outside any chain, and one row per chain of its other
        ''' vendors, ordered by FFChainID.
        ''' </summary>
        Private Function ReadOwner(ByVal stored As VendorOwner) As VendorOwner
            Dim owner As VendorOwner = Copy(stored)
            Dim vendors As List(Of Vendor) = _data.Vendors.Where(Function(v) v.VOwn_ID.Equals(owner.ID)).ToList()
            owner.OwnerVendorListList = vendors.Where(Function(v) Not v.Chain_ID.HasValue).OrderBy(Function(v) v.FFVendorID).Select(Function(v) OwnerVendor(v)).ToArray()
            owner.OwnerChainListList = (From v In vendors Where v.Chain_ID.HasValue Group By chainId = v.Chain_ID.Value Into Count()
                                        Let chain = _data.Chains.FirstOrDefault(Function(c) c.ChainID = chainId)
                                        Where chain IsNot Nothing
                                        Order By chain.FFChainID
                                        Select ChainRow(chain, Count)).ToArray()
            Return owner
        End Function

        Private Function OwnerVendor(ByVal v As Vendor) As OwnerVendorList
            Dim row As OwnerVendorList = Project(Of OwnerVendorList)(v)
            Dim address As VendorAddress = StoreAddress(v)
            If address IsNot Nothing Then
                row.StreetAddrLine1 = address.StreetAddrLine1
                row.City = address.City
            End If
            Dim status As VendorStatus = CurrentStatus(v, Nothing)
            If status IsNot Nothing Then
                row.VendorStatusCd = status.VendorStatusCd
                row.StatusCodeDc = Describe(StatusCategory, status.VendorStatusCd)
            End If
            Dim operations As VendorOperations = CurrentOperations(v)
            If operations IsNot Nothing Then row.ACHDataCd = operations.ACHDataCd
            Dim agency As ReferenceCode = CodeById(AgencyCategory, v.LA_ID)
            If agency IsNot Nothing AndAlso agency.Number.HasValue Then row.FFLocalAgencyID = CShort(agency.Number.Value)
            row.VendorAddressList = CopyAll(v.VendorAddressList)
            Return row
        End Function

        Private Shared Function ChainRow(ByVal chain As OwnerChainList, ByVal vendorCount As Integer) As OwnerChainList
            Dim row As OwnerChainList = Copy(chain)
            row.VendorCount = vendorCount
            Return row
        End Function

#End Region

#Region " Price surveys "

        Public Function GetPriceSurvey() As PriceSurveyDatasetEntity Implements IVendorManagementProxyService.GetPriceSurvey
            SyncLock _lock
                Return New PriceSurveyDatasetEntity With {
                    .SurveyListList = CopyAll(_data.SurveyLists),
                    .PriceSurveyList = _data.PriceSurveys.Select(Function(s) ReadSurvey(s)).ToArray(),
                    .DetailProductsList = CopyAll(_data.DetailProducts),
                    .PeerGroupVendorList = _data.Vendors.Select(Function(v) PeerGroupVendorRow(v)).Where(Function(r) r IsNot Nothing).ToArray(),
                    .ContainerPeerGroupList = CopyAll(_data.ContainerPeerGroups),
                    .ContainerPeerGroupReadOnlyList = (From c In _data.ContainerPeerGroups
                                                       Order By c.PG_ID, c.PCon_ID, c.EffectiveDt Descending
                                                       Select PriceHistoryRow(c)).ToArray()}
            End SyncLock
        End Function

        Public Function GetSurveyProduct(ByVal surveyVendorId As Guid) As PriceSurveyDatasetEntity Implements IVendorManagementProxyService.GetSurveyProduct
            SyncLock _lock
                Return New PriceSurveyDatasetEntity With {.SurveyProductList = CopyAll(_data.SurveyProducts.Where(Function(p) p.SV_ID = surveyVendorId))}
            End SyncLock
        End Function

        Public Function GetVendorDetailProductPeerGroup(ByVal detailProductId As Guid, ByVal peerGroupId As Guid) As PriceSurveyDatasetEntity Implements IVendorManagementProxyService.GetVendorDetailProductPeerGroup
            SyncLock _lock
                Return New PriceSurveyDatasetEntity With {.DetailProductPGReadOnlyList = CopyAll(
                    _data.DetailProductPeerGroups.Where(Function(p) p.DP_ID = detailProductId AndAlso p.PG_ID = peerGroupId).OrderByDescending(Function(p) p.EffectiveDt))}
            End SyncLock
        End Function

        ''' <summary>
        ''' Applies the survey lists, surveys (with vendors and results), survey products and the
        ''' container peer-group prices; the rest of the dataset is read-only.
        ''' </summary>
        Public Function SavePriceSurvey(ByVal data As PriceSurveyDatasetEntity) As PriceSurveyDatasetEntity Implements IVendorManagementProxyService.SavePriceSurvey
            SyncLock _lock
                _data.SurveyLists = Merge(_data.SurveyLists, data.SurveyListList, data.SurveyListDeletedList)
                _data.PriceSurveys = Merge(_data.PriceSurveys, data.PriceSurveyList, data.PriceSurveyDeletedList)
                _data.SurveyProducts = Merge(_data.SurveyProducts, data.SurveyProductList, data.SurveyProductDeletedList)
                _data.ContainerPeerGroups = Merge(_data.ContainerPeerGroups, data.ContainerPeerGroupList, data.ContainerPeerGroupDeletedList)
                Return GetPriceSurvey()
            End SyncLock
        End Function

        ''' <summary>
        ''' The survey with the response counts of each of its vendors worked out from the prices
        ''' stored for it: all of them, and those of foods that are not cash-value-voucher foods.
        ''' </summary>
        Private Function ReadSurvey(ByVal stored As PriceSurvey) As PriceSurvey
            Dim survey As PriceSurvey = Copy(stored)
            For Each vendor As SurveyVendor In survey.SurveyVendorList
                Dim priced As SurveyProduct() = _data.SurveyProducts.Where(Function(p) p.SV_ID = vendor.ID AndAlso p.PriceAmt.HasValue).ToArray()
                vendor.ProductResponses = priced.Length
                vendor.NonCVVProductResponses = priced.Count(Function(p) _data.DetailProducts.Any(Function(d) d.ID = p.DP_ID AndAlso Not d.CashValueVoucherIn))
            Next
            Return survey
        End Function

        ''' <summary>The vendor with the peer group of its latest peer-group factors, if it has one.</summary>
        Private Function PeerGroupVendorRow(ByVal v As Vendor) As PeerGroupVendor
            Dim factors As VendorPGFactors = CurrentFactors(v)
            If factors Is Nothing OrElse Not factors.PG_ID.HasValue Then Return Nothing
            Dim row As PeerGroupVendor = Project(Of PeerGroupVendor)(v)
            row.PeerGroupID = factors.PG_ID.Value
            row.PGStoreTypeCd = factors.PGStoreTypeCd
            row.WIC50Percent = factors.WIC50Percent
            Dim peerGroup As ReferenceCode = CodeById(PeerGroupCategory, factors.PG_ID)
            row.PeerGroupNumber = If(peerGroup IsNot Nothing AndAlso peerGroup.Number.HasValue, peerGroup.Number.Value, 0)
            Return row
        End Function

        Private Shared Function PriceHistoryRow(ByVal price As ContainerPeerGroup) As ContainerPeerGroupReadOnly
            Dim row As ContainerPeerGroupReadOnly = Project(Of ContainerPeerGroupReadOnly)(price)
            row.ContainerPeerGroupID = price.ID
            Return row
        End Function

#End Region

        ''' <summary>The in-process session lasts as long as the program that holds this server.</summary>
        Public Function IsMySessionGood() As Boolean Implements IVendorManagementProxyService.IsMySessionGood
            Return True
        End Function

#Region " Vendors "

        Public Function GetAllVendorReadOnly() As VendorReadOnlyDatasetEntity Implements IVendorManagementProxyService.GetAllVendorReadOnly
            SyncLock _lock
                Return New VendorReadOnlyDatasetEntity With {.VendorReadOnlyList = _data.Vendors.OrderBy(Function(v) v.FFVendorID).Select(Function(v) ReadOnlyVendor(v)).ToArray()}
            End SyncLock
        End Function

        Public Function GetVendor(ByVal id As Guid) As VendorDatasetEntity Implements IVendorManagementProxyService.GetVendor
            SyncLock _lock
                Dim result As New VendorDatasetEntity
                Dim stored As Vendor = FindVendor(id)
                If stored IsNot Nothing Then result.VendorList = {ReadVendor(stored)}
                Return result
            End SyncLock
        End Function

        Public Function SaveVendor(ByVal vendorId As Guid, ByVal data As VendorDatasetEntity) As VendorDatasetEntity Implements IVendorManagementProxyService.SaveVendor
            SyncLock _lock
                _data.Vendors = Merge(_data.Vendors, data.VendorList, data.VendorDeletedList)
                Return GetVendor(vendorId)
            End SyncLock
        End Function

        ''' <summary>
        ''' The whole vendor tree, investigations and operations newest first, with its violation
        ''' summary and event history worked out.
        ''' </summary>
        Private Function ReadVendor(ByVal stored As Vendor) As Vendor
            Dim v As Vendor = Copy(stored)
            v.VendorInvestigationList = v.VendorInvestigationList.OrderByDescending(Function(i) i.RecordedDt).ToArray()
            v.VendorOperationsList = v.VendorOperationsList.OrderByDescending(Function(o) o.RecordedDt).ThenByDescending(Function(o) o.InsertDt).ToArray()
            v.VendorViolationSummaryList = ViolationSummary(v)
            v.EventLogsList = EventLog(v)
            NameArfRows(v.ARFList)
            Return v
        End Function

        Private Shared Function ReadOnlyVendor(ByVal v As Vendor) As VendorReadOnly
            Dim row As VendorReadOnly = Project(Of VendorReadOnly)(v)
            row.VendorStatusReadOnlyList = StatusesNewestFirst(v).Select(Function(s) Project(Of VendorStatusReadOnly)(s)).ToArray()
            row.VendorOperationsReadOnlyList = v.VendorOperationsList.OrderByDescending(Function(o) o.RecordedDt).ThenByDescending(Function(o) o.InsertDt).Select(Function(o) Project(Of VendorOperationsReadOnly)(o)).ToArray()
            Return row
        End Function

        ''' <summary>Violations of routine monitorings, investigation activities and feedback, newest first.</summary>
        Private Function ViolationSummary(ByVal v As Vendor) As VendorViolationSummary()
            Dim rows As New List(Of VendorViolationSummary)
            For Each m As VendorRoutineMonitoring In v.VendorRoutineMonitoringList
                rows.AddRange(m.RoutineMonitoringViolationList.Select(Function(x) ViolationRow(v.ID, x.ViolationDt, x.VVio_ID, x.SanctionPts, "Monitoring")))
            Next
            For Each activity As VendorInvestActivity In v.VendorInvestigationList.SelectMany(Function(i) i.VendorInvestActivityList)
                rows.AddRange(activity.VendorInvActViolationList.Select(Function(x) ViolationRow(v.ID, x.ViolationDt, x.VVio_ID, x.SanctionPts, "Investigations")))
            Next
            For Each f As VendorFeedback In v.VendorFeedbackList
                rows.AddRange(f.VendorFeedbackViolationList.Select(Function(x) ViolationRow(v.ID, x.ViolationDt, x.VVio_ID, x.SanctionPts, "Feedback")))
            Next
            Return rows.OrderByDescending(Function(r) r.ViolationDate).ToArray()
        End Function

        Private Function ViolationRow(ByVal vendorId As Guid, ByVal violationDt As Date, ByVal violationTypeId As Guid, ByVal points As Short, ByVal origin As String) As VendorViolationSummary
            Dim violationType As ReferenceCode = CodeById(ViolationCategory, violationTypeId)
            Return New VendorViolationSummary With {.VendID = vendorId, .ViolationDate = violationDt, .ViolationPoint = points, .Origin = origin,
                                                    .ViolationType = If(violationType Is Nothing, String.Empty, violationType.Description)}
        End Function

        ''' <summary>Status, training and risk changes, newest first.</summary>
        Private Function EventLog(ByVal v As Vendor) As EventLogs()
            Dim rows As New List(Of EventLogs)
            rows.AddRange(v.VendorStatusList.Select(Function(s) EventRow(v.ID, "Status Change", Describe(StatusCategory, s.VendorStatusCd), s.RecordedDt, s.ModifyStfpID)))
            rows.AddRange(v.VendorTrainingList.Select(Function(t) EventRow(v.ID, "Training Change", Describe(TrainingCategory, t.TrainReasonCd), t.RecordedDt, t.ModifyStfpID)))
            For Each r As VendorRisk In v.VendorRiskList
                Dim riskType As ReferenceCode = CodeById(RiskCategory, r.VRT_ID)
                rows.Add(EventRow(v.ID, "Risk Change", If(riskType Is Nothing, String.Empty, riskType.Description), r.EffectiveDt, r.ModifyStfpID))
            Next
            Return rows.OrderByDescending(Function(r) r.EventDate).ToArray()
        End Function

        Private Function EventRow(ByVal vendorId As Guid, ByVal eventType As String, ByVal description As String, ByVal eventDate As Date, ByVal modifier As Guid) As EventLogs
            Dim staff As ReferenceCode = CodeById(StaffCategory, modifier)
            Return New EventLogs With {.VendId = vendorId, .EventType = eventType, .EventDescription = description, .EventDate = eventDate,
                                       .Modifier = If(staff Is Nothing, String.Empty, staff.Description)}
        End Function

#End Region

#Region " Redemption summary (RSR) "

        ''' <summary>
        ''' The vendor's header with its current status and peer group; its auto-recon files and
        ''' claim-error files created in the window; its adjustments recorded in the window or
        ''' pointed to by those files; its notices of change and scanned documents.
        ''' </summary>
        Public Function GetRSRVendor(ByVal id As Guid, ByVal startDate As Date, ByVal endDate As Date) As VendorRSRDatasetEntity Implements IVendorManagementProxyService.GetRSRVendor
            SyncLock _lock
                Dim result As New VendorRSRDatasetEntity
                Dim v As Vendor = FindVendor(id)
                If v Is Nothing Then Return result

                Dim rsr As RSRVendor = Project(Of RSRVendor)(v)
                Dim status As VendorStatus = CurrentStatus(v, Nothing)
                If status IsNot Nothing Then
                    rsr.StatusCodeDc = Describe(StatusCategory, status.VendorStatusCd)
                    rsr.RecordedDt = status.RecordedDt
                End If
                Dim factors As VendorPGFactors = CurrentFactors(v)
                If factors IsNot Nothing Then
                    Dim peerGroup As ReferenceCode = CodeById(PeerGroupCategory, factors.PG_ID)
                    If peerGroup IsNot Nothing Then rsr.PeergroupNumber = peerGroup.Number
                End If

                rsr.ARFList = CopyAll(v.ARFList.Where(Function(a) InWindow(If(a.FileCreateDtTime, a.SettlementDt), startDate, endDate)))
                NameArfRows(rsr.ARFList)
                Dim linked As List(Of Guid) = rsr.ARFList.Select(Function(a) a.VendorAdj_ID).Concat(rsr.ARFList.SelectMany(Function(a) a.ARFD5List).Select(Function(d) d.VendorAdj_ID)).
                    Where(Function(x) x.HasValue).Select(Function(x) x.Value).ToList()
                rsr.VendorAdjustmentList = _data.VendorAdjustments.Where(Function(a) a.Vend_ID = id AndAlso (linked.Contains(a.ID) OrElse (a.RecordedDt >= startDate AndAlso a.RecordedDt <= endDate))).
                    OrderBy(Function(a) a.RecordedDt).Select(Function(a) ReadAdjustment(v, a)).ToArray()
                rsr.ClaimErrorFileList = CopyAll(_data.ClaimErrorFiles.Where(Function(c) c.Vend_ID = id AndAlso c.FileCreateDtTime >= startDate AndAlso c.FileCreateDtTime <= endDate))
                rsr.VendorNoticeofChangeList = CopyAll(_data.VendorNoticeofChanges.Where(Function(n) n.Vend_ID = id))
                rsr.ScannedDocumentList = CopyAll(v.ScannedDocumentList)
                result.RSRVendorList = {rsr}
                Return result
            End SyncLock
        End Function

        ''' <summary>
        ''' Header changes go to the vendor; files and scanned documents merge into the vendor tree;
        ''' adjustments, claim-error files and notices merge into their own stores.
        ''' </summary>
        Public Function SaveRSRVendor(ByVal id As Guid, ByVal startDate As Date, ByVal endDate As Date, ByVal data As VendorRSRDatasetEntity) As VendorRSRDatasetEntity Implements IVendorManagementProxyService.SaveRSRVendor
            SyncLock _lock
                For Each rsr As RSRVendor In data.RSRVendorList
                    Dim v As Vendor = FindVendor(rsr.ID)
                    If v Is Nothing Then Continue For
                    If rsr.isNew OrElse rsr.isChanged Then CopyValues(rsr, v)
                    v.ARFList = Merge(v.ARFList, rsr.ARFList, rsr.ARFDeletedList)
                    v.ScannedDocumentList = Merge(v.ScannedDocumentList, rsr.ScannedDocumentList, rsr.ScannedDocumentDeletedList)
                    _data.VendorAdjustments = Merge(_data.VendorAdjustments, rsr.VendorAdjustmentList, rsr.VendorAdjustmentDeletedList)
                    _data.ClaimErrorFiles = Merge(_data.ClaimErrorFiles, rsr.ClaimErrorFileList, rsr.ClaimErrorFileDeletedList)
                    _data.VendorNoticeofChanges = Merge(_data.VendorNoticeofChanges, rsr.VendorNoticeofChangeList, rsr.VendorNoticeofChangeDeletedList)
                Next
                Return GetRSRVendor(id, startDate, endDate)
            End SyncLock
        End Function

        ''' <summary>The adjustment with the D5 lines of the vendor's files that point to it.</summary>
        Private Shared Function ReadAdjustment(ByVal v As Vendor, ByVal stored As VendorAdjustment) As VendorAdjustment
            Dim adjustment As VendorAdjustment = Copy(stored)
            adjustment.ARFD5AdjustmentList = (From a In v.ARFList From d In a.ARFD5List
                                              Where d.VendorAdj_ID.Equals(stored.ID)
                                              Select New ARFD5Adjustment With {.Vend_ID = v.ID, .AdjustAmt = d.AdjustAmt, .FileNm = a.FileNm, .VendorAdj_ID = stored.ID}).ToArray()
            Return adjustment
        End Function

        ''' <summary>Fills the file names that D4 and D5 lines show from their file.</summary>
        Private Shared Sub NameArfRows(ByVal files As ARF())
            For Each a As ARF In files
                For Each d As ARFD4 In a.ARFD4List
                    d.ARFFileName = a.FileNm
                    d.ARFName = a.FileNm
                Next
                For Each d As ARFD5 In a.ARFD5List
                    d.ARFName = a.FileNm
                Next
            Next
        End Sub

        Private Shared Function InWindow(ByVal value As Nullable(Of DateTimeOffset), ByVal startDate As Date, ByVal endDate As Date) As Boolean
            Return value.HasValue AndAlso value.Value.LocalDateTime >= startDate AndAlso value.Value.LocalDateTime <= endDate
        End Function

#End Region

#Region " Food instruments "

        Public Function GetFI(ByVal fiNumber As Integer) As FIDatasetEntity Implements IVendorManagementProxyService.GetFI
            SyncLock _lock
                Return ReadFIs(fiNumber.ToString(CultureInfo.InvariantCulture))
            End SyncLock
        End Function

        ''' <summary>
        ''' Upserts every FI by ID. A reissue to the vendor (ReissuedToVendorIn with an
        ''' OriginalFINr) also marks the FI it replaces as reissued to the vendor.
        ''' </summary>
        Public Function SaveFI(ByVal fiNumber As String, ByVal data As FIDatasetEntity) As FIDatasetEntity Implements IVendorManagementProxyService.SaveFI
            SyncLock _lock
                _data.FIs = Merge(_data.FIs, data.FIList, data.FIDeletedList)
                For Each reissue As FI In data.FIList.Where(Function(f) f.ReissuedToVendorIn AndAlso Not String.IsNullOrWhiteSpace(f.OriginalFINr))
                    For Each original As FI In _data.FIs.Where(Function(f) f.ID <> reissue.ID AndAlso SameFINumber(f.FI_Nr, reissue.OriginalFINr))
                        original.ReissuedToVendorIn = True
                    Next
                Next
                Return ReadFIs(fiNumber)
            End SyncLock
        End Function

        ''' <summary>The redemption of each FI with this number redeemed at the vendor.</summary>
        Public Function GetFIRedemption(ByVal vendorId As Nullable(Of Guid), ByVal transactionNumber As String) As FIEBTRedemptionDataSetEntity Implements IVendorManagementProxyService.GetFIRedemption
            SyncLock _lock
                Return New FIEBTRedemptionDataSetEntity With {.FiRedemptionList = (
                    From f In _data.FIs
                    Where f.RedemptionDt.HasValue AndAlso SameFINumber(f.FI_Nr, transactionNumber) AndAlso (Not vendorId.HasValue OrElse f.Vend_ID.Equals(vendorId.Value))
                    Select New FiRedemption With {.RedemptionDt = f.RedemptionDt, .RedemptionAmt = f.RedemptionAmt, .CardNr = String.Empty}).ToArray()}
            End SyncLock
        End Function

        Private Function ReadFIs(ByVal fiNumber As String) As FIDatasetEntity
            Return New FIDatasetEntity With {.FIList = _data.FIs.Where(Function(f) SameFINumber(f.FI_Nr, fiNumber)).Select(Function(f) ReadFI(f)).ToArray()}
        End Function

        ''' <summary>The FI with the vendor it belongs to, address and phone from the vendor's store address.</summary>
        Private Function ReadFI(ByVal stored As FI) As FI
            Dim fi As FI = Copy(stored)
            Dim v As Vendor = If(fi.Vend_ID.HasValue, FindVendor(fi.Vend_ID.Value), Nothing)
            If v IsNot Nothing Then
                Dim info As New FIVendorInfo
                Dim address As VendorAddress = StoreAddress(v)
                If address IsNot Nothing Then CopyValues(address, info)
                info.Vend_ID = v.ID
                info.FFVendorId = v.FFVendorID
                info.StoreName = v.StoreName
                Dim operations As VendorOperations = CurrentOperations(v)
                If operations IsNot Nothing Then info.VendorAchIn = operations.ACHIn
                info.PhoneNumber = v.GeneralStoreAreaCd & v.GeneralStorePhoneNr
                fi.FIVendorInfoList = {info}
            End If
            Return fi
        End Function

        ''' <summary>FI numbers are compared as numbers written without padding.</summary>
        Private Shared Function SameFINumber(ByVal stored As String, ByVal wanted As String) As Boolean
            If String.IsNullOrWhiteSpace(stored) OrElse String.IsNullOrWhiteSpace(wanted) Then Return False
            Return stored.Trim().TrimStart("0"c) = wanted.Trim().TrimStart("0"c)
        End Function

#End Region

#Region " Oversight and alerts "

        ''' <summary>
        ''' Date alerts across all vendors, each store's rows together. The four categories name
        ''' the code tables whose texts go into Var1; Var2 is the date (or the points) the link
        ''' shows.
        ''' </summary>
        Public Function VendorDateAlerts(ByVal complaintTypeCategory As String, ByVal investigationReasonCategory As String, ByVal milestoneCategory As String, ByVal trainingCategory As String, ByVal sanctionPointsThreshold As Nullable(Of Integer)) As VendorOversightEntity Implements IVendorManagementProxyService.VendorDateAlerts
            SyncLock _lock
                Dim today As Date = Date.Today
                Dim rows As New List(Of VendorDateAlerts)
                For Each v As Vendor In _data.Vendors.OrderBy(Function(x) x.StoreName).ThenBy(Function(x) x.FFVendorID)
                    ' Records with "alert me" set that are still open.
                    For Each f As VendorFeedback In v.VendorFeedbackList.Where(Function(x) x.TicklerIn AndAlso Not x.ClosedDt.HasValue)
                        rows.Add(DateAlert(v, "Feedback", Describe(complaintTypeCategory, f.ComplaintTypeCd), FormatDate(f.RecordedDt), Nothing, f.ID))
                    Next
                    For Each i As VendorInvestigation In v.VendorInvestigationList.Where(Function(x) x.TicklerIn AndAlso Not x.ClosedDt.HasValue)
                        rows.Add(DateAlert(v, "Investigation", Describe(investigationReasonCategory, i.ReasonCd), FormatDate(i.RecordedDt), Nothing, i.ID))
                    Next
                    For Each a As VendorApplication In v.VendorApplicationList
                        For Each m As ApplicationMilestone In a.ApplicationMilestoneList.Where(Function(x) x.TicklerIn.GetValueOrDefault() AndAlso Not x.ActualDt.HasValue AndAlso x.DueDt.HasValue AndAlso x.DueDt.Value.Date <= today)
                            rows.Add(DateAlert(v, "ApplicationMilestone", Describe(milestoneCategory, m.MilestoneCd), FormatDate(m.DueDt.Value), Nothing, a.ID))
                        Next
                    Next
                    ' Civil money penalties due and not paid, or paid short.
                    For Each i As VendorInvestigation In v.VendorInvestigationList
                        For Each p As CivilMoneyPenalty In i.CivilMoneyPenaltyList
                            If Not p.PaidAmt.HasValue AndAlso Not p.PaidDt.HasValue AndAlso p.DueDt.Date <= today Then
                                rows.Add(DateAlert(v, "CMPUnpaid", p.DueAmt.GetValueOrDefault().ToString(CultureInfo.CurrentCulture), FormatDate(p.DueDt), Nothing, i.ID))
                            ElseIf p.PaidAmt.HasValue AndAlso p.DueAmt.HasValue AndAlso p.PaidAmt.Value < p.DueAmt.Value Then
                                rows.Add(DateAlert(v, "Underpaid", p.PaidAmt.Value.ToString(CultureInfo.CurrentCulture), If(p.PaidDt.HasValue, FormatDate(p.PaidDt.Value), String.Empty),
                                                   p.DueAmt.Value.ToString(CultureInfo.CurrentCulture), i.ID))
                            End If
                        Next
                    Next
                    For Each t As VendorTraining In v.VendorTrainingList.Where(Function(x) x.TicklerIn AndAlso Not x.CompletedDt.HasValue AndAlso x.PlannedDt.HasValue)
                        rows.Add(DateAlert(v, If(t.PlannedDt.Value.Date >= today, "Training planned", "Training overdue"), Describe(trainingCategory, t.TrainReasonCd), FormatDate(t.PlannedDt.Value), Nothing, t.ID))
                    Next
                    ' Sanction points still counting, and actions that call for a state-agency sanction.
                    Dim points As Integer = ActivePoints(v, today)
                    If sanctionPointsThreshold.HasValue AndAlso points > 0 AndAlso points >= sanctionPointsThreshold.Value Then
                        rows.Add(DateAlert(v, "Sanctions", Nothing, points.ToString(CultureInfo.InvariantCulture), Nothing, Nothing))
                    End If
                    Dim sanctionOpen As Boolean =
                        v.VendorInvestigationList.SelectMany(Function(i) i.VendorInvestActivityList).SelectMany(Function(x) x.VendorInvestActionList).Any(Function(x) x.SASanctionsIn.GetValueOrDefault() AndAlso Not x.ActualEndDt.HasValue) OrElse
                        v.VendorFeedbackList.SelectMany(Function(f) f.VendorFeedbackActionList).Any(Function(x) x.SASanctionsIn.GetValueOrDefault() AndAlso Not x.ActualEndDt.HasValue) OrElse
                        v.VendorRoutineMonitoringList.SelectMany(Function(m) m.RoutineMonitoringActionList).Any(Function(x) x.SASanctionsIn.GetValueOrDefault() AndAlso Not x.ActualEndDt.HasValue)
                    If sanctionOpen Then rows.Add(DateAlert(v, "Violations", Nothing, points.ToString(CultureInfo.InvariantCulture), Nothing, Nothing))
                    ' Open referrals to food stamps.
                    For Each i As VendorInvestigation In v.VendorInvestigationList
                        For Each activity As VendorInvestActivity In i.VendorInvestActivityList
                            Dim type As String = Nothing
                            If String.Equals(Trimmed(activity.ActivityTypeCd), "AUDT") Then type = "Referred audit"
                            If String.Equals(Trimmed(activity.ActivityTypeCd), "COMP") Then type = "Referred buy test"
                            If type Is Nothing Then Continue For
                            For Each x As VendorInvestAction In activity.VendorInvestActionList.Where(Function(r) r.RefFSDt.HasValue AndAlso Not r.ActualEndDt.HasValue)
                                rows.Add(DateAlert(v, type, Nothing, FormatDate(x.RefFSDt.Value), i.ID.ToString(), activity.ID))
                            Next
                        Next
                    Next
                    For Each m As VendorRoutineMonitoring In v.VendorRoutineMonitoringList
                        For Each x As RoutineMonitoringAction In m.RoutineMonitoringActionList.Where(Function(r) r.RefFSDt.HasValue AndAlso Not r.ActualEndDt.HasValue)
                            rows.Add(DateAlert(v, "Referred monitoring", Nothing, FormatDate(x.RefFSDt.Value), Nothing, m.ID))
                        Next
                    Next
                    For Each f As VendorFeedback In v.VendorFeedbackList
                        For Each x As VendorFeedbackAction In f.VendorFeedbackActionList.Where(Function(r) r.RefFSDt.HasValue AndAlso Not r.ActualEndDt.HasValue)
                            rows.Add(DateAlert(v, "Referred feedback", Nothing, FormatDate(x.RefFSDt.Value), Nothing, f.ID))
                        Next
                    Next
                Next
                Return New VendorOversightEntity With {.VendorDateAlertsList = rows.ToArray()}
            End SyncLock
        End Function

        ''' <summary>
        ''' One row of counts since the look-back date: vendors active at some time in the period,
        ''' routine monitorings recorded, and buy-test and audit activities of closed and of open
        ''' investigations.
        ''' </summary>
        Public Function GetAllVendorOversights(ByVal buyTestCode As String, ByVal auditCode As String, ByVal lookBackDate As Nullable(Of Date)) As VendorOversightEntity Implements IVendorManagementProxyService.GetAllVendorOversights
            SyncLock _lock
                Dim since As Date = lookBackDate.GetValueOrDefault(Date.MinValue)
                Dim activities = (From v In _data.Vendors From i In v.VendorInvestigationList From a In i.VendorInvestActivityList
                                  Where Trimmed(a.ActivityTypeCd) = Trimmed(buyTestCode) OrElse Trimmed(a.ActivityTypeCd) = Trimmed(auditCode)
                                  Select i).ToList()
                Dim counts As New VendorOversightCounts With {
                    .Active = _data.Vendors.Count(Function(v) IsActive(CurrentStatus(v, since)) OrElse v.VendorStatusList.Any(Function(s) s.RecordedDt >= since AndAlso IsActive(s))),
                    .Monitored = _data.Vendors.Sum(Function(v) v.VendorRoutineMonitoringList.Count(Function(m) m.RecordedDt >= since)),
                    .Closed = activities.Where(Function(i) i.ClosedDt.HasValue AndAlso i.ClosedDt.Value >= since).Count(),
                    .OnGoing = activities.Where(Function(i) Not i.ClosedDt.HasValue).Count()}
                Return New VendorOversightEntity With {.VendorOversightCountsList = {counts}}
            End SyncLock
        End Function

        ''' <summary>
        ''' One row per vendor that has stayed in either pending status longer than pendingDays, or
        ''' whose latest application's contract ends within contractDays.
        ''' </summary>
        Public Function VendorStatusAlerts(ByVal status As String, ByVal pendingStatus As String, ByVal pendingDays As Integer, ByVal contractDays As Integer) As VendorOversightEntity Implements IVendorManagementProxyService.VendorStatusAlerts
            SyncLock _lock
                Dim today As Date = Date.Today
                Dim rows As New List(Of VendorStatusAlerts)
                For Each v As Vendor In _data.Vendors
                    Dim current As VendorStatus = CurrentStatus(v, Nothing)
                    Dim code As String = If(current Is Nothing, String.Empty, Trimmed(current.VendorStatusCd))
                    Dim pending As Boolean = current IsNot Nothing AndAlso (code = Trimmed(status) OrElse code = Trimmed(pendingStatus)) AndAlso (today - current.RecordedDt.Date).TotalDays > pendingDays
                    Dim application As VendorApplication = v.VendorApplicationList.OrderByDescending(Function(a) a.RecordedDt).FirstOrDefault()
                    Dim expiring As Boolean = application IsNot Nothing AndAlso application.ContractEndDt.HasValue AndAlso
                        application.ContractEndDt.Value.Date >= today AndAlso application.ContractEndDt.Value.Date <= today.AddDays(contractDays)
                    If Not (pending OrElse expiring) Then Continue For
                    Dim address As VendorAddress = StoreAddress(v)
                    Dim agency As ReferenceCode = CodeById(AgencyCategory, v.LA_ID)
                    rows.Add(New VendorStatusAlerts With {.ID = v.ID, .FFVendorID = v.FFVendorID, .Name = v.StoreName, .LA_ID = v.LA_ID,
                        .Address = If(address Is Nothing, String.Empty, address.StreetAddrLine1), .City = If(address Is Nothing, String.Empty, address.City),
                        .Status = Describe(StatusCategory, code), .LocalAgency = If(agency Is Nothing, String.Empty, agency.Description)})
                Next
                Return New VendorOversightEntity With {.VendorStatusAlertsList = rows.ToArray()}
            End SyncLock
        End Function

        Private Shared Function DateAlert(ByVal v As Vendor, ByVal type As String, ByVal var1 As String, ByVal var2 As String, ByVal var3 As String, ByVal linkId As Nullable(Of Guid)) As VendorDateAlerts
            Return New VendorDateAlerts With {.VendorID = v.ID, .LA_ID = v.LA_ID, .FFVendorID = v.FFVendorID, .StoreName = v.StoreName,
                                              .Type = type, .Var1 = var1, .Var2 = var2, .Var3 = var3, .LinkID = linkId}
        End Function

        ''' <summary>Sanction points of all the vendor's violations whose points have not ended.</summary>
        Private Shared Function ActivePoints(ByVal v As Vendor, ByVal today As Date) As Integer
            Dim counts As Func(Of Nullable(Of Date), Boolean) = Function(endDt) Not endDt.HasValue OrElse endDt.Value.Date >= today
            Return v.VendorRoutineMonitoringList.SelectMany(Function(m) m.RoutineMonitoringViolationList).Where(Function(x) counts(x.PtsEndDt)).Sum(Function(x) CInt(x.SanctionPts)) +
                v.VendorInvestigationList.SelectMany(Function(i) i.VendorInvestActivityList).SelectMany(Function(a) a.VendorInvActViolationList).Where(Function(x) counts(x.PtsEndDt)).Sum(Function(x) CInt(x.SanctionPts)) +
                v.VendorFeedbackList.SelectMany(Function(f) f.VendorFeedbackViolationList).Where(Function(x) counts(x.PtsEndDt)).Sum(Function(x) CInt(x.SanctionPts))
        End Function

        Private Shared Function FormatDate(ByVal value As Date) As String
            Return value.ToString(DateFormat, CultureInfo.InvariantCulture)
        End Function

#End Region

        Public Function GetWholesalers() As WholesalerDatasetReadOnlyEntity Implements IVendorManagementProxyService.GetWholesalers
            SyncLock _lock
                Return New WholesalerDatasetReadOnlyEntity With {.WholesalerReadOnlyList = CopyAll(_data.Wholesalers.OrderBy(Function(w) w.Name))}
            End SyncLock
        End Function

        Public Function SearchARFD4(ByVal vendorId As Guid, ByVal cardNr As Decimal, ByVal startDate As Date, ByVal endDate As Date) As ARFD4SearchDatasetEntity Implements IVendorManagementProxyService.SearchARFD4
            SyncLock _lock
                Dim result As New ARFD4SearchDatasetEntity
                Dim v As Vendor = FindVendor(vendorId)
                If v Is Nothing Then Return result
                Dim files As ARF() = CopyAll(v.ARFList)
                NameArfRows(files)
                result.ARFD4List = (From a In files From d In a.ARFD4List
                                    Where d.CardNr.HasValue AndAlso d.CardNr.Value = cardNr AndAlso d.LocalTxnDtTime.DateTime >= startDate AndAlso d.LocalTxnDtTime.DateTime <= endDate
                                    Order By d.LocalTxnDtTime
                                    Select d).ToArray()
                Return result
            End SyncLock
        End Function

        Public Function SearchVendors(ByVal vendorId As String, ByVal vendorName As String, ByVal city As String, ByVal zipCode As String, ByVal foodStampId As String, ByVal statusCodeIds As String, ByVal statusAsOfDate As Nullable(Of Date), ByVal localAgencyId As Guid, ByVal ownerId As Guid, ByVal chainId As Guid, ByVal sortOrder As String) As VendorSearchDatasetEntity Implements IVendorManagementProxyService.SearchVendors
            SyncLock _lock
                ' The status as of the end of the given day.
                Dim asOf As Nullable(Of Date) = Nothing
                If statusAsOfDate.HasValue Then asOf = statusAsOfDate.Value.Date.AddDays(1).AddTicks(-1)
                ' A status ID is the code's number or Guid in the seed.
                Dim statusCodes As List(Of String) = (From s In If(statusCodeIds, String.Empty).Split(","c) Where s.Trim().Length > 0
                                                      Let code = _data.Codes.FirstOrDefault(Function(c) c.Category = StatusCategory AndAlso
                                                          ((c.Number.HasValue AndAlso c.Number.Value.ToString(CultureInfo.InvariantCulture) = s.Trim()) OrElse String.Equals(c.ID.ToString(), s.Trim(), StringComparison.OrdinalIgnoreCase)))
                                                      Select If(code Is Nothing, Nothing, Trimmed(code.Code))).ToList()
                Dim rows As New List(Of SearchVendorDataset)
                For Each v As Vendor In _data.Vendors
                    Dim address As VendorAddress = StoreAddress(v)
                    Dim status As VendorStatus = CurrentStatus(v, asOf)
                    Dim operations As VendorOperations = CurrentOperations(v)
                    If Not String.IsNullOrWhiteSpace(vendorId) AndAlso v.FFVendorID.ToString(CultureInfo.InvariantCulture) <> vendorId.Trim().TrimStart("0"c) Then Continue For
                    If Not String.IsNullOrWhiteSpace(vendorName) AndAlso Not (Contains(v.StoreName, vendorName) OrElse Contains(v.AliasName, vendorName)) Then Continue For
                    If Not String.IsNullOrWhiteSpace(city) AndAlso (address Is Nothing OrElse Not If(address.City, String.Empty).StartsWith(city.Trim(), StringComparison.OrdinalIgnoreCase)) Then Continue For
                    If Not String.IsNullOrWhiteSpace(zipCode) AndAlso (address Is Nothing OrElse Not If(address.ZipCode, String.Empty).StartsWith(zipCode.Trim(), StringComparison.OrdinalIgnoreCase)) Then Continue For
                    If Not String.IsNullOrWhiteSpace(foodStampId) AndAlso (operations Is Nothing OrElse Trimmed(operations.FoodStampID) <> foodStampId.Trim()) Then Continue For
                    If statusCodes.Count > 0 AndAlso (status Is Nothing OrElse Not statusCodes.Contains(Trimmed(status.VendorStatusCd))) Then Continue For
                    If localAgencyId <> Guid.Empty AndAlso v.LA_ID <> localAgencyId Then Continue For
                    If ownerId <> Guid.Empty AndAlso Not v.VOwn_ID.Equals(ownerId) Then Continue For
                    If chainId <> Guid.Empty AndAlso Not v.Chain_ID.Equals(chainId) Then Continue For
                    Dim agency As ReferenceCode = CodeById(AgencyCategory, v.LA_ID)
                    rows.Add(New SearchVendorDataset With {.ID = v.ID, .FFVendorID = v.FFVendorID, .StoreName = v.StoreName, .LA_ID = v.LA_ID,
                        .StreetAddrLine1 = If(address Is Nothing, String.Empty, address.StreetAddrLine1), .City = If(address Is Nothing, String.Empty, address.City),
                        .StatusCodeDc = If(status Is Nothing, String.Empty, Describe(StatusCategory, status.VendorStatusCd)),
                        .Name = If(agency Is Nothing, String.Empty, agency.Description)})
                Next
                Return New VendorSearchDatasetEntity With {.SearchVendorDatasetList = SortSearch(rows, sortOrder).ToArray()}
            End SyncLock
        End Function

        Private Shared Function SortSearch(ByVal rows As List(Of SearchVendorDataset), ByVal sortOrder As String) As IEnumerable(Of SearchVendorDataset)
            Dim letter As String = If(String.IsNullOrEmpty(sortOrder), "I", sortOrder.Substring(0, 1))
            Dim key As Func(Of SearchVendorDataset, Object)
            Select Case letter.ToUpperInvariant()
                Case "N" : key = Function(r) r.StoreName
                Case "A" : key = Function(r) r.StreetAddrLine1
                Case "C" : key = Function(r) r.City
                Case "S" : key = Function(r) r.StatusCodeDc
                Case "L" : key = Function(r) r.Name
                Case Else : key = Function(r) r.FFVendorID
            End Select
            If letter = letter.ToLowerInvariant() Then Return rows.OrderByDescending(key)
            Return rows.OrderBy(key)
        End Function

#Region " Helpers "

        Private Function FindVendor(ByVal id As Guid) As Vendor
            Return _data.Vendors.FirstOrDefault(Function(v) v.ID = id)
        End Function

        ''' <summary>The latest status recorded up to asOf (any time when asOf has no value).</summary>
        Private Shared Function CurrentStatus(ByVal v As Vendor, ByVal asOf As Nullable(Of Date)) As VendorStatus
            Return StatusesNewestFirst(v).FirstOrDefault(Function(s) Not asOf.HasValue OrElse s.RecordedDt <= asOf.Value)
        End Function

        Private Shared Function StatusesNewestFirst(ByVal v As Vendor) As IEnumerable(Of VendorStatus)
            Return v.VendorStatusList.OrderByDescending(Function(s) s.RecordedDt).ThenByDescending(Function(s) s.InsertDt)
        End Function

        Private Shared Function CurrentOperations(ByVal v As Vendor) As VendorOperations
            Return v.VendorOperationsList.OrderByDescending(Function(o) o.RecordedDt).ThenByDescending(Function(o) o.InsertDt).FirstOrDefault()
        End Function

        Private Shared Function CurrentFactors(ByVal v As Vendor) As VendorPGFactors
            Return v.VendorPGFactorsList.OrderByDescending(Function(f) f.RecordedDt).ThenByDescending(Function(f) f.InsertDt).FirstOrDefault()
        End Function

        ''' <summary>The physical ("P") address, else the first one.</summary>
        Private Shared Function StoreAddress(ByVal v As Vendor) As VendorAddress
            Return If(v.VendorAddressList.FirstOrDefault(Function(a) Trimmed(a.AddressTypeCd) = "P"), v.VendorAddressList.FirstOrDefault())
        End Function

        Private Shared Function IsActive(ByVal status As VendorStatus) As Boolean
            Return status IsNot Nothing AndAlso Trimmed(status.VendorStatusCd) = "A"
        End Function

        ''' <summary>The text of a code in a category, or the code itself when the seed has none.</summary>
        Private Function Describe(ByVal category As String, ByVal code As String) As String
            If String.IsNullOrWhiteSpace(code) Then Return String.Empty
            Dim found As ReferenceCode = _data.Codes.FirstOrDefault(Function(c) c.Category = category AndAlso String.Equals(Trimmed(c.Code), code.Trim(), StringComparison.OrdinalIgnoreCase))
            Return If(found Is Nothing, code.Trim(), found.Description)
        End Function

        Private Function CodeById(ByVal category As String, ByVal id As Nullable(Of Guid)) As ReferenceCode
            If Not id.HasValue Then Return Nothing
            Return _data.Codes.FirstOrDefault(Function(c) c.Category = category AndAlso c.ID = id.Value)
        End Function

        Private Shared Function Trimmed(ByVal value As String) As String
            Return If(value, String.Empty).Trim()
        End Function

        Private Shared Function Contains(ByVal value As String, ByVal part As String) As Boolean
            Return value IsNot Nothing AndAlso value.IndexOf(part.Trim(), StringComparison.OrdinalIgnoreCase) >= 0
        End Function

#End Region

    End Class

End Namespace
