Option Strict Off
Option Explicit On

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Partial Public Class cFIEBTRedemptionDataSetEntity
	
#Region "Declarations"
    Private _cFiRedemptionList As New ClientList(Of cFiRedemption)
	Private _cFiRedemptionDeletedList As New ClientList(Of cFiRedemption)
#End Region

#Region "Properties"
    Public Overridable Property cFiRedemptionList() As ClientList(Of cFiRedemption)
        Get
            Return Me._cFiRedemptionList
        End Get
        Set(ByVal Value As ClientList(Of cFiRedemption))
            Me._cFiRedemptionList = Value
        End Set
    End Property

    Public Overridable Property cFiRedemptionDeletedList() As ClientList(Of cFiRedemption)
        Get
            Return Me._cFiRedemptionDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cFiRedemption))
            Me._cFiRedemptionDeletedList = Value
        End Set
    End Property
#End Region

#Region "Methods"

    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Dim _isChanged As Boolean = False

        ' Check if cFiRedemptionList is Dirty
        For Each _row As cFiRedemption In Me._cFiRedemptionList
            _isChanged = _row.CheckIfSaveNeeded
            If _isChanged Then Exit For
        Next


        ' Check if cFiRedemptionDeletedList is Dirty
        _isChanged = _isChanged OrElse (Me._cFiRedemptionDeletedList.Count > 0)

        Return _isChanged

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Dim _isUnchanged As Boolean = True
        Dim i As Int32

        ' Remove unchanged items from cFiRedemptionList
        i = 0
        Do While i <= Me._cFiRedemptionList.Count - 1
            If Me._cFiRedemptionList(i).RemoveUnchanged Then
                Me._cFiRedemptionList.RemoveAt(i)
            Else
                i = i + 1
                _isUnchanged = False
            End If
        Loop


        ' Remove unchanged items from cFiRedemptionDeletedList
        i = 0
        Do While i <= Me._cFiRedemptionDeletedList.Count - 1
            If Me._cFiRedemptionDeletedList(i).isNew Then
                Me._cFiRedemptionDeletedList.RemoveAt(i)
            Else
                i = i + 1
                _isUnchanged = False
            End If
        Loop


        Return _isUnchanged
    End Function

#End Region


End Class
