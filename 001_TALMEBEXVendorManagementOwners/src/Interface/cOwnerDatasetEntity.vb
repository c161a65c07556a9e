Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' Holds the owners being edited, the owners marked for deletion and the messages returned by
    ''' the service. FilteredList is a working list for the screens (the owners that are not
    ''' deactivated); it is never sent to the service and plays no part in the save checks.
    ''' </summary>
    Public Class cOwnerDatasetEntity

#Region "Private member variables"

        Dim _cServiceMessages As New ClientList(Of String)
        Dim _cVendorOwnerList As New ClientList(Of cVendorOwner)
        Dim _cVendorOwnerDeletedList As New ClientList(Of cVendorOwner)
        Dim _FilteredList As New ClientList(Of cVendorOwner)

#End Region

#Region "Public Properties"

        Public Overridable Property cServiceMessages() As ClientList(Of String)
            Get
                Return _cServiceMessages
            End Get
            Set(ByVal Value As ClientList(Of String))
                _cServiceMessages = Value
            End Set
        End Property

        Public Overridable Property cVendorOwnerList() As ClientList(Of cVendorOwner)
            Get
                Return _cVendorOwnerList
            End Get
            Set(ByVal Value As ClientList(Of cVendorOwner))
                _cVendorOwnerList = Value
            End Set
        End Property

        Public Overridable Property cVendorOwnerDeletedList() As ClientList(Of cVendorOwner)
            Get
                Return _cVendorOwnerDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cVendorOwner))
                _cVendorOwnerDeletedList = Value
            End Set
        End Property

        ''' <summary>
        ''' Target of the "not deactivated" filter. The same instance is kept for the life of the
        ''' dataset, so a binding source showing it only needs ResetBindings after a refill.
        ''' </summary>
        Public Overridable Property FilteredList() As ClientList(Of cVendorOwner)
            Get
                Return _FilteredList
            End Get
            Set(ByVal Value As ClientList(Of cVendorOwner))
                _FilteredList = Value
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' True when any listed owner reports a pending save, or when anything is waiting in the
        ''' deleted list. The loop stops at the first owner that needs saving.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Dim retVal As Boolean = False
            For Each owner As cVendorOwner In _cVendorOwnerList
                retVal = owner.CheckIfSaveNeeded()
                If retVal Then Exit For
            Next
            Return retVal OrElse _cVendorOwnerDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Drops and disposes owners with nothing to save, and deleted entries that are still new.
        ''' Returns True only when both lists end up empty.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Dim retVal As Boolean = True

            Dim i As Integer = 0
            ' The index advances only when an item stays, because RemoveAt shifts the next item
            ' into slot i.
            While i <= _cVendorOwnerList.Count - 1
                If _cVendorOwnerList.Item(i).RemoveUnchanged() Then
                    Dim c As cVendorOwner = _cVendorOwnerList.Item(i)
                    _cVendorOwnerList.RemoveAt(i)
                    c.Dispose()
                Else
                    i += 1
                    retVal = False
                End If
            End While

            i = 0
            While i <= _cVendorOwnerDeletedList.Count - 1
                ' A deleted owner that was never saved has nothing to delete on the server.
                If _cVendorOwnerDeletedList.Item(i).isNew Then
                    Dim c As cVendorOwner = _cVendorOwnerDeletedList.Item(i)
                    _cVendorOwnerDeletedList.RemoveAt(i)
                    c.Dispose()
                Else
                    i += 1
                    retVal = False
                End If
            End While
            Return retVal
        End Function

#End Region

    End Class

End Namespace
