' Presenter for a view that lists the current vendor's ARF records, links each record to its
' vendor adjustment, and formats codes for display. When the view becomes ready, and after each
' successful Save, GetVendorAdjList rebuilds those links before the view rebinds. Helper functions
' turn institution numbers, version codes and claim error codes into text, reading from the
' injected IVendorService and from DataService. Two global events ask subscribers to open popups.
' After a popup, if the record's first adjustment is new, everything is saved, relinked and
' rebound. The service must be injected before AllInstitutions or ClaimErrorCodeText is used.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.Services
Imports TALMEBEX.VMViewModule
Imports System.Windows.Forms
Public Class AutoReconFilesPresenter
    Inherits VMPresenter(Of IAutoReconFiles)

    Private _vendorManagementControllerService As IVendorService 'The injected services
    ''' <summary>
    ''' Filled on the first read of AllInstitutions and then kept for the life of the presenter.
    ''' </summary>
    Private _allInstitutions As ClientList(Of cInstitutionReadonly)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        ' Linking must run before BindData so the view sees each record's VendorAdjList and
        ' IsDetailVisible.
        GetVendorAdjList()
        MyBase.View.BindData()
    End Sub

    Protected Overrides Function Save() As Boolean
        ' The base result is the return value, and the reload and rebind happen only when it is
        ' True.
        Save = MyBase.Save
        If Save Then
            GetVendorAdjList()
            MyBase.View.BindData()
        End If
    End Function


    ''' <summary>
    ''' Published under global topic names, so any subscriber in the application can open the
    ''' matching popup; DisplayARFE2Details always passes False as the Boolean argument.
    ''' </summary>
    <EventPublication("ARFE2PopupRO", PublicationScope.Global)> Public Event LoadARFE2Popup As EventHandler(Of EventArgs(Of cARFD4, Boolean))
    <EventPublication("ARFVendorAdjPopup", PublicationScope.Global)> Public Event LoadVendorARFAdj As EventHandler(Of EventArgs(Of cARF))

    ' This is a service from the controller script
    <ServiceDependency()> _
    Public WriteOnly Property VendorManagementControllerService() As IVendorService
        Set(ByVal value As IVendorService)
            ' Set by CompositeUI injection because of ServiceDependency; AllInstitutions and
            ' ClaimErrorCodeText call it with no null check.
            _vendorManagementControllerService = value
        End Set
    End Property

    Public ReadOnly Property AllInstitutions() As ClientList(Of cInstitutionReadonly)
        Get
            ' The service is asked once, with both flags False, and later reads return the same
            ' list, so institutions added afterwards are not seen.
            If _allInstitutions Is Nothing Then
                _allInstitutions = _vendorManagementControllerService.GetInstitutions(False, False)
            End If
            Return _allInstitutions
        End Get
    End Property

    Public Overrides Sub OnCloseView()
        MyBase.OnCloseView()
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        ' The base cleanup runs first, then the view's own.
        MyBase.View.PrepareToClose()
    End Sub

    Friend Function IsEBTState() As Boolean
        Return Me.DataService.IsEbtFoodDelivery
    End Function

    Friend Function IsOnlineEBT() As Boolean?
        Return Me.DataService.IsOnlineEBT
    End Function


    ''' <summary>
    ''' The code is resolved against the X993 version code type, and whatever GetCodeDescription
    ''' returns is passed back unchanged.
    ''' </summary>
    Friend Function X993VersionDescription(ByVal cd As String) As String
        Dim cdDesc As String = String.Empty
        cdDesc = Me.GetCodeDescription(X993VersionCodeType, cd)
        Return cdDesc
    End Function

    Friend Function Institution(ByVal institutionNr As String) As String
        Dim instName As String = String.Empty
        If Not String.IsNullOrEmpty(institutionNr) Then
            Dim found As Boolean = False

            ' This algorithm comes from BT file specs -- basically an EBT store has special transaction file record types E1, E2, E6, and E7. This special store 
            ' number prefixed with 6 zeros is used in place of FFVendorId in institution number in the transaction logic.
            ' To determine the store from the BT file - the store number is institution number left(institution nr, 6) = '000000', right(institutionnr,5) as integer = store number, 
            ' therefore store number can not be greater than 99999

            Dim inst As cInstitutionReadonly = Nothing

            ' Matches the InstitutionNr field of the cached institutions against the input string.
            Dim searchHash As New Hashtable
            searchHash.Add("InstitutionNr", institutionNr)
            Me.AllInstitutions.FindFirstInTheList(searchHash, inst)
            If inst IsNot Nothing Then
                found = True
                Dim aLong As Int64 = 0
                ' Numeric numbers are padded to 11 digits, for example 12345 becomes "00000012345
                ' Name"; a non-numeric number is kept as stored.
                If Int64.TryParse(inst.InstitutionNr, aLong) Then
                    instName = String.Concat(aLong.ToString("0000000000#"), Chr(32), inst.Name)
                Else
                    instName = String.Concat(inst.InstitutionNr, Chr(32), inst.Name)
                End If
            End If
            If Not found Then
                ' Example: "00000004321" has the right length and prefix, and Substring(6, 5) =
                ' "04321" parses to store number 4321, which is then looked up as FFVendorID.
                If institutionNr.Length = 11 AndAlso institutionNr.Substring(0, 6) = "000000" Then
                    Dim storeNumber As Integer = 0
                    If Integer.TryParse(institutionNr.Substring(6, 5), storeNumber) Then
                        Dim aVendor As cVendorReadOnly = Nothing
                        Dim vendorSearchHash As New Hashtable
                        vendorSearchHash.Add("FFVendorID", storeNumber)
                        Dim vendorList As ClientList(Of cVendorReadOnly) = Me.DataService.VendorReadonlyList
                        If vendorList IsNot Nothing Then
                            vendorList.FindFirstInTheList(vendorSearchHash, aVendor)
                            If aVendor IsNot Nothing Then
                                found = True
                                ' Example result: "00000004321 StoreName".
                                instName = String.Concat(aVendor.FFVendorID.ToString("0000000000#"), Chr(32), aVendor.StoreName)
                            Else
                                ' Still counted as found, so the padded store number is shown
                                ' without a name instead of the raw input.
                                found = True
                                instName = storeNumber.ToString("0000000000#")
                            End If
                        Else
                            ' With no vendor list loaded, the same padded store number is
                            ' returned.
                            found = True
                            instName = storeNumber.ToString("0000000000#")
                        End If
                    End If
                End If
            End If
            ' Any other input (wrong length, non-zero prefix, unparsable tail) is shown as given;
            ' null or empty input yields an empty string.
            If Not found Then instName = institutionNr
        End If
        Return instName
    End Function

    Friend Function ClaimErrorCodeText(ByVal theCode As String, ByVal fileRecordTypeCd As String, ByVal xVersionCd As String, ByVal arfTypeCd As String) As String
        Dim errorText As String = String.Empty
        ' The codes are fetched on every call, filtered by record type, version and ARF type. The
        ' first exact, case-sensitive match wins; no match or a Nothing list gives an empty
        ' string.
        Dim codes As ClientList(Of cClaimErrorCodeReadonly) = Me._vendorManagementControllerService.GetClaimErrorCodes(False, fileRecordTypeCd, xVersionCd, arfTypeCd)
        If codes IsNot Nothing Then
            For Each ecd In codes
                If ecd.CodeValue = theCode Then
                    errorText = ecd.CodeDesc
                    Exit For
                End If
            Next
        End If
        Return errorText
    End Function

    Friend Sub DisplayARFE2Details(ByVal d4 As cARFD4)
        ' Event handlers run synchronously, so anything a subscriber adds to VendorARFD4List is
        ' already there for the check below.
        RaiseEvent LoadARFE2Popup(Me, New EventArgs(Of cARFD4, Boolean)(d4, False))
        ' save vendorAdjustment record if it is new
        If d4.VendorARFD4List IsNot Nothing AndAlso _
         d4.VendorARFD4List.Count > 0 AndAlso _
         d4.VendorARFD4List.Item(0).isnew Then
            MyBase.View.SetFocus()
            MyBase.DisplayStatusMessage("Saving Vendor...", Cursors.WaitCursor)
            ' Calls the base Save directly, bypassing the override, so the reload is done here and
            ' BindData gets ARF_ID to reselect the record.
            If MyBase.Save Then
                Me.GetVendorAdjList()
                MyBase.View.BindData(d4.ARF_ID)
                MessageBox.Show("Vendor Adjustment record generated and all data saved", "Vendor Adjustment", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Reset whether or not the save succeeded.
            MyBase.DisplayStatusMessage("Ready", Cursors.Default)
        End If
    End Sub

    Friend Function CreateVendorARFAdj(ByVal arf As cARF) As cVendorAdjustment
        ' The adjustment is built for the current vendor's ID, and its ID is written into
        ' arf.VendorAdj_ID. This is the link GetVendorAdjList later resolves; the new record is
        ' not added to any list here.
        Dim adjRec As New cVendorAdjustment(True, Me.DataService.VendorRSR.ID)
        arf.VendorAdj_ID = adjRec.ID
        adjRec.Description = "Created from " & arf.FileNm
        Return adjRec
    End Function

    Friend Sub DisplayVendorARFAdj(ByVal arf As cARF)
        Dim e As EventArgs(Of cARF) = Nothing
        e = New EventArgs(Of cARF)()
        e.Data = arf
        If e.Data IsNot Nothing Then
            ' The popup is raised only for a non-null record, and the new-adjustment check
            ' below is likewise skipped when arf is Nothing.
            RaiseEvent LoadVendorARFAdj(Me, e)
        End If

        ' save vendorAdjustment record if it is new
        If arf IsNot Nothing AndAlso _
         CType(arf, cARF).VendorAdjList IsNot Nothing AndAlso _
         CType(arf, cARF).VendorAdjList.Count > 0 AndAlso _
         CType(arf, cARF).VendorAdjList.Item(0).isNew Then
            ' Reached only when the popup left a new adjustment at the head of VendorAdjList.
            MyBase.DisplayStatusMessage("Saving Vendor...", Cursors.WaitCursor)

            ' As in DisplayARFE2Details, the base Save is used and rebinding here selects the
            ' record by arf.ID.
            If MyBase.Save Then
                Me.GetVendorAdjList()
                MyBase.View.BindData(arf.ID)
            End If
            MyBase.DisplayStatusMessage("Ready", Cursors.Default)
        End If
    End Sub

    Friend Sub GetVendorAdjList()
        ' after a record is added to the database the find will not find the new record, therefore 
        ' do the find on the client side
        Dim vendorRSR As cRSRVendor = Me.DataService.VendorRSR
        ' With no vendor loaded, nothing is linked and the view binds as before.
        If vendorRSR IsNot Nothing Then
            For Each arf In vendorRSR.cARFList
                ' Both a missing ID and Guid.Empty count as "no adjustment".
                If arf.VendorAdj_ID.HasValue AndAlso arf.VendorAdj_ID.Value <> Guid.Empty Then
                    Dim arfRec As cVendorAdjustment = Nothing
                    Dim searchHash As New Hashtable
                    searchHash.Add("ID", arf.VendorAdj_ID.Value)
                    vendorRSR.cVendorAdjustmentList.FindFirstInTheList(searchHash, arfRec)
                    If arfRec IsNot Nothing Then
                        arf.VendorAdjList.Add(arfRec)
                    End If
                End If
                ' check detail lines that include a vendor adj to determine if whether to expand the VendorARFAdj line
                For Each d4 In arf.cARFD4List
                    ' A null IncludeVenAdjIn is ignored; the first True expands the record.
                    ' IsDetailVisible is never reset to False here, so an earlier True remains.
                    If d4.IncludeVenAdjIn.HasValue Then
                        If d4.IncludeVenAdjIn.Value Then
                            arf.IsDetailVisible = True
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

End Class
