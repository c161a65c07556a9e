Option Strict Off
Option Explicit On

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Partial Public Class cFIDatasetEntity
	
#Region "Declarations"
    Private _cFIList As New ClientList(Of cFI)
	Private _cFIDeletedList As New ClientList(Of cFI)
#End Region

#Region "Properties"
    Public Overridable Property cFIList() As ClientList(Of cFI)
        Get
            Return Me._cFIList
        End Get
        Set(ByVal Value As ClientList(Of cFI))
            Me._cFIList = Value
        End Set
    End Property

    Public Overridable Property cFIDeletedList() As ClientList(Of cFI)
        Get
            Return Me._cFIDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cFI))
            Me._cFIDeletedList = Value
        End Set
    End Property
#End Region

#Region "Methods"

    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Dim _isChanged As Boolean = False

        ' Check if cFIList is Dirty
        If Not _isChanged Then
            For Each _row As cFI In Me._cFIList
                _isChanged = _row.CheckIfSaveNeeded
                If _isChanged Then Exit For
            Next
        End If


        ' Check if cFIDeletedList is Dirty
        _isChanged = _isChanged OrElse (Me._cFIDeletedList.Count > 0)

        Return _isChanged

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Dim _isUnchanged As Boolean = True
        Dim i As Int32

        ' Remove unchanged items from cFIList
        i = 0
        Do While i <= Me._cFIList.Count - 1
            If Me._cFIList(i).RemoveUnchanged Then
                Me._cFIList.RemoveAt(i)
            Else
                i = i + 1
                _isUnchanged = False
            End If
        Loop


        ' Remove unchanged items from cFIDeletedList
        i = 0
        Do While i <= Me._cFIDeletedList.Count - 1
            If Me._cFIDeletedList(i).isNew Then
                Me._cFIDeletedList.RemoveAt(i)
            Else
                i = i + 1
                _isUnchanged = False
            End If
        Loop


        Return _isUnchanged
    End Function

#End Region


End Class
