' Holds one vendor investigation record, with three child lists: civil money penalties,
' investigation activities and appeals. Each child list is paired with a deleted list that keeps
' children taken off the screen until a save removes them. CheckIfSaveNeeded, RemoveUnchanged and
' CloneMe each walk the record and all three live lists, so a new child list has to be added to
' each of them. Display properties bound by a screen recompute the assessed penalty from the
' parent vendor's monthly redemptions and raise PropertyChanged for the values that depend on
' them. Validate runs one of two rule sets, chosen by IsValidationFromCmp, and then chains penalty
' balances through ComputeBalance.
Imports System
Imports System.ComponentModel
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

''' <summary>
''' HasSelfValidation makes Enterprise Library validation call the method marked SelfValidation
''' (Validate below) when this object is validated. Serializable lets the object and its child lists
''' travel as a whole.
''' </summary>
<Serializable(), HasSelfValidation()> _
Public Class cVendorInvestigation
    Inherits cWICBusinessObject
    Implements INotifyPropertyChanged

#Region " Class Members "

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _RecordedDt As Date
    Private _ReasonCd As String
    ''' <summary>
    ''' Nothing means the investigation is still open. IsClosedInCurrentFederalFiscalYear treats it
    ''' as Date.MaxValue, and Validate reports it when the status is completed.
    ''' </summary>
    Private _ClosedDt As Nullable(Of Date)
    Private _InvestigativeStatusCd As String
    Private _ResultingSanctionCd As String
    Private _TicklerIn As Boolean
    Private _AppealedIn As Boolean
    Private _CMPWaiverIn As Boolean
    Private _CMPReasonCd As String
    ''' <summary>
    ''' Validate requires this date while CmpDataEnabled is true, and CMPWaiverInDisplay clears it
    ''' when the waiver is switched on.
    ''' </summary>
    Private _CMPAssessmentDt As Nullable(Of Date)
    Private _CMP798LineCd As String
    Private _CMPDescription As String
    Private _Comments As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    ''' <summary>
    ''' Set to Nothing by CalculateAssessedAmount whenever the sanction is not a civil money penalty
    ''' or the waiver is on. Otherwise it holds the computed amount, capped at
    ''' CmpMaximumAssessedAllowed.
    ''' </summary>
    Private _CMPAssessmentAmt As Nullable(Of Decimal)
    ''' <summary>
    ''' Multiplies the average redemption in ComputeAssessedAmount. As a Byte it holds 0 to 255, and
    ''' Validate rejects 0 when CMP data is enabled.
    ''' </summary>
    Private _CMPDisqMonthNr As Nullable(Of Byte)
    Private _OutsideOrgCd As String
    Private _SNAPSanctionCd As String
    Private _WICSanctionCd As String
    Private _ReferredToSNAPDt As Nullable(Of DateTimeOffset)
    Private _ReferredToSNAPDtAsSaved As Nullable(Of DateTimeOffset)
    Private _ReferredToSNAPDtDate As Nullable(Of Date)
    Private _ReferredToWICDt As Nullable(Of DateTimeOffset)
    Private _ReferredToWICDtAsSaved As Nullable(Of DateTimeOffset)
    Private _ReferredToWICDtDate As Nullable(Of Date)


    ''' <summary>
    ''' Each live list has a matching deleted list. A non-empty deleted list alone makes
    ''' CheckIfSaveNeeded return True, and RemoveUnchanged discards only deleted entries still
    ''' flagged isNew.
    ''' </summary>
    Private _cCivilMoneyPenaltyList As New ClientList(Of cCivilMoneyPenalty)
    Private _cCivilMoneyPenaltyDeletedList As New ClientList(Of cCivilMoneyPenalty)
    Private _cVendorInvestActivityList As New ClientList(Of cVendorInvestActivity)
    Private _cVendorInvestActivityDeletedList As New ClientList(Of cVendorInvestActivity)
    Private _cVendorInvestAppealList As New ClientList(Of cVendorInvestAppeal)
    Private _cVendorInvestAppealDeletedList As New ClientList(Of cVendorInvestAppeal)

#End Region


#Region " Properties "

    ''' <summary>
    ''' Guid.Empty, the value after the parameterless constructor, makes DisplayDate return an empty
    ''' string. SetKey gives new records a fresh GUID.
    ''' </summary>
    Public Overridable Property ID() As Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal Value As Guid)
            Me._ID = Value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Guid
        Get
            Return Me._Vend_ID
        End Get
        Set(ByVal Value As Guid)
            Me._Vend_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' Validate compares only the date part of this value with ClosedDt, and DisplayDate formats it
    ''' for the screen.
    ''' </summary>
    Public Overridable Property RecordedDt() As Date
        Get
            Return Me._RecordedDt
        End Get
        Set(ByVal Value As Date)
            Me._RecordedDt = Value
        End Set
    End Property

    Public Overridable Property ReasonCd() As String
        Get
            Return Me._ReasonCd
        End Get
        Set(ByVal Value As String)
            Me._ReasonCd = Value
        End Set
    End Property

    Public Overridable Property ClosedDt() As Nullable(Of Date)
        Get
            Return Me._ClosedDt
        End Get
        Set(ByVal Value As Nullable(Of Date))
            Me._ClosedDt = Value
        End Set
    End Property

    ''' <summary>
    ''' A trimmed, case-insensitive "C" makes IsCompleted true and "O" makes IsOngoing true.
    ''' Validate requires a value in its non-CMP mode.
    ''' </summary>
    Public Overridable Property InvestigativeStatusCd() As String
        Get
            Return Me._InvestigativeStatusCd
        End Get
        Set(ByVal Value As String)
            Me._InvestigativeStatusCd = Value
        End Set
    End Property

    ''' <summary>
    ''' A trimmed, case-insensitive "C" marks a civil money penalty, and "C", "F" or "D" count as
    ''' federally sanctioned. An exact trimmed "WIC" or "SNAP" enables the matching sanction picker.
    ''' Assigning here directly skips the recalculation and clearing done by
    ''' ResultingSanctionCdDisplay.
    ''' </summary>
    Public Overridable Property ResultingSanctionCd() As String
        Get
            Return Me._ResultingSanctionCd
        End Get
        Set(ByVal Value As String)
            Me._ResultingSanctionCd = Value
        End Set
    End Property

    Public Overridable Property TicklerIn() As Boolean
        Get
            Return Me._TicklerIn
        End Get
        Set(ByVal Value As Boolean)
            Me._TicklerIn = Value
        End Set
    End Property

    Public Overridable Property AppealedIn() As Boolean
        Get
            Return Me._AppealedIn
        End Get
        Set(ByVal Value As Boolean)
            Me._AppealedIn = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning here directly does not recompute the assessed amount or clear the CMP fields.
    ''' CMPWaiverInDisplay does both.
    ''' </summary>
    Public Overridable Property CMPWaiverIn() As Boolean
        Get
            Return Me._CMPWaiverIn
        End Get
        Set(ByVal Value As Boolean)
            Me._CMPWaiverIn = Value
        End Set
    End Property

    Public Overridable Property CMPReasonCd() As String
        Get
            Return Me._CMPReasonCd
        End Get
        Set(ByVal Value As String)
            Me._CMPReasonCd = Value
        End Set
    End Property

    Public Overridable Property CMPAssessmentDt() As Nullable(Of Date)
        Get
            Return Me._CMPAssessmentDt
        End Get
        Set(ByVal Value As Nullable(Of Date))
            Me._CMPAssessmentDt = Value
        End Set
    End Property

    Public Overridable Property CMP798LineCd() As String
        Get
            Return Me._CMP798LineCd
        End Get
        Set(ByVal Value As String)
            Me._CMP798LineCd = Value
        End Set
    End Property

    Public Overridable Property CMPDescription() As String
        Get
            Return Me._CMPDescription
        End Get
        Set(ByVal Value As String)
            Me._CMPDescription = Value
        End Set
    End Property

    Public Overridable Property Comments() As String
        Get
            Return Me._Comments
        End Get
        Set(ByVal Value As String)
            Me._Comments = Value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return Me._InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            Me._InsertStfpID = Value
        End Set
    End Property

    Public Overridable Property InsertDt() As Date
        Get
            Return Me._InsertDt
        End Get
        Set(ByVal Value As Date)
            Me._InsertDt = Value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return Me._ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            Me._ModifyStfpID = Value
        End Set
    End Property

    Public Overridable Property ModifyDt() As Date
        Get
            Return Me._ModifyDt
        End Get
        Set(ByVal Value As Date)
            Me._ModifyDt = Value
        End Set
    End Property

    Public Overridable Property CMPAssessmentAmt() As Nullable(Of Decimal)
        Get
            Return Me._CMPAssessmentAmt
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            Me._CMPAssessmentAmt = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning here directly leaves CMPAssessmentAmt stale. CmpDisqMonthNrDisplay stores the
    ''' value and recomputes the amount.
    ''' </summary>
    Public Overridable Property CMPDisqMonthNr() As Nullable(Of Byte)
        Get
            Return Me._CMPDisqMonthNr
        End Get
        Set(ByVal Value As Nullable(Of Byte))
            Me._CMPDisqMonthNr = Value
        End Set
    End Property

    Public Overridable Property OutsideOrgCd() As String
        Get
            Return Me._OutsideOrgCd
        End Get
        Set(ByVal Value As String)
            Me._OutsideOrgCd = Value
        End Set
    End Property

    ''' <summary>
    ''' The CivilMoneyPenalties helper is created once, on first access, from this object. Swapping
    ''' in a different list after that point needs care.
    ''' </summary>
    Public Overridable Property cCivilMoneyPenaltyList() As ClientList(Of cCivilMoneyPenalty)
        Get
            Return Me._cCivilMoneyPenaltyList
        End Get
        Set(ByVal Value As ClientList(Of cCivilMoneyPenalty))
            Me._cCivilMoneyPenaltyList = Value
        End Set
    End Property

    Public Overridable Property cCivilMoneyPenaltyDeletedList() As ClientList(Of cCivilMoneyPenalty)
        Get
            Return Me._cCivilMoneyPenaltyDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cCivilMoneyPenalty))
            Me._cCivilMoneyPenaltyDeletedList = Value
        End Set
    End Property

    ''' <summary>
    ''' InventoryAudits is built from whatever list this property returns when it is first read.
    ''' </summary>
    Public Overridable Property cVendorInvestActivityList() As ClientList(Of cVendorInvestActivity)
        Get
            Return Me._cVendorInvestActivityList
        End Get
        Set(ByVal Value As ClientList(Of cVendorInvestActivity))
            Me._cVendorInvestActivityList = Value
        End Set
    End Property

    Public Overridable Property cVendorInvestActivityDeletedList() As ClientList(Of cVendorInvestActivity)
        Get
            Return Me._cVendorInvestActivityDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cVendorInvestActivity))
            Me._cVendorInvestActivityDeletedList = Value
        End Set
    End Property

    Public Overridable Property cVendorInvestAppealList() As ClientList(Of cVendorInvestAppeal)
        Get
            Return Me._cVendorInvestAppealList
        End Get
        Set(ByVal Value As ClientList(Of cVendorInvestAppeal))
            Me._cVendorInvestAppealList = Value
        End Set
    End Property

    Public Overridable Property cVendorInvestAppealDeletedList() As ClientList(Of cVendorInvestAppeal)
        Get
            Return Me._cVendorInvestAppealDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cVendorInvestAppeal))
            Me._cVendorInvestAppealDeletedList = Value
        End Set
    End Property

    ''' <summary>
    ''' The SNAP sanction that goes with a resulting sanction of SNAP.
    ''' </summary>
    Public Overridable Property SNAPSanctionCd() As String
        Get
            Return Me._SNAPSanctionCd
        End Get
        Set(ByVal Value As String)
            Me._SNAPSanctionCd = Value
        End Set
    End Property

    ''' <summary>
    ''' The WIC sanction that goes with a resulting sanction of WIC.
    ''' </summary>
    Public Overridable Property WICSanctionCd() As String
        Get
            Return Me._WICSanctionCd
        End Get
        Set(ByVal Value As String)
            Me._WICSanctionCd = Value
        End Set
    End Property

    ''' <summary>
    ''' The date the case was referred to SNAP, in local time. ReferredToSNAPDtAsSaved keeps the
    ''' value as the service sent it, so an unedited date goes back unchanged; ReferredToSNAPDtDate is
    ''' its date part.
    ''' </summary>
    Public Overridable Property ReferredToSNAPDt() As Nullable(Of DateTimeOffset)
        Get
            Return Me._ReferredToSNAPDt
        End Get
        Set(ByVal Value As Nullable(Of DateTimeOffset))
            Me._ReferredToSNAPDt = Value
        End Set
    End Property

    Public Overridable Property ReferredToSNAPDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return Me._ReferredToSNAPDtAsSaved
        End Get
        Set(ByVal Value As Nullable(Of DateTimeOffset))
            Me._ReferredToSNAPDtAsSaved = Value
        End Set
    End Property

    Public Overridable Property ReferredToSNAPDtDate() As Nullable(Of Date)
        Get
            Return Me._ReferredToSNAPDtDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            Me._ReferredToSNAPDtDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The date the case was referred to WIC, with the same AsSaved and Date companions as
    ''' ReferredToSNAPDt.
    ''' </summary>
    Public Overridable Property ReferredToWICDt() As Nullable(Of DateTimeOffset)
        Get
            Return Me._ReferredToWICDt
        End Get
        Set(ByVal Value As Nullable(Of DateTimeOffset))
            Me._ReferredToWICDt = Value
        End Set
    End Property

    Public Overridable Property ReferredToWICDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return Me._ReferredToWICDtAsSaved
        End Get
        Set(ByVal Value As Nullable(Of DateTimeOffset))
            Me._ReferredToWICDtAsSaved = Value
        End Set
    End Property

    Public Overridable Property ReferredToWICDtDate() As Nullable(Of Date)
        Get
            Return Me._ReferredToWICDtDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            Me._ReferredToWICDtDate = Value
        End Set
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Returns True if this record is new or changed, if any child in a live list reports it needs
    ''' saving, or if any deleted list has entries. The three list checks run in turn. Each loop
    ''' runs only while the result is still False and stops at the first child that needs saving,
    ''' and the deleted-list test is ORed in after it. For example, an unchanged record with no
    ''' dirty children but one activity in the deleted activity list returns True, and the appeal
    ''' loop is skipped.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Dim rtnVal As Boolean = isNew OrElse isChanged

        'Check Child collections.
        If Not rtnVal Then
            For Each Item As cCivilMoneyPenalty In _cCivilMoneyPenaltyList
                ' Each child decides for itself through its own CheckIfSaveNeeded, so nested
                ' changes are found without this class knowing the child's fields.
                rtnVal = Item.CheckIfSaveNeeded()
                If rtnVal Then
                    Exit For
                End If
            Next
        End If
        rtnVal = rtnVal OrElse (_cCivilMoneyPenaltyDeletedList.Count > 0)

        'Check Child collections.
        If Not rtnVal Then
            For Each Item As cVendorInvestActivity In _cVendorInvestActivityList
                rtnVal = Item.CheckIfSaveNeeded()
                If rtnVal Then
                    Exit For
                End If
            Next
        End If
        rtnVal = rtnVal OrElse (_cVendorInvestActivityDeletedList.Count > 0)

        'Check Child collections.
        If Not rtnVal Then
            For Each Item As cVendorInvestAppeal In _cVendorInvestAppealList
                rtnVal = Item.CheckIfSaveNeeded()
                If rtnVal Then
                    Exit For
                End If
            Next
        End If
        rtnVal = rtnVal OrElse (_cVendorInvestAppealDeletedList.Count > 0)

        Return rtnVal

    End Function

    ''' <summary>
    ''' Prunes everything that would not be saved and reports whether this record can itself be
    ''' dropped. Live children whose own RemoveUnchanged returns True are removed and disposed.
    ''' Deleted-list entries flagged isNew are removed and disposed, and other deleted entries stay.
    ''' The result is True only when this record is neither new nor changed and every child in all
    ''' six lists was removed, because any child that stays sets removeMe to False.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean

        Dim removeMe As Boolean = Not (isNew OrElse isChanged)

        Dim i As Integer = 0

        ' The index advances only when a child stays, because RemoveAt shifts the next child into
        ' slot i. With [a removable, b kept], a is removed, b moves to slot 0 and is checked next,
        ' then i becomes 1 and the loop ends.
        Do Until i > _cCivilMoneyPenaltyList.Count - 1
            If _cCivilMoneyPenaltyList(i).RemoveUnchanged() Then
                Dim child As cCivilMoneyPenalty = _cCivilMoneyPenaltyList(i)
                _cCivilMoneyPenaltyList.RemoveAt(i)
                child.Dispose()
            Else
                i = i + 1
                removeMe = False
            End If
        Loop

        i = 0
        ' The same index pattern runs over the deleted list, this time keyed on isNew rather than
        ' on the child's own pruning.
        Do Until i > _cCivilMoneyPenaltyDeletedList.Count - 1
            If _cCivilMoneyPenaltyDeletedList(i).isNew Then
                Dim child As cCivilMoneyPenalty = _cCivilMoneyPenaltyDeletedList(i)
                _cCivilMoneyPenaltyDeletedList.RemoveAt(i)
                child.Dispose()
            Else
                i = i + 1
                removeMe = False
            End If
        Loop

        i = 0
        Do Until i > _cVendorInvestActivityList.Count - 1
            If _cVendorInvestActivityList(i).RemoveUnchanged() Then
                Dim child As cVendorInvestActivity = _cVendorInvestActivityList(i)
                _cVendorInvestActivityList.RemoveAt(i)
                child.Dispose()
            Else
                i = i + 1
                removeMe = False
            End If
        Loop

        i = 0
        Do Until i > _cVendorInvestActivityDeletedList.Count - 1
            If _cVendorInvestActivityDeletedList(i).isNew Then
                Dim child As cVendorInvestActivity = _cVendorInvestActivityDeletedList(i)
                _cVendorInvestActivityDeletedList.RemoveAt(i)
                child.Dispose()
            Else
                i = i + 1
                removeMe = False
            End If
        Loop

        i = 0
        Do Until i > _cVendorInvestAppealList.Count - 1
            If _cVendorInvestAppealList(i).RemoveUnchanged() Then
                Dim child As cVendorInvestAppeal = _cVendorInvestAppealList(i)
                _cVendorInvestAppealList.RemoveAt(i)
                child.Dispose()
            Else
                i = i + 1
                removeMe = False
            End If
        Loop

        i = 0
        Do Until i > _cVendorInvestAppealDeletedList.Count - 1
            If _cVendorInvestAppealDeletedList(i).isNew Then
                Dim child As cVendorInvestAppeal = _cVendorInvestAppealDeletedList(i)
                _cVendorInvestAppealDeletedList.RemoveAt(i)
                child.Dispose()
            Else
                i = i + 1
                removeMe = False
            End If
        Loop

        Return removeMe

    End Function

    ''' <summary>
    ''' Copies every field-backed value through its property and adds a CloneMe copy of each child
    ''' in the three live lists. Deleted lists, Parent, the three Cmp settings, IsReadonlyInView,
    ''' IsValidationFromCmp, StatusDisplay, cComplianceBuyList and the lazily built helpers are not
    ''' copied, so the clone starts with their defaults. Parent must be set on the clone before
    ''' ComputeAssessedAmount can be used.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorInvestigation

        Dim rtnObj As New cVendorInvestigation

        rtnObj.ID = _ID
        rtnObj.Vend_ID = _Vend_ID
        rtnObj.RecordedDt = _RecordedDt
        rtnObj.ReasonCd = _ReasonCd
        rtnObj.ClosedDt = _ClosedDt
        rtnObj.InvestigativeStatusCd = _InvestigativeStatusCd
        rtnObj.ResultingSanctionCd = _ResultingSanctionCd
        rtnObj.TicklerIn = _TicklerIn
        rtnObj.AppealedIn = _AppealedIn
        rtnObj.CMPWaiverIn = _CMPWaiverIn
        rtnObj.CMPReasonCd = _CMPReasonCd
        rtnObj.CMPAssessmentDt = _CMPAssessmentDt
        rtnObj.CMP798LineCd = _CMP798LineCd
        rtnObj.CMPDescription = _CMPDescription
        rtnObj.Comments = _Comments
        rtnObj.InsertStfpID = _InsertStfpID
        rtnObj.InsertDt = _InsertDt
        rtnObj.ModifyStfpID = _ModifyStfpID
        rtnObj.ModifyDt = _ModifyDt
        rtnObj.CMPAssessmentAmt = _CMPAssessmentAmt
        rtnObj.CMPDisqMonthNr = _CMPDisqMonthNr
        rtnObj.OutsideOrgCd = _OutsideOrgCd
        rtnObj.SNAPSanctionCd = _SNAPSanctionCd
        rtnObj.WICSanctionCd = _WICSanctionCd
        rtnObj.ReferredToSNAPDt = _ReferredToSNAPDt
        rtnObj.ReferredToSNAPDtAsSaved = _ReferredToSNAPDtAsSaved
        rtnObj.ReferredToSNAPDtDate = _ReferredToSNAPDtDate
        rtnObj.ReferredToWICDt = _ReferredToWICDt
        rtnObj.ReferredToWICDtAsSaved = _ReferredToWICDtAsSaved
        rtnObj.ReferredToWICDtDate = _ReferredToWICDtDate

        Dim child As cCivilMoneyPenalty
        For Each child In Me._cCivilMoneyPenaltyList
            rtnObj.cCivilMoneyPenaltyList.Add(child.CloneMe)
        Next

        Dim grandChild As cVendorInvestActivity
        For Each grandChild In Me._cVendorInvestActivityList
            rtnObj.cVendorInvestActivityList.Add(grandChild.CloneMe)
        Next


        Dim greatGrandChild As cVendorInvestAppeal
        For Each greatGrandChild In Me._cVendorInvestAppealList
            rtnObj.cVendorInvestAppealList.Add(greatGrandChild.CloneMe)
        Next


        Return rtnObj

    End Function

#End Region


#Region "Constructors "
    ''' <summary>
    ''' Leaves ID as Guid.Empty and Parent unset. A record made this way must have Parent assigned
    ''' before any code that reads it, such as ComputeAssessedAmount.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only when isNew is True does it stamp a new key, set the insert and modify stamps, and take
    ''' defaults from parent, so parent must not be Nothing in that case. When isNew is False,
    ''' parent is ignored and Parent stays unset.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parent As cVendor)

        MyBase.New()

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parent)
        End If

    End Sub

#End Region

#Region " Macro Properties"

    ''' <summary>
    ''' Sets CMPAssessmentAmt from the current sanction, waiver and month count. For example, with a
    ''' computed 1200 and a maximum of 1000, CalculatedAssessmentExceededMaximum is raised and 1000
    ''' is stored. CMPAssessmentAmtDisplay is raised every time so the bound text refreshes.
    ''' </summary>
    Private Sub CalculateAssessedAmount()

        If Not IsCivilMoneyPenalty() OrElse CMPWaiverIn Then
            CMPAssessmentAmt = Nothing
        Else
            Dim CMPAmount = Me.ComputeAssessedAmount()
            If CMPAmount > CmpMaximumAssessedAllowed Then
                OnPropertyChanged("CalculatedAssessmentExceededMaximum")
                CMPAmount = CmpMaximumAssessedAllowed
            End If
            CMPAssessmentAmt = CMPAmount
        End If
        OnPropertyChanged("CMPAssessmentAmtDisplay")

    End Sub

    ''' <summary>
    ''' Sums RedemptionAmt over the first CmpNumberOfMonthsToDetermineAverage entries of the
    ''' parent's monthly sales. A month with no amount adds nothing but still counts in the divisor.
    ''' The average is then multiplied by CmpAverageMonthyRedemptionPercentage as stored and by the
    ''' disqualification months. Example: 3 months with amounts 1000, none and 2000 give 3000 / 3 =
    ''' 1000, times a rate of 0.1 gives 100, times 6 months gives 600. An empty sales list returns
    ''' 0.
    ''' </summary>
    Public Function ComputeAssessedAmount() As Decimal
        Dim MinMonths As Integer = 0
        Dim AverageTotalSales As Decimal = 0

        'Macro - Check Redemption before Sales
        Parent.cVendorMonthlySalesList.SortList("CountMonth", ComponentModel.ListSortDirection.Descending)
        ' The entries averaged are the first ones in the order left by the SortList call above.
        ' The sort runs on the parent's own list, not on a copy made here.
        For Each s As cVendorMonthlySales In Parent.cVendorMonthlySalesList
            If s.RedemptionAmt.HasValue Then
                AverageTotalSales = AverageTotalSales + Convert.ToDecimal(s.RedemptionAmt)
            End If
            MinMonths = MinMonths + 1
            ' The count is checked after it is incremented, so a setting of 0 or less still uses
            ' exactly one month. A setting of 0 leaves MinMonths at 1 after the first month, which
            ' is already >= 0.
            If MinMonths >= CmpNumberOfMonthsToDetermineAverage Then
                Exit For
            End If
        Next

        'Avg Total Sales...
        If MinMonths > 0 Then
            AverageTotalSales = AverageTotalSales / MinMonths
        End If

        'Avg Total Mo Sales * pct * months disq.
        AverageTotalSales = AverageTotalSales * CmpAverageMonthyRedemptionPercentage
        AverageTotalSales = AverageTotalSales * MyConvert.Nullable(Of Byte)(Me.CMPDisqMonthNr)

        Return AverageTotalSales

    End Function

    ''' <summary>
    ''' Built on first read and then reused, so every caller shares the same helper over this
    ''' record.
    ''' </summary>
    Private _civilMoneyPenalties As CivilMoneyPenalties
    Public ReadOnly Property CivilMoneyPenalties() As CivilMoneyPenalties
        Get
            If _civilMoneyPenalties Is Nothing Then
                _civilMoneyPenalties = New CivilMoneyPenalties(Me)
            End If
            Return _civilMoneyPenalties
        End Get
    End Property

    ''' <summary>
    ''' The getter returns an empty string when no amount is set. The setter ignores empty or
    ''' unparsable text, so this property can change the amount but never clear it. Decimal.TryParse
    ''' uses the current culture, so "1,250.50" parses under a culture whose group separator is a
    ''' comma.
    ''' </summary>
    Public Property CMPAssessmentAmtDisplay() As String
        Get
            Dim rtnVal As String = String.Empty

            If CMPAssessmentAmt.HasValue Then
                rtnVal = Convert.ToDecimal(CMPAssessmentAmt).ToString()
            End If

            Return rtnVal

        End Get
        Set(ByVal Value As String)

            Dim Result As Decimal
            If Not String.IsNullOrEmpty(Value) AndAlso Decimal.TryParse(Value, Result) Then
                CMPAssessmentAmt = CType(Result, Nullable(Of Decimal))
            End If

        End Set
    End Property

    ''' <summary>
    ''' Not set anywhere in this class, so it stays 0 unless a caller assigns it. At 0, every
    ''' computed assessment is 0.
    ''' </summary>
    Private _cmpAverageMonthyRedemptionPercentage As Decimal
    Public Property CmpAverageMonthyRedemptionPercentage() As Decimal
        Get
            Return _cmpAverageMonthyRedemptionPercentage
        End Get
        Set(ByVal value As Decimal)
            _cmpAverageMonthyRedemptionPercentage = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the resulting sanction is a civil money penalty and the waiver is off. This
    ''' flag gates the CMP rules in Validate and the CmpTotalPaid and CmpBalanceDue values.
    ''' </summary>
    Public ReadOnly Property CmpDataEnabled() As Boolean
        Get
            Dim penalty = IsCivilMoneyPenalty()
            Dim waiver = CMPWaiverInDisplay
            Dim readonlyInView = IsReadonlyInView
            Dim result = IsCivilMoneyPenalty() And Not CMPWaiverInDisplay
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The screen binds this property instead of CMPDisqMonthNr so that each edit recomputes
    ''' CMPAssessmentAmt immediately.
    ''' </summary>
    Public Property CmpDisqMonthNrDisplay() As Nullable(Of Byte)
        Get
            Return Me.CMPDisqMonthNr
        End Get
        Set(ByVal value As Nullable(Of Byte))
            Me.CMPDisqMonthNr = value
            Me.CalculateAssessedAmount()
        End Set
    End Property

    ''' <summary>
    ''' Both CalculateAssessedAmount and Validate compare against this value. Left at its default of
    ''' 0, any positive computed amount is capped to 0 and raises the exceeded notice.
    ''' </summary>
    Private _cmpMaximumAssessedAllowed As Decimal
    Public Property CmpMaximumAssessedAllowed() As Decimal
        Get
            Return _cmpMaximumAssessedAllowed
        End Get
        Set(ByVal value As Decimal)
            _cmpMaximumAssessedAllowed = value
        End Set
    End Property

    Private _cmpNumberOfMonthsToDetermineAverage As Integer
    Public Property CmpNumberOfMonthsToDetermineAverage() As Integer
        Get
            Return _cmpNumberOfMonthsToDetermineAverage
        End Get
        Set(ByVal value As Integer)
            _cmpNumberOfMonthsToDetermineAverage = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing while CMP data is disabled. Otherwise the total starts at 0 and adds each penalty's
    ''' PaidAmt, so an empty penalty list gives 0 rather than Nothing.
    ''' </summary>
    Public ReadOnly Property CmpTotalPaid() As Nullable(Of Decimal)
        Get
            Dim result As Nullable(Of Decimal)
            If Me.CmpDataEnabled Then
                result = 0D
                For Each p In Me.cCivilMoneyPenaltyList
                    result = MyConvert.Nullable(Of Decimal)(result) + MyConvert.Nullable(Of Decimal)(p.PaidAmt)
                Next
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The assessed amount minus CmpTotalPaid, or Nothing while CMP data is disabled. Example: an
    ''' assessment of 600 with payments of 100 and 150 leaves 350.
    ''' </summary>
    Public ReadOnly Property CmpBalanceDue() As Nullable(Of Decimal)
        Get
            Dim result As Nullable(Of Decimal)
            If Me.CmpDataEnabled Then
                result = MyConvert.Nullable(Of Decimal)(Me.CMPAssessmentAmt) - MyConvert.Nullable(Of Decimal)(Me.CmpTotalPaid)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The waiver box is locked when the sanction is not a civil money penalty. It is also locked
    ''' once any penalty row exists, or once a description or 798 line has been entered. It can be
    ''' edited only for a civil money penalty with none of these, so a waiver cannot be added after
    ''' penalty data is recorded.
    ''' </summary>
    Public ReadOnly Property CMPWaiverInReadonly() As Boolean
        Get

            Dim rtnVal As Boolean
            If Not Me.IsCivilMoneyPenalty() Then
                rtnVal = True
            Else
                If Me.cCivilMoneyPenaltyList.Count <> 0 Then
                    rtnVal = True
                Else
                    If Not String.IsNullOrEmpty(CMPDescription) Then
                        rtnVal = True
                    Else
                        rtnVal = Not String.IsNullOrEmpty(CMP798LineCd)
                    End If
                End If
            End If

            Return rtnVal

        End Get
    End Property

    Public Property CMPWaiverInDisplay() As Boolean
        Get
            Return CMPWaiverIn
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change does anything. Turning the waiver on clears the reason,
            ' assessment date, months and assessed amount. Turning it off clears nothing and leaves
            ' the assessed amount as it is.
            If Not Value.Equals(CMPWaiverIn) Then
                CMPWaiverIn = Value
                If Value Then
                    ' CMPWaiverIn is set before this call so the recalculation sees the waiver and
                    ' sets CMPAssessmentAmt to Nothing.
                    Me.CalculateAssessedAmount()
                    CMPReasonCd = String.Empty
                    CMPAssessmentDt = Nothing
                    CMPDisqMonthNr = Nothing
                    OnPropertyChanged("CMPReasonCd")
                    OnPropertyChanged("CMPAssessmentDt")
                    OnPropertyChanged("CMPDisqMonthNr")
                    OnPropertyChanged("CmpDataEnabled")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from cVendorInvestActivityList. This list takes no part in CheckIfSaveNeeded,
    ''' RemoveUnchanged or CloneMe.
    ''' </summary>
    Private _cComplianceBuyList As New ClientList(Of cVendorInvestActivity)
    Public Overridable Property cComplianceBuyList() As ClientList(Of cVendorInvestActivity)
        Get
            Return Me._cComplianceBuyList
        End Get
        Set(ByVal Value As ClientList(Of cVendorInvestActivity))
            Me._cComplianceBuyList = Value
        End Set
    End Property

#End Region ' Macro Properties


#Region " NonInitialized Properties "

    ''' <summary>
    ''' Reacts only to a change named PaidAmt, compared trimmed and case-insensitive. It re-raises
    ''' CmpTotalPaid and CmpBalanceDue so bound totals refresh, and ignores all other property
    ''' names.
    ''' </summary>
    Friend Sub HandlePropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

        Select Case e.PropertyName.Trim.ToUpperInvariant

            Case "PAIDAMT"
                OnPropertyChanged("CmpTotalPaid")
                OnPropertyChanged("CmpBalanceDue")

        End Select

    End Sub

    ''' <summary>
    ''' The getter shows RecordedDt as month/day/year with a four-digit year. It returns an empty
    ''' string while ID is Guid.Empty. In a .NET custom format the "/" is replaced by the current
    ''' culture's date separator. The setter uses Date.Parse with the current culture, so empty or
    ''' unparsable text throws.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Dim rtnVal As String = String.Empty

            If Not ID.Equals(Guid.Empty) Then
                rtnVal = RecordedDt.ToString("MM/dd/yyyy")
            End If

            Return rtnVal

        End Get

        Set(ByVal value As String)

            RecordedDt = Date.Parse(value)

        End Set
    End Property

    ''' <summary>
    ''' Created on first read from the activity list held at that moment, then reused.
    ''' </summary>
    Private _inventoryAudits As cInventoryAudits
    Public ReadOnly Property InventoryAudits() As cInventoryAudits
        Get
            If _inventoryAudits Is Nothing Then
                _inventoryAudits = New cInventoryAudits(cVendorInvestActivityList)
            End If
            Return _inventoryAudits
        End Get
    End Property

    ''' <summary>
    ''' Trimmed and case-insensitive, so " c " counts as a civil money penalty. An empty or Nothing
    ''' code returns False.
    ''' </summary>
    Public Function IsCivilMoneyPenalty() As Boolean
        Return Not String.IsNullOrEmpty(ResultingSanctionCd) AndAlso "C".Equals(ResultingSanctionCd.Trim, StringComparison.InvariantCultureIgnoreCase)
    End Function

    ''' <summary>
    ''' The federal fiscal year here runs from 1 October to the next 1 October; the start is
    ''' inclusive and the end exclusive. An open investigation has no ClosedDt and is treated as
    ''' Date.MaxValue, so it is never in range.
    ''' </summary>
    Private Function IsClosedInCurrentFederalFiscalYear() As Boolean

        Dim closedDate As Date = Date.MaxValue
        If ClosedDt.HasValue Then
            closedDate = MyConvert.[Nullable](Of Date)(ClosedDt)
        End If

        ' Starts with the year that ends this 1 October. If today is later than that, both bounds
        ' move forward one year. For a day in November of year Y, the window becomes 1 October Y
        ' to 1 October Y+1. At exactly midnight on 1 October, Now is not later than the end, so
        ' the older window still applies.
        Dim fedFiscalYearStartDate As New DateTime(Date.Now.Year - 1, 10, 1)
        Dim fedFiscalYearEndDate As New DateTime(Date.Now.Year, 10, 1)
        If Date.Now > fedFiscalYearEndDate Then
            fedFiscalYearStartDate = fedFiscalYearStartDate.AddYears(1)
            fedFiscalYearEndDate = fedFiscalYearEndDate.AddYears(1)
        End If

        Return closedDate >= fedFiscalYearStartDate AndAlso closedDate < fedFiscalYearEndDate

    End Function

    ''' <summary>
    ''' Completed means the status code is "C", trimmed and case-insensitive. Both Validate and
    ''' IsFederallySanctionedInCurrentFedFiscalYear depend on this.
    ''' </summary>
    Public Function IsCompleted() As Boolean
        Return Not String.IsNullOrEmpty(InvestigativeStatusCd) AndAlso "C".Equals(InvestigativeStatusCd.Trim, StringComparison.InvariantCultureIgnoreCase)
    End Function

    ''' <summary>
    ''' Codes "C", "F" and "D" count as federal sanctions after trimming and upper-casing, so "f "
    ''' matches. Any other code returns False.
    ''' </summary>
    Private Function IsFederallySanctioned() As Boolean
        Dim rtnVal As Boolean = False

        If ResultingSanctionCd.Trim.ToUpperInvariant.Equals("C") Then
            rtnVal = True
        ElseIf ResultingSanctionCd.Trim.ToUpperInvariant.Equals("F") Then
            rtnVal = True
        ElseIf ResultingSanctionCd.Trim.ToUpperInvariant.Equals("D") Then
            rtnVal = True
        End If
        Return rtnVal
    End Function

    ''' <summary>
    ''' All three conditions must hold: a federal sanction code, a closed date in the current
    ''' federal fiscal year, and a completed status. An open investigation always fails the date
    ''' test.
    ''' </summary>
    Public Function IsFederallySanctionedInCurrentFedFiscalYear() As Boolean
        Return IsFederallySanctioned() AndAlso
            Me.IsClosedInCurrentFederalFiscalYear() AndAlso IsCompleted()
    End Function

    ''' <summary>
    ''' Ongoing means the status code is "O", trimmed and case-insensitive.
    ''' </summary>
    Public Function IsOngoing() As Boolean
        Return Not String.IsNullOrEmpty(InvestigativeStatusCd) AndAlso "O".Equals(InvestigativeStatusCd.Trim, StringComparison.InvariantCultureIgnoreCase)
    End Function

    Private _isReadonlyInView As Boolean = False
    ''' <summary>
    ''' Raises CmpDataEnabled only on a real change, so setting the same value twice notifies once.
    ''' </summary>
    Public Property IsReadonlyInView() As Boolean
        Get
            Return _isReadonlyInView
        End Get
        Set(ByVal value As Boolean)
            If Not _isReadonlyInView.Equals(value) Then
                _isReadonlyInView = value
                OnPropertyChanged("CmpDataEnabled")
            End If
        End Set
    End Property

    Dim _isValidationFromCmp As Boolean = False
    ''' <summary>
    ''' Chooses which rule set Validate runs. True checks only the 798 line and description. False
    ''' runs every other investigation and CMP rule.
    ''' </summary>
    Public Property IsValidationFromCmp() As Boolean
        Get
            Return _isValidationFromCmp
        End Get
        Set(ByVal value As Boolean)
            _isValidationFromCmp = value
        End Set
    End Property
    ''' <summary>
    ''' The single point through which this class raises PropertyChanged. Each name passed must
    ''' match a bound property name for the screen to refresh it.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private _parent As cVendor
    ''' <summary>
    ''' ComputeAssessedAmount reads the monthly sales list through this reference. The isNew
    ''' constructor sets it, and the parameterless constructor does not.
    ''' </summary>
    Public Property Parent() As cVendor
        Get
            Return _parent
        End Get
        Set(ByVal value As cVendor)
            _parent = value
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Acts only when the new code differs from the current one. It recomputes the assessed amount
    ''' first, and with a non-CMP code that sets it to Nothing. If the record is no longer a civil
    ''' money penalty, it clears the CMP fields and moves every penalty to the deleted list.
    ''' Example: changing "C" to "F" with two penalties leaves the live list empty, the deleted list
    ''' holding both, and the amount as Nothing.
    ''' </summary>
    Public Property ResultingSanctionCdDisplay() As String
        Get
            Return Me.ResultingSanctionCd
        End Get
        Set(ByVal value As String)
            If Not Me.ResultingSanctionCd.Equals(value) Then
                Me.ResultingSanctionCd = value
                Me.CalculateAssessedAmount()
                If Not IsCivilMoneyPenalty() Then
                    ' Going through the display property means this has no effect unless the
                    ' waiver was on. Its off branch clears nothing, so the explicit clears that
                    ' follow do the work.
                    CMPWaiverInDisplay = False
                    CMPReasonCd = String.Empty
                    CMPAssessmentDt = Nothing
                    CMPDescription = String.Empty
                    CMP798LineCd = String.Empty
                    CMPDisqMonthNr = Nothing
                    'All CMP penalties are marked for deletion.
                    Dim i As Integer = 0
                    ' i stays at 0, because every RemoveAt pulls the next penalty into slot 0,
                    ' so the loop drains the list. Each penalty moves to the deleted list so
                    ' it is removed when saving. Removing it from CivilMoneyPenalties (made here
                    ' on first use from this list) also takes it out of this list.
                    Do While i <= _cCivilMoneyPenaltyList.Count - 1
                        _cCivilMoneyPenaltyDeletedList.Add(Me._cCivilMoneyPenaltyList.Item(i))
                        CivilMoneyPenalties.RemoveAt(i)
                    Loop
                End If
                ' Raised whether or not the record is still a civil money penalty, because the
                ' enable flags and picker states depend on the new code either way.
                OnPropertyChanged("CmpDataEnabled")
                OnPropertyChanged("CMPWaiverInReadonly")
                OnPropertyChanged("CMPDisqMonthNr")
                OnPropertyChanged("WICSanctionEnabled")
                OnPropertyChanged("SNAPSanctionEnabled")

            End If
        End Set
    End Property

    ''' <summary>
    ''' The WIC sanction as the screen binds it.
    ''' </summary>
    Public Property WICSanctionCdDisplay() As String
        Get
            Return Me.WICSanctionCd
        End Get
        Set(ByVal value As String)
            Me.WICSanctionCd = value
        End Set
    End Property

    ''' <summary>
    ''' A WIC sanction can be chosen only when the resulting sanction is WIC (compared trimmed).
    ''' </summary>
    Public ReadOnly Property WICSanctionEnabled() As Boolean
        Get
            Return Not String.IsNullOrEmpty(ResultingSanctionCd) AndAlso ResultingSanctionCd.Trim = "WIC"
        End Get
    End Property

    ''' <summary>
    ''' A SNAP sanction can be chosen only when the resulting sanction is SNAP (compared trimmed).
    ''' </summary>
    Public ReadOnly Property SNAPSanctionEnabled() As Boolean
        Get
            Return Not String.IsNullOrEmpty(ResultingSanctionCd) AndAlso ResultingSanctionCd.Trim = "SNAP"
        End Get
    End Property

    ''' <summary>
    ''' Stamps the parent link and vendor key, records the current time, and turns TicklerIn on.
    ''' ResultingSanctionCd starts as an empty string rather than Nothing.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parent As cVendor)
        Me.Parent = parent
        Me.Vend_ID = parent.ID
        Me.RecordedDt = DateTime.Now
        Me.TicklerIn = True
        Me.ResultingSanctionCd = String.Empty
    End Sub

    ''' <summary>
    ''' The getter upper-cases with the current culture and returns an empty string for Nothing. The
    ''' setter stores the value unchanged, so ReasonCd keeps whatever case was assigned.
    ''' </summary>
    Public Property ReasonCdUpper() As String
        Get
            If _ReasonCd IsNot Nothing Then
                Return _ReasonCd.ToUpper
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            Me._ReasonCd = Value
        End Set
    End Property

    ''' <summary>
    ''' Works like ReasonCdUpper but for CMPReasonCd: upper-cased on read, stored as given on write.
    ''' </summary>
    Public Property CMPReasonCdUpper() As String
        Get
            If Me._CMPReasonCd IsNot Nothing Then
                Return Me._CMPReasonCd.ToUpper
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            Me._CMPReasonCd = Value
        End Set
    End Property

    Private Sub SetKey()
        Me.ID = System.Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' The staff ID is filled with a newly generated GUID and the time with the local clock. The
    ''' same applies in SetModifyStamps.
    ''' </summary>
    Private Sub SetInsertStamps()
        Me.InsertStfpID = System.Guid.NewGuid()
        Me.InsertDt = Now
    End Sub

    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = System.Guid.NewGuid()
    End Sub

    Private _statusDisplay As String = String.Empty
    ''' <summary>
    ''' A plain holder with no link to InvestigativeStatusCd. Whatever is assigned is returned
    ''' unchanged.
    ''' </summary>
    Public Property StatusDisplay() As String
        Get
            Return _statusDisplay
        End Get
        Set(ByVal Value As String)
            _statusDisplay = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds one WICValidationResult per failed rule and never stops at the first, so a single pass
    ''' can report several messages. Each result carries a message code, such as 9001 or 9509, and
    ''' the names shown to the user. It has side effects: a Nothing CMPDescription becomes an empty
    ''' string, and ComputeBalance runs at the end in both modes.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

        If IsValidationFromCmp Then
            If Me.CmpDataEnabled AndAlso String.IsNullOrEmpty(CMP798LineCd) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("798 Line")
                results.AddResult(New WICValidationResult(arrPropNames, "9001", Me, "798 Line", Nothing, Nothing))
            End If
            ' Normalising Nothing to an empty string lets the Trim on the next check run. This
            ' changes the stored description during validation.
            If Me.CMPDescription Is Nothing Then Me.CMPDescription = ""
            If Me.CmpDataEnabled AndAlso String.IsNullOrEmpty(CMPDescription.Trim) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Description")
                results.AddResult(New WICValidationResult(arrPropNames, "9001", Me, "Description", Nothing, Nothing))
            End If
        Else
            ' The condition reduces to a completed status combined with either no ClosedDt or a
            ' ClosedDt equal to Date.MinValue. A completed investigation with a real closed date
            ' passes.
            If Me.IsCompleted AndAlso Not (Me.ClosedDt.HasValue AndAlso (Not Me.ClosedDt.HasValue OrElse Not Me.ClosedDt.Value.Equals(Date.MinValue))) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Investigation Closed Date")
                arrPropNames.Add("Investigation Status is Complete")
                results.AddResult(New WICValidationResult(arrPropNames, "9509", Me, "Resulting Sanction", Nothing, Nothing))
            End If
            ' Only the date parts are compared. A record dated 10:00 and closed at 09:00 on the
            ' same day passes, while closing a day before the recorded date fails with 9022.
            If Me.ClosedDt.HasValue AndAlso Me.RecordedDt.Date > Me.ClosedDt.Value.Date Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Investigation Closed Date")
                arrPropNames.Add("Investigation Date")
                results.AddResult(New WICValidationResult(arrPropNames, "9022", Me, "Closed Date", Nothing, Nothing))
            End If
            If String.IsNullOrEmpty(Me.ReasonCd) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Reason")
                results.AddResult(New WICValidationResult(arrPropNames, "9001", Me, "Reason", Nothing, Nothing))
            End If
            If String.IsNullOrEmpty(Me.InvestigativeStatusCd) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Investigation Status")
                results.AddResult(New WICValidationResult(arrPropNames, "9001", Me, "Investigation Status", Nothing, Nothing))
            End If
            If Me.IsCompleted AndAlso String.IsNullOrEmpty(Me.ResultingSanctionCd) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Resulting Sanction")
                arrPropNames.Add("Investigation Status is Complete")
                results.AddResult(New WICValidationResult(arrPropNames, "9509", Me, "Resulting Sanction", Nothing, Nothing))
            End If
            ' The reason is required only while CMP data is enabled. A waived penalty or a non-CMP
            ' sanction skips this check and the next three.
            If Me.CmpDataEnabled AndAlso (String.IsNullOrEmpty(Me.CMPReasonCd) Or Me.CMPReasonCd Is Nothing) Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Reason")
                arrPropNames.Add("Resulting Sanction is Civil Money Penalty and CMP Waiver is unchecked")
                results.AddResult(New WICValidationResult(arrPropNames, "9509", Me, "Reason", Nothing, Nothing))
            End If
            If Me.CmpDataEnabled AndAlso Not Me.CMPAssessmentDt.HasValue Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("Assessment Date")
                arrPropNames.Add("Resulting Sanction is Civil Money Penalty and CMP Waiver is unchecked")
                results.AddResult(New WICValidationResult(arrPropNames, "9509", Me, "Assessment Date", Nothing, Nothing))
            End If
            If Me.CmpDataEnabled AndAlso Not Me.CMPDisqMonthNr.HasValue Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("CMP Disq Months")
                arrPropNames.Add("Resulting Sanction is Civil Money Penalty and CMP Waiver is unchecked")
                results.AddResult(New WICValidationResult(arrPropNames, "9509", Me, "CMP Disq Months", Nothing, Nothing))
            End If
            ' A month count of 0 is rejected separately with 9007, because it would make the
            ' computed assessment 0.
            If Me.CmpDataEnabled AndAlso Me.CMPDisqMonthNr.HasValue AndAlso MyConvert.Nullable(Of Byte)(Me.CMPDisqMonthNr) = 0 Then
                Dim arrPropNames As New List(Of String)
                arrPropNames.Add("CMP Disq Months")
                arrPropNames.Add("0")
                results.AddResult(New WICValidationResult(arrPropNames, "9007", Me, "CMP Disq Months", Nothing, Nothing))
            End If
            ' CalculateAssessedAmount already caps computed amounts, so the over-maximum result
            ' (9059) catches amounts typed through CMPAssessmentAmtDisplay. A missing amount is
            ' reported as 9509.
            If Me.CmpDataEnabled Then
                If Me.CMPAssessmentAmt.HasValue Then
                    If Me.CMPAssessmentAmt.Value > Me.CmpMaximumAssessedAllowed Then
                        Dim arrPropNames As New List(Of String)
                        arrPropNames.Add("Assessed Amount")
                        arrPropNames.Add("allowed maximum amount of " & Me.CmpMaximumAssessedAllowed.ToString)
                        results.AddResult(New WICValidationResult(arrPropNames, "9059", Me, "Assessed Amount", Nothing, Nothing))
                    End If
                Else
                    Dim arrPropNames As New List(Of String)
                    arrPropNames.Add("Assessment Amount")
                    arrPropNames.Add("Resulting Sanction is Civil Money Penalty and CMP Waiver is unchecked")
                    results.AddResult(New WICValidationResult(arrPropNames, "9509", Me, "Assessment Amount", Nothing, Nothing))

                End If
            End If
        End If

        Me.ComputeBalance()

    End Sub

    ''' <summary>
    ''' Chains balances through the penalty list in its current order. The first penalty starts from
    ''' the assessed amount, and each later one starts from the BalanceDue the previous penalty
    ''' reports. Example: with an assessment of 600, the first starts at 600, and if it reports 350
    ''' due, the second starts at 350. Nothing changes when the sanction is not a civil money
    ''' penalty or no amount is set.
    ''' </summary>
    Public Sub ComputeBalance()
        If Me.IsCivilMoneyPenalty Then
            If Me.CMPAssessmentAmt.HasValue Then
                Dim previousBalance = Me.CMPAssessmentAmt.Value
                For Each cmp In Me.cCivilMoneyPenaltyList
                    cmp.StartingBalance = previousBalance
                    previousBalance = cmp.BalanceDue
                Next
            End If
        End If
    End Sub

#End Region  ' NonInitialized Properties

End Class
