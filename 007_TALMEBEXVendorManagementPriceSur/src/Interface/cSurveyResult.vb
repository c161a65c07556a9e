Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' One calculation of a price survey's results, made at ProcessDt, with one detail per product
    ''' container and peer group.
    ''' </summary>
    <Serializable()> _
    Public Class cSurveyResult
        Inherits cWICBusinessObject

#Region "Constructors"

        ''' <summary>
        ''' Leaves the key, stamps, PS_ID and ProcessDt at their defaults, as the other constructor
        ''' also does when isNew is False.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new result of the price survey psId, processed now. Key and stamps are set only for a
        ''' new result.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal psId As Guid)
            ' With isNew False nothing is set and psId is ignored.
            If isNew Then
                SetKey()
                SetInsertStamps()
                SetModifyStamps()
                PS_ID = psId
                ' ProcessDt reads the clock separately from InsertDt and ModifyDt, so the three
                ' may differ by a few ticks.
                ProcessDt = Now
            End If
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property PS_ID() As System.Guid

        Public Overridable Property ProcessDt() As System.DateTime

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

        Public Overridable Property cSurveyResultsDetailList() As ClientList(Of cSurveyResultsDetail) = New ClientList(Of cSurveyResultsDetail)

        Public Overridable Property cSurveyResultsDetailDeletedList() As ClientList(Of cSurveyResultsDetail) = New ClientList(Of cSurveyResultsDetail)

#End Region

#Region "Methods"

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
        ''' Checks the result's own state first, then stops at the first detail that needs saving,
        ''' then checks for pending deletions. A deleted list that holds only never-saved details
        ''' still reports True until RemoveUnchanged prunes them.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            If isNew OrElse isChanged Then Return True
            For Each detail As cSurveyResultsDetail In cSurveyResultsDetailList
                If detail.CheckIfSaveNeeded() Then Return True
            Next
            Return cSurveyResultsDetailDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Prunes unchanged details and never-saved deleted ones. Returns True only when nothing is
        ''' left to send.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Dim unchanged As Boolean = Not (isNew OrElse isChanged)

            Dim i As Integer = 0
            ' The index moves on only when an item stays, because RemoveAt shifts the next item
            ' into slot i. For example, with three details where the first is pruned, i stays 0
            ' and the count drops to 2.
            Do While i <= cSurveyResultsDetailList.Count - 1
                If cSurveyResultsDetailList(i).RemoveUnchanged() Then
                    Dim removedItem As cSurveyResultsDetail = cSurveyResultsDetailList(i)
                    cSurveyResultsDetailList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    ' Any kept detail means the result must be sent, even when the result itself
                    ' is unchanged.
                    unchanged = False
                End If
            Loop
            i = 0
            Do While i <= cSurveyResultsDetailDeletedList.Count - 1
                ' A deleted detail that is still new was never stored, so no delete needs to be
                ' sent for it. Deleted details that were stored stay in the list and keep the
                ' result from counting as unchanged.
                If cSurveyResultsDetailDeletedList(i).isNew Then
                    Dim removedItem As cSurveyResultsDetail = cSurveyResultsDetailDeletedList(i)
                    cSurveyResultsDetailDeletedList.RemoveAt(i)
                    removedItem.Dispose()
                Else
                    i += 1
                    unchanged = False
                End If
            Loop

            ' For example, an unchanged result with one changed detail keeps that detail and
            ' returns False.
            Return unchanged
        End Function

#End Region

    End Class

End Namespace
