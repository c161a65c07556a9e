Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A price survey: the survey list it uses, its due date and price type, the vendors taking part
    ''' and the results calculated from their prices. Only the cSurveyVendor and cSurveyResult
    ''' lists are stored. The screens work on the other vendor lists: the vendors shown
    ''' (IncludedSurveyVendorList), the vendors that may be added while editing
    ''' (PotentialSurveyVendorList) and the unfiltered copies of both kept while a filter is on.
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cPriceSurvey
        Inherits cWICBusinessObject

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Key and stamps are set only for a new survey; the stamps are placeholders that the
        ''' translator replaces on save.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            If isNew Then
                SetKey()
                SetInsertStamps()
                SetModifyStamps()
                Name = String.Empty
            End If
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property SL_ID() As System.Guid

        Public Overridable Property Name() As System.String

        Public Overridable Property DueDt() As System.Nullable(Of System.DateTime)

        Public Overridable Property TypeCd() As System.String

        Public Overridable Property PrintIn() As System.Boolean

        Public Overridable Property Status() As System.String

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

        Public Overridable Property cSurveyResultList() As ClientList(Of cSurveyResult) = New ClientList(Of cSurveyResult)

        Public Overridable Property cSurveyResultDeletedList() As ClientList(Of cSurveyResult) = New ClientList(Of cSurveyResult)

        Public Overridable Property cSurveyVendorList() As ClientList(Of cSurveyVendor) = New ClientList(Of cSurveyVendor)

        Public Overridable Property cSurveyVendorDeletedList() As ClientList(Of cSurveyVendor) = New ClientList(Of cSurveyVendor)

#End Region

#Region "Working Lists and Flags"

        Public ReadOnly Property IncludedSurveyVendorList() As ClientList(Of cSurveyVendor) = New ClientList(Of cSurveyVendor)

        Public ReadOnly Property SavedIncludedSurveyVendorList() As ClientList(Of cSurveyVendor) = New ClientList(Of cSurveyVendor)

        Public ReadOnly Property SavedPotentialSurveyVendorList() As ClientList(Of cSurveyVendor) = New ClientList(Of cSurveyVendor)

        Public Property PotentialSurveyVendorList() As ClientList(Of cSurveyVendor) = New ClientList(Of cSurveyVendor)

        ''' <summary>Set by the presenter before validation: the price type is not used then.</summary>
        Public Property IsEbtFoodDelivery() As Boolean

#End Region

#Region "Display Properties"

        Public ReadOnly Property DueDateDisplay() As String
            Get
                If DueDt.HasValue Then
                    Return DueDt.Value.ToString("MM/dd/yyyy")
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>Survey vendors whose prices were entered.</summary>
        Public ReadOnly Property EnteredCount() As Integer
            Get
                Return cSurveyVendorList.Where(Function(sv) sv.Completeddt.HasValue).Count()
            End Get
        End Property

        ''' <summary>Survey vendors whose survey came back.</summary>
        Public ReadOnly Property ReceivedCount() As Integer
            Get
                Return cSurveyVendorList.Where(Function(sv) sv.ReceivedDt.HasValue).Count()
            End Get
        End Property

        Public ReadOnly Property SurveyedVendorCount() As Integer
            Get
                Return cSurveyVendorList.Count
            End Get
        End Property

        ''' <summary>
        ''' True once any vendor's survey came back or had its prices entered.
        ''' </summary>
        Public ReadOnly Property HasRecordedResponses() As Boolean
            Get
                Return cSurveyVendorList.Any(Function(sv) sv.ReceivedDt.HasValue OrElse sv.Completeddt.HasValue)
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' True when another vendor shown for this survey belongs to the same chain as sv.
        ''' </summary>
        Public Function HasOtherVendorForChainUpdate(ByVal sv As cSurveyVendor) As Boolean
            If sv Is Nothing OrElse sv.Chain_ID.Equals(Guid.Empty) Then
                Return False
            End If
            Return IncludedSurveyVendorList.Any(Function(other) other IsNot sv AndAlso Not other.ID.Equals(sv.ID) AndAlso other.Chain_ID.Equals(sv.Chain_ID))
        End Function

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
        ''' True when the survey, a survey vendor or a result is new or changed, or a vendor or
        ''' result waits to be deleted.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            If isNew OrElse isChanged Then Return True
            For Each vendor As cSurveyVendor In cSurveyVendorList
                If vendor.CheckIfSaveNeeded() Then Return True
            Next
            For Each result As cSurveyResult In cSurveyResultList
                If result.CheckIfSaveNeeded() Then Return True
            Next
            Return cSurveyVendorDeletedList.Count > 0 OrElse cSurveyResultDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Prunes unchanged vendors and results and never-saved deleted ones. Returns True only when
        ''' nothing is left to send.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Dim unchanged As Boolean = Not (isNew OrElse isChanged)

            Dim i As Integer = 0
            Do While i <= cSurveyVendorList.Count - 1
                If cSurveyVendorList(i).RemoveUnchanged() Then
                    Dim removedItem As cSurveyVendor = cSurveyVendorList(i)
                    cSurveyVendorList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cSurveyVendorDeletedList.Count - 1
                If cSurveyVendorDeletedList(i).isNew Then
                    Dim removedItem As cSurveyVendor = cSurveyVendorDeletedList(i)
                    cSurveyVendorDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            i = 0
            Do While i <= cSurveyResultList.Count - 1
                If cSurveyResultList(i).RemoveUnchanged() Then
                    Dim removedItem As cSurveyResult = cSurveyResultList(i)
                    cSurveyResultList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cSurveyResultDeletedList.Count - 1
                If cSurveyResultDeletedList(i).isNew Then
                    Dim removedItem As cSurveyResult = cSurveyResultDeletedList(i)
                    cSurveyResultDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            Return unchanged
        End Function

#End Region

#Region "Validation"

        ''' <summary>
        ''' Name, due date and survey list are required, and the price type unless benefits are
        ''' delivered by EBT.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)

            If String.IsNullOrWhiteSpace(Name) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Survey Name"}, "9001", Me, "Survey Name", Nothing, Nothing))
            End If

            If Not DueDt.HasValue Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Due Date"}, "9001", Me, "Due Date", Nothing, Nothing))
            End If

            If SL_ID.Equals(Guid.Empty) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Survey List"}, "9001", Me, "Survey List", Nothing, Nothing))
            End If

            If Not IsEbtFoodDelivery AndAlso String.IsNullOrWhiteSpace(TypeCd) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Survey Price Type"}, "9001", Me, "Survey Price Type", Nothing, Nothing))
            End If

        End Sub

#End Region

    End Class

End Namespace
