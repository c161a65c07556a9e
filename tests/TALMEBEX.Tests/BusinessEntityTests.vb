Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.PeerGroupController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

''' <summary>
''' The rules of the vendor business entities (part 009) that the screens and the data module rest on:
''' new/changed state and the save protocol, self-validation and its message codes, a manual transaction's
''' time, the civil money penalty amounts, and vendor authorization.
''' </summary>
Public Class BusinessEntityTests

    ''' <summary>
    ''' The results of Validation.Validate as "Key:Message" in the order the rules added them.
    ''' </summary>
    Private Shared Function Codes(ByVal results As ValidationResults) As List(Of String)
        ' Cast throws if any result is not a WICValidationResult, so a rule that adds a plain
        ' result fails the calling test. Key and Message are joined, so one string checks both the
        ' field label and the message code.
        Return results.Cast(Of WICValidationResult)().Select(Function(r) r.Key & ":" & r.Message).ToList()
    End Function

    ''' <summary>
    ''' A risk record as a translator leaves it: every stored field set and recorded in OriginalValues.
    ''' </summary>
    Private Shared Function LoadedRisk(ByVal vendorId As Guid) As cVendorRisk
        ' VInv_ID is left unset, so the value recorded for it further down is its default, and
        ' leaving it alone never counts as a change.
        Dim risk As New cVendorRisk With {.ID = Guid.NewGuid(), .Vend_ID = vendorId, .VRT_ID = Guid.NewGuid(),
                                           .EffectiveDt = New Date(2023, 1, 1), .EndDt = New Date(2023, 12, 31)}
        ' Clearing first means only the six values added below form the stored state that later
        ' edits are compared against.
        risk.OriginalValues.Clear()
        risk.OriginalValues.Add("ID", risk.ID)
        risk.OriginalValues.Add("Vend_ID", risk.Vend_ID)
        risk.OriginalValues.Add("VRT_ID", risk.VRT_ID)
        risk.OriginalValues.Add("EffectiveDt", risk.EffectiveDt)
        risk.OriginalValues.Add("EndDt", risk.EndDt)
        risk.OriginalValues.Add("VInv_ID", risk.VInv_ID)
        Return risk
    End Function

#Region "New and changed state, save protocol"

    <Fact>
    Public Sub NewRecordNeedsSaveAndLoadedRecordOnlyWhenAStoredValueDiffers()
        ' The (True, id) constructor yields a record with isNew set, so it needs a save with no
        ' stored values recorded at all. RemoveUnchanged returns False for it, which is why a new
        ' record is never pruned.
        Dim created As New cVendorRisk(True, Guid.NewGuid())
        Assert.True(created.isNew)
        Assert.True(created.CheckIfSaveNeeded())
        Assert.False(created.RemoveUnchanged())

        Dim loaded As cVendorRisk = LoadedRisk(Guid.NewGuid())
        Assert.False(loaded.isNew)
        Assert.False(loaded.isChanged)
        ' A loaded record whose values all match OriginalValues returns True from RemoveUnchanged,
        ' marking it as droppable.
        Assert.True(loaded.RemoveUnchanged())

        ' Display-only values are not recorded, so they never count as a change.
        loaded.InvestigationStatusDisplay = "Ongoing"
        Assert.False(loaded.CheckIfSaveNeeded())

        ' Setting the display date reaches EndDt, which now differs from the recorded 2023-12-31,
        ' so the record counts as changed.
        loaded.EndDtDisplay = New Date(2024, 6, 30)
        Assert.True(loaded.isChanged)
        Assert.True(loaded.CheckIfSaveNeeded())

        ' Writing back the recorded value clears isChanged. The change state is worked out by
        ' comparing with OriginalValues, not kept as a flag that stays set.
        loaded.EndDt = New Date(2023, 12, 31)
        Assert.False(loaded.isChanged)
    End Sub

    <Fact>
    Public Sub VendorSaveCoversChildrenAndPendingDeletes()
        Dim vendor As New cVendor()
        ' Only ID is recorded for the vendor itself, so the vendor counts as unchanged and any
        ' save need must come from its risk list.
        vendor.OriginalValues.Add("ID", vendor.ID)
        Dim unchangedRisk As cVendorRisk = LoadedRisk(vendor.ID)
        Dim editedRisk As cVendorRisk = LoadedRisk(vendor.ID)
        vendor.cVendorRiskList.Add(unchangedRisk)
        vendor.cVendorRiskList.Add(editedRisk)
        Assert.False(vendor.CheckIfSaveNeeded())

        ' Changing one child is enough to make the parent report that a save is needed.
        editedRisk.VRT_ID = Guid.NewGuid()
        Assert.True(vendor.CheckIfSaveNeeded())

        ' A removed record that was never stored is dropped; a stored one stays to be deleted.
        vendor.cVendorRiskDeletedList.Add(New cVendorRisk(True, vendor.ID))
        vendor.cVendorRiskDeletedList.Add(LoadedRisk(vendor.ID))

        ' False, because the edited risk is still waiting to be saved. The unchanged risk is
        ' pruned from the live list, and the never-stored record is pruned from the deleted list.
        Assert.False(vendor.RemoveUnchanged())
        Assert.Equal(New cVendorRisk() {editedRisk}, vendor.cVendorRiskList.ToArray())
        Assert.Equal(1, vendor.cVendorRiskDeletedList.Count)
        Assert.False(vendor.cVendorRiskDeletedList(0).isNew)
    End Sub

#End Region

#Region "Validation and its messages"

    <Fact>
    Public Sub RiskReportsEachMissingFieldThenTheDateOrder()
        ' A new risk gives one 9001 result per missing field, in the order Effective Date, Risk
        ' End Date, Risk Type. The date-order rule adds nothing while the dates are missing.
        Dim results As ValidationResults = Validation.Validate(New cVendorRisk(True, Guid.NewGuid()))
        Assert.Equal(New String() {"Effective Date:9001", "Risk End Date:9001", "Risk Type:9001"}, Codes(results))

        Dim risk As cVendorRisk = LoadedRisk(Guid.NewGuid())
        Assert.True(Validation.Validate(risk).IsValid)

        ' With the effective date one day after the end date, the only result is 9022.
        risk.EffectiveDt = risk.EndDt.AddDays(1)
        results = Validation.Validate(risk)
        Dim order As WICValidationResult = results.Cast(Of WICValidationResult)().Single()
        Assert.Equal("9022", order.Message)
        ' The later field comes first, filling {0} of the message.
        Assert.Equal(New String() {"Risk End Date", "Effective Date"}, order.Parameters)

        ' Equal dates pass, so the order rule rejects only a start that is strictly later than the
        ' end.
        risk.EffectiveDt = risk.EndDt
        Assert.True(Validation.Validate(risk).IsValid)
    End Sub

    <Fact>
    Public Sub AchRoutingNumberNeedsNineDigitsAndTheAbaCheckDigit()
        ' These fields satisfy every other operations rule, so the results below come from the
        ' routing number alone.
        Dim operation As New cVendorOperations() With {.ACHIn = True, .ACHDataCd = "V", .ACHBankName = "First Bank",
                                                      .ACHAccountNumber = "123456", .ACHAcctTypeCd = "C",
                                                      .TipStoreTypeCd = "S", .ScannersCd = "NO", .TimeZone = "E"}
        ' ABA weights 3,7,1 repeat over the nine digits. Here 0·3+1·7+1·1+0+0+0+0+1·7+5·1 = 20, a
        ' multiple of 10, so the number is valid.
        operation.ACHRoutingNumber = "011000015"
        Assert.True(Validation.Validate(operation).IsValid)

        ' Eight digits give only the length message 9043. The check-digit rule is not also
        ' reported.
        operation.ACHRoutingNumber = "01100001"
        Assert.Equal(New String() {"Routing Number:9043"}, Codes(Validation.Validate(operation)))

        ' The first eight digits weigh 15, so the check digit must be (10 − 5) mod 10 = 5. An
        ' ending of 6 gives 29671 with "5" as the second parameter.
        operation.ACHRoutingNumber = "011000016"
        Dim wrongDigit As WICValidationResult = Validation.Validate(operation).Cast(Of WICValidationResult)().Single()
        Assert.Equal("29671", wrongDigit.Message)
        ' The message shows the number entered and the digit it should end with.
        Assert.Equal(New String() {"011000016", "5"}, wrongDigit.Parameters)
        ' A letter in the number, pasted past the box's filter, gives the same message.
        operation.ACHRoutingNumber = "0110a0015"
        Assert.Equal("29671", Validation.Validate(operation).Cast(Of WICValidationResult)().Single().Message)

        ' Bank details are checked only for the vendor's own ACH data.
        operation.ACHDataCd = "C"
        Assert.True(Validation.Validate(operation).IsValid)
    End Sub

    <Fact>
    Public Sub VendorAddressInUseNeedsALineOrPoBoxAndWellFormedZip()
        Dim vendor As New cVendor()
        Dim address As New cVendorAddress(True, vendor.ID, Nothing) With {.Parent = vendor, .AddressTypeCd = "P", .AddressUseCd = "V",
                                                                        .City = "Dover", .State = "DE", .CountyNm = "Kent", .ZipCode = "19901"}
        vendor.cVendorAddressList.Add(address)
        Assert.Equal(New String() {"Address Line 1:9089"}, Codes(Validation.Validate(address)))

        ' A PO box alone meets the line requirement. A four-digit zip then gives 9056 and a
        ' three-digit Plus 4 gives 9002, reported in that order.
        address.POBox = "12"
        address.ZipCode = "1990"
        address.ZipPlus4 = "123"
        Assert.Equal(New String() {"Zip Code:9056", "Zip Plus 4:9002"}, Codes(Validation.Validate(address)))

        ' A chain address is validated where it is kept, not here.
        address.AddressUseCd = "C"
        Assert.True(Validation.Validate(address).IsValid)
    End Sub

    <Fact>
    Public Sub VendorPhoneNumbersNeedTenDigits()
        ' Vendor ID, store name and LA_ID are filled so that the phone rules are the only ones
        ' that can fail.
        Dim vendor As New cVendor(True, "302") With {.FFVendorID = 1234, .StoreName = "Corner Market", .LA_ID = Guid.NewGuid()}
        ' Both the punctuated and the bare form pass, so the rule counts digits and ignores
        ' formatting characters.
        vendor.GSPhoneNumber = "(302) 555-0100"
        vendor.RCPhoneNumber = "3025550101"
        Assert.True(Validation.Validate(vendor).IsValid)

        ' Only eight digits remain once punctuation and spaces are ignored, so 9055 is reported
        ' under the label "General Store Number".
        vendor.GSPhoneNumber = "(302) 555-01  "
        Assert.Equal(New String() {"General Store Number:9055"}, Codes(Validation.Validate(vendor)))
    End Sub

#End Region

#Region "Transactions"

    <Fact>
    Public Sub ClearingTheTimeOfAManualTransactionKeepsItsOffset()
        Dim transaction As New cRoutineMonitoringBuyTransaction(True, Guid.NewGuid()) With {.ManualIn = True}
        transaction.LocalTxnDtTime = New DateTimeOffset(2024, 5, 1, 14, 30, 0, TimeSpan.FromHours(-5))
        ' Clearing the display time on a manual transaction sets the time to midnight and keeps
        ' the date and the −5 hour offset rather than dropping the value.
        transaction.DisplayTime = Nothing
        Assert.Equal(New DateTimeOffset(2024, 5, 1, 0, 0, 0, TimeSpan.FromHours(-5)), transaction.LocalTxnDtTime.Value)
    End Sub

#End Region

#Region "Civil money penalty"

    ''' <summary>
    ''' An investigation of a vendor with three months of redemptions, newest last in the list.
    ''' </summary>
    Private Shared Function CmpInvestigation() As cVendorInvestigation
        Dim vendor As New cVendor(True, "302")
        vendor.cVendorMonthlySalesList.Add(New cVendorMonthlySales With {.CountMonth = New Date(2024, 1, 1), .RedemptionAmt = 5000D})
        vendor.cVendorMonthlySalesList.Add(New cVendorMonthlySales With {.CountMonth = New Date(2024, 2, 1), .RedemptionAmt = 900D})
        ' A month with no redemption amount still takes one of the months used for the average.
        vendor.cVendorMonthlySalesList.Add(New cVendorMonthlySales With {.CountMonth = New Date(2024, 3, 1), .RedemptionAmt = Nothing})
        vendor.cVendorMonthlySalesList.Add(New cVendorMonthlySales With {.CountMonth = New Date(2024, 4, 1), .RedemptionAmt = 1200D})
        ' These settings give a 3-month average, a 10% rate, 6 disqualification months and a cap
        ' of 10000.
        Return New cVendorInvestigation(True, vendor) With {.CmpNumberOfMonthsToDetermineAverage = 3,
                                                            .CmpAverageMonthyRedemptionPercentage = 0.1D,
                                                            .CMPDisqMonthNr = CByte(6),
                                                            .CmpMaximumAssessedAllowed = 10000D}
    End Function

    <Fact>
    Public Sub AssessedAmountAveragesTheNewestMonthsAndIsCappedByTheMaximum()
        Dim investigation As cVendorInvestigation = CmpInvestigation()
        ' (1200 + nothing + 900) / 3 = 700, times 10% times 6 months.
        Assert.Equal(420D, investigation.ComputeAssessedAmount())

        ' Choosing sanction "C" stores the computed amount in CMPAssessmentAmt.
        investigation.ResultingSanctionCdDisplay = "C"
        Assert.Equal(420D, investigation.CMPAssessmentAmt.Value)

        ' A waived penalty has no amount.
        investigation.CMPWaiverInDisplay = True
        Assert.Null(investigation.CMPAssessmentAmt)

        ' Any other sanction drops the amount.
        investigation.ResultingSanctionCdDisplay = "WIC"
        Assert.Null(investigation.CMPAssessmentAmt)

        Dim capped As cVendorInvestigation = CmpInvestigation()
        ' The cap wins when it is below the computed 420, so the stored amount becomes 300.
        capped.CmpMaximumAssessedAllowed = 300D
        capped.ResultingSanctionCdDisplay = "C"
        Assert.Equal(300D, capped.CMPAssessmentAmt.Value)
    End Sub

    <Fact>
    Public Sub BalanceRunsThroughTheInstallmentsAndLeavingCmpMarksThemDeleted()
        Dim investigation As cVendorInvestigation = CmpInvestigation()
        investigation.ResultingSanctionCdDisplay = "C"
        Dim first As New cCivilMoneyPenalty(True, investigation) With {.PaidAmt = 100D}
        Dim second As New cCivilMoneyPenalty(True, investigation) With {.PaidAmt = 50D}
        investigation.CivilMoneyPenalties.Add(first)
        investigation.CivilMoneyPenalties.Add(second)

        ' Total paid adds up the installments, 100 + 50 = 150, and the balance is the assessment
        ' less that total, 420 − 150 = 270.
        Assert.Equal(150D, investigation.CmpTotalPaid.Value)
        Assert.Equal(270D, investigation.CmpBalanceDue.Value)

        ' ComputeBalance walks the installments in list order. Each starts where the previous one
        ' left off: 420, then 420 − 100 = 320, ending at 320 − 50 = 270.
        investigation.ComputeBalance()
        Assert.Equal(420D, first.StartingBalance)
        Assert.Equal(320D, second.StartingBalance)
        Assert.Equal(270D, second.BalanceDue)

        ' Leaving the "C" sanction moves every installment, in its original order, to the deleted
        ' list so the stored rows can be removed. It also clears the balance.
        investigation.ResultingSanctionCdDisplay = "SNAP"
        Assert.Empty(investigation.cCivilMoneyPenaltyList)
        Assert.Equal(New cCivilMoneyPenalty() {first, second}, investigation.cCivilMoneyPenaltyDeletedList.ToArray())
        Assert.Null(investigation.CmpBalanceDue)
    End Sub

#End Region

#Region "Vendor status and authorization"

    ''' <summary>
    ''' A new vendor (pending status) with one application whose checklists are all empty, and a
    ''' peer group factor pointing at a group with the given number.
    ''' </summary>
    Private Shared Function VendorReadyForAuthorization(ByVal peerGroupNumber As Integer) As cVendor
        Dim vendor As New cVendor(True, "302")
        ' The peer group number decides eligibility: 3 allows authorization and 0 blocks it.
        Dim group As New cPeerGroup With {.ID = Guid.NewGuid(), .PeerGroupNumber = peerGroupNumber}
        vendor.cVendorPGFactorsList.Add(New cVendorPGFactors(True, vendor.ID) With {.PG_ID = group.ID,
                                                                                  .PeerGroups = New ClientList(Of cPeerGroup) From {group}})
        ' With an application recorded today, GetCurrentApplication has a record to return.
        vendor.cVendorApplicationList.Add(New cVendorApplication() With {.RecordedDt = Date.Today})
        Return vendor
    End Function

    <Fact>
    Public Sub AuthorizingAQualifiedVendorMakesItActive()
        Dim vendor As cVendor = VendorReadyForAuthorization(3)
        Assert.Equal("P", vendor.StatusCd.Trim())
        Assert.True(vendor.MayBeAuthorized())

        Dim application As cVendorApplication = vendor.GetCurrentApplication()
        ' Authorizing a pending vendor sets status "A" with reason "IA" and stamps today as both
        ' the authorization date and the contract start.
        vendor.Authorize(3, application)

        Assert.Equal("A", vendor.StatusCd.Trim())
        Dim active As cVendorStatus = vendor.cVendorStatusList.Single(Function(s) s.VendorStatusCd.Trim() = "A")
        Assert.Equal("IA", active.StatusChgReasonCd.Trim())
        Assert.Equal(New Date?(Date.Today), application.AuthorizationDt)
        Assert.Equal(New Date?(Date.Today), application.ContractStartDt)
    End Sub

    <Fact>
    Public Sub AuthorizationIsRejectedWithoutAPeerGroupOrWithADoNotAuthorizeAnswer()
        Dim noGroup As cVendor = VendorReadyForAuthorization(0)
        Assert.False(noGroup.MayBeAuthorized())
        ' Authorize still runs on a vendor that fails MayBeAuthorized, but it records an inactive
        ' "I" status with reason "AU" at the head of the list instead of activating it.
        noGroup.Authorize(3, noGroup.GetCurrentApplication())
        ' The rejection goes first in the list.
        Assert.Equal("I", noGroup.cVendorStatusList(0).VendorStatusCd.Trim())
        Assert.Equal("AU", noGroup.cVendorStatusList(0).StatusChgReasonCd.Trim())

        Dim refused As cVendor = VendorReadyForAuthorization(3)
        ' A "DNA" selection exception on the current application is enough to block authorization
        ' even with a valid peer group.
        refused.GetCurrentApplication().SelectionExceptionCd = "DNA"
        Assert.False(refused.MayBeAuthorized())
    End Sub

    <Fact>
    Public Sub ReauthorizationExtendsTheContractFromTheCurrentEnd()
        Dim vendor As cVendor = VendorReadyForAuthorization(3)
        Dim application As cVendorApplication = vendor.GetCurrentApplication()
        ' A previous authorization date makes the call a reauthorization, which gives reason "R"
        ' instead of "IA".
        application.AuthorizationDt = New Date(2021, 7, 1)
        application.ContractEndDt = New Date(2024, 6, 30)

        vendor.Authorize(3, application)

        Dim active As cVendorStatus = vendor.cVendorStatusList.Single(Function(s) s.VendorStatusCd.Trim() = "A")
        Assert.Equal("R", active.StatusChgReasonCd.Trim())
        ' The new contract starts the day after the old end, 2024-06-30 + 1 day, and in this case
        ' ends three years after the old end, on 2027-06-30.
        Assert.Equal(New Date?(New Date(2024, 7, 1)), application.ContractStartDt)
        Assert.Equal(New Date?(New Date(2027, 6, 30)), application.ContractEndDt)
    End Sub

#End Region

End Class
