Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A survey list: the detail products (UPCs) a price survey asks vendors to price. Only the
    ''' cSurveyListDetail lists are stored. The screens work on the other lists: the details shown
    ''' (IncludedSurveyListDetails), the details that may be added while editing
    ''' (PotentialSurveyListDetails) and the unfiltered copies of both kept while a filter is on.
    ''' AllInactiveFoods and OneOrMoreInactiveFoods have no value until the list's foods were
    ''' checked.
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cSurveyList
        Inherits cWICBusinessObject

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Key and stamps are set only for a new list; the stamps are placeholders that the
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

        Public Overridable Property Name() As System.String

        Public Overridable Property HasMultiplesIn() As System.Boolean

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

        Public Overridable Property cSurveyListDetailList() As ClientList(Of cSurveyListDetail) = New ClientList(Of cSurveyListDetail)

        Public Overridable Property cSurveyListDetailDeletedList() As ClientList(Of cSurveyListDetail) = New ClientList(Of cSurveyListDetail)

#End Region

#Region "Working Lists and Flags"

        Public ReadOnly Property IncludedSurveyListDetails() As ClientList(Of cSurveyListDetail) = New ClientList(Of cSurveyListDetail)

        Public ReadOnly Property SavedSurveyListDetails() As ClientList(Of cSurveyListDetail) = New ClientList(Of cSurveyListDetail)

        Public ReadOnly Property SavedPotentialSurveyListDetails() As ClientList(Of cSurveyListDetail) = New ClientList(Of cSurveyListDetail)

        Public Property PotentialSurveyListDetails() As ClientList(Of cSurveyListDetail) = New ClientList(Of cSurveyListDetail)

        Public Property AllInactiveFoods() As Nullable(Of Boolean)

        Public Property OneOrMoreInactiveFoods() As Nullable(Of Boolean)

        Public Property IsEbtFoodDelivery() As Boolean

        Public Property IsValidatingFromSurveySetup() As Boolean

#End Region

#Region "Methods"

        ''' <summary>
        ''' The name, as the lists show the survey list; empty for the blank entry.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return If(Name, String.Empty)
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
        ''' True when the list or a detail is new or changed, or a detail waits to be deleted.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            If isNew OrElse isChanged Then Return True
            For Each detail As cSurveyListDetail In cSurveyListDetailList
                If detail.CheckIfSaveNeeded() Then Return True
            Next
            Return cSurveyListDetailDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Prunes unchanged details and never-saved deleted ones. Returns True only when nothing is
        ''' left to send.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Dim unchanged As Boolean = Not (isNew OrElse isChanged)

            Dim i As Integer = 0
            Do While i <= cSurveyListDetailList.Count - 1
                If cSurveyListDetailList(i).RemoveUnchanged() Then
                    Dim removedItem As cSurveyListDetail = cSurveyListDetailList(i)
                    cSurveyListDetailList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cSurveyListDetailDeletedList.Count - 1
                If cSurveyListDetailDeletedList(i).isNew Then
                    Dim removedItem As cSurveyListDetail = cSurveyListDetailDeletedList(i)
                    cSurveyListDetailDeletedList.RemoveAt(i)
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
        ''' A survey list needs a name and at least one detail product.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)

            If String.IsNullOrWhiteSpace(Name) Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"Survey List Name"}, "9001", Me, "Survey List Name", Nothing, Nothing))
            End If

            If cSurveyListDetailList.Count = 0 Then
                results.AddResult(New WICValidationResult(New List(Of String) From {"UPC Detail Products"}, "9001", Me, "UPC Detail Products", Nothing, Nothing))
            End If

        End Sub

#End Region

    End Class

End Namespace
