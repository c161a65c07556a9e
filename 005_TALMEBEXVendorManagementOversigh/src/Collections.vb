' Shows and edits the income-tracking collection entries of the currently selected vendor, as a
' form embedded inside a host rather than as its own window. Two binding sources are chained:
' bsVendor runs over the presenter's data, and bsCollection follows bsVendor's current vendor
' through its list member, so the collection rows change with the vendor. The presenter is
' injected through the Presenter property, and OnLoad hands control to it. PrepareControls must
' run after the presenter is set: it wires the sources, then the navigator, combo and field
' bindings, then sets read-only mode and the last-modified labels. Each edit of the current row is
' validated; validation errors lock navigation, and the received date and received amount mark
' each other as required.
Imports System.ComponentModel
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Class Collections
  Implements ICollections
  Private _presenter As CollectionsPresenter

  Public Sub New()
    ' TopLevel is cleared before InitializeComponent so the form can be placed inside another
    ' control as a child.
    MyBase.TopLevel = False
    InitializeComponent()
  End Sub

#Region "ViewReady"
  Public Sub BindAll() Implements ICollections.BindAll
    Me.bsVendor.DataSource = _presenter.DataService.Data
    Me.NavigatorControl.BindingSource = bsCollection
  End Sub

  Public Sub BindAll(ByVal mainViewedGuid As System.Guid) Implements ICollections.BindAll
    Me.BindAll()
    ' Positioning happens after BindAll, so the guid is looked up in the freshly bound collection
    ' list.
    Me._presenter.MakeCurrent(Me.bsCollection, mainViewedGuid)
  End Sub

  Private Sub PrepareToClose() Implements ICollections.PrepareToClose
    If Me.bsCollection IsNot Nothing Then
      ' List-change events are switched off before the references are dropped, so teardown does
      ' not fire the CurrentChanged handlers that read CurrentCollection.
      Me.bsCollection.RaiseListChangedEvents = False
      Me.bsCollection = Nothing
    End If
    If Me.bsVendor IsNot Nothing Then
      Me.bsVendor.RaiseListChangedEvents = False
      Me.bsVendor = Nothing
    End If
  End Sub

  Private Function CurrentMainViewedGuid() As System.Guid Implements ICollections.CurrentMainViewedGuid
    ' Stays Guid.Empty when there is no current row.
    Dim mainViewedGuid As System.Guid
    If Me.CurrentCollection IsNot Nothing Then
      mainViewedGuid = Me.CurrentCollection.ID
    End If
    Return mainViewedGuid
  End Function

  Private Sub PrepareBindingSources()
    Me.bsVendor.DataMember = "cVendorList"
    Me.bsCollection.DataMember = "cVendor798IncomeTrackingList"
    Me.bsVendor.DataSource = Me._presenter.DataService.Data
    ' bsCollection uses bsVendor as its source with a property-name member, so it lists only the
    ' current vendor's entries.
    Me.bsCollection.DataSource = Me.bsVendor
  End Sub

  Private Sub PrepareCbo798Line()
    ' The two lists differ only in the first argument. The combo shows LongDc and writes
    ' AssignedCd into the row's LineCd.
    Me.cbo798Line.MyList = Me._presenter.Vendor798LineCodes(False, True)
    Me.cbo798Line.MyActiveList = Me._presenter.Vendor798LineCodes(True, True)
    Me.cbo798Line.DisplayMember = "LongDc"
    Me.cbo798Line.ValueMember = "AssignedCd"
    Me.cbo798Line.DataBindings.Add(New Infrastructure.Control.WicBinding("SelectedValue", Me.bsCollection, "LineCd"))
    Me.cbo798Line.DropDownWidth = 280
  End Sub

  Private Sub PrepareControlBindings()
    ' Text
    Me.txtDescription.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", Me.bsCollection, "Description"))
    ' Amounts are shown with the "c" currency format and written back when the control validates.
    Me.txtAmount.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", Me.bsCollection, "AmountDisplay", True, Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "c"))

    ' Dates
    Me.dtmReceivedDate.DataBindings.Add(New Infrastructure.Control.WicBinding("NullableValue", Me.bsCollection, "ReceivedDt", True, Windows.Forms.DataSourceUpdateMode.Never))

    ' Numeric
    Me.txtReceivedAmount.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", Me.bsCollection, "ReceivedAmt", True, Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "c"))
  End Sub

  Private Sub PrepareNavigator()
    'Navigator
    MyBase.NavigatorControl.BindingSource = bsCollection
    ' Each navigator entry displays the row's DisplayDate and carries its TransactionDt as its
    ' value.
    MyBase.NavigatorControl.DisplayMember = "DisplayDate"
    MyBase.NavigatorControl.ValueMember = "TransactionDt"
    MyBase.NavigatorControl.PenEnabled = False
    MyBase.NavigatorControl.PenVisible = True
  End Sub

  Private Sub PopulateLatestLabels(ByVal values As Hashtable)
    ' GetLastModifiedValues always fills both keys, so neither lookup returns Nothing.
    lblmodifiedDate.Text = values("Date").ToString()
    lblModifiedUser.Text = values("User").ToString()
  End Sub

  Public Sub PrepareControls() Implements ICollections.PrepareControls
    PrepareBindingSources()
    PrepareNavigator()
    PrepareCbo798Line()
    PrepareControlBindings()
    ' The view opens read-only. Editing is turned on later through MakeReadOnly(False).
    MakeReadOnly(True)
    PopulateLatestLabels(GetLastModifiedValues())
  End Sub

  <CreateNew()> _
  Public WriteOnly Property Presenter() As CollectionsPresenter
    Set(ByVal value As CollectionsPresenter)
      ' With the View set back, the presenter can call into this form. CreateNew makes
      ' ObjectBuilder build a separate presenter for each view.
      Me._presenter = value
      Me._presenter.View = Me
    End Set
  End Property

  Public Overloads Sub SetFocus() Implements ICollections.SetFocus
    Me.txtFocus.Focus()
  End Sub

  Private Sub SetReceivedAmountRequired()
    extbase.SetRequired(lblReceivedAmount, IsReceivedAmountRequired)
  End Sub

  Private Sub SetReceivedDateRequired()
    extbase.SetRequired(lblReceivedDate, IsReceivedDateRequired)
  End Sub

  Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
    ' Access must be known before the base shows the form. It is checked against the current
    ' vendor's LA_ID, so a current vendor must exist at this point.
    SetAccess()
    MyBase.OnShown(e)
  End Sub

  Private Sub SetAccess()
    Dim unitAccess As Infrastructure.Interface.IUnitAccess
    unitAccess = _presenter.GetAccess(ViewName, Me.CurrentVendor.LA_ID)

    ' If no access object comes back, adding, editing and deleting are all denied.
    If Not unitAccess Is Nothing Then
      _canAdd = unitAccess.CanAdd
      _canEdit = unitAccess.CanEdit
      _canDelete = unitAccess.CanDelete
    Else
      _canAdd = False
      _canEdit = False
      _canDelete = False
    End If

    MyBase.SetSecurity()
  End Sub

#End Region

#Region "Private Properties"

  Private WriteOnly Property CanNavigate() As Boolean
    Set(ByVal value As Boolean)
      Me.NavigatorControl.EnableNavigation = value
    End Set
  End Property

  Private ReadOnly Property CurrentCollection() As cVendor798IncomeTracking
    Get
      Return CType(Me.bsCollection.Current, cVendor798IncomeTracking)
    End Get
  End Property

  Private ReadOnly Property CurrentVendor() As cVendor
    Get
      Return CType(Me.bsVendor.Current, cVendor)
    End Get
  End Property

  Private ReadOnly Property IsReadOnly() As Boolean
    Get
      ' The combo stands in for the whole form's state, because MakeReadOnly sets every field
      ' together.
      Return Me.cbo798Line.ReadOnly
    End Get
  End Property

  Private ReadOnly Property IsReceivedAmountRequired() As Boolean
    Get
      If CurrentCollection IsNot Nothing AndAlso Not IsReadOnly Then
        ' The received pair depends on itself. While editing, a filled ReceivedDt makes the amount
        ' required and a filled ReceivedAmt makes the date required. When both are empty, neither
        ' is required.
        Return CurrentCollection.ReceivedDt IsNot Nothing
      End If
      Return False
    End Get
  End Property

  Private ReadOnly Property IsReceivedDateRequired() As Boolean
    Get
      If CurrentCollection IsNot Nothing AndAlso Not IsReadOnly Then
        Return CurrentCollection.ReceivedAmt IsNot Nothing
      End If
      Return False
    End Get
  End Property

#End Region

#Region "Private Methods/Events"


  Private Function GetLastModifiedValues() As System.Collections.IDictionary
    Dim username As String = String.Empty
    Dim lastModifiedDate As DateTime = DateTime.MinValue

    If Me.CurrentCollection IsNot Nothing Then
      ' DateTime.MinValue acts as the "no date" marker below. With no current row, the date label
      ' shows empty text.
      lastModifiedDate = Me.CurrentCollection.LocalModifiedDt
      username = Me.CurrentCollection.ModifiedUserName
    End If

    If String.IsNullOrEmpty(username) Then
      username = String.Empty
    End If

    Dim values As New Hashtable
    values.Add("User", username)
    If lastModifiedDate > DateTime.MinValue Then
      ' The date is formatted month/day/four-digit year.
      values.Add("Date", lastModifiedDate.ToString("MM/dd/yyyy"))
    Else
      values.Add("Date", String.Empty)
    End If
    Return values
  End Function

  Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements ICollections.MakeReadOnly
    ' Each field is marked required only while it is editable, and it drops out of the tab order
    ' while it is read-only.
    extbase.SetRequired(lbl798Line, Not value)
    Me.cbo798Line.ReadOnly = value
    Me.cbo798Line.TabStop = Not value

    extbase.SetRequired(lblDescription, Not value)
    Me.txtDescription.ReadOnly = value
    Me.txtDescription.TabStop = Not value

    extbase.SetRequired(lblAmount, Not value)
    Me.txtAmount.ReadOnly = value
    Me.txtAmount.TabStop = Not value

    ' IsReadOnly already reflects the new value here, because the combo was updated above.
    SetReceivedDateRequired()
    Me.dtmReceivedDate.ReadOnly = value
    Me.dtmReceivedDate.TabStop = Not value

    SetReceivedAmountRequired()
    Me.txtReceivedAmount.ReadOnly = value
    Me.txtReceivedAmount.TabStop = Not value

    Me.NavigatorControl.PenEnabled = Not value

  End Sub

  Private Sub OnAddingNewCollection(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsCollection.AddingNew
    ' The new row is tied to the current vendor's ID and validated at once, so navigation stays
    ' locked until its required fields pass.
    e.NewObject = New cVendor798IncomeTracking(True, CurrentVendor.ID)
    ValidateData(CType(e.NewObject, cVendor798IncomeTracking))
    Me.cbo798Line.Focus()
  End Sub


  Protected Overrides Function DeleteItem() As Boolean
    ' The confirmation result is returned even when there is no current row to remove.
    Dim confirmDelete As Boolean = Me._presenter.GetDeleteConfirmation("Vendor Collections")

    If confirmDelete Then
      If (CurrentCollection IsNot Nothing) Then

        ' A saved row is kept in the vendor's deleted list so its removal can be persisted. A row
        ' that was never saved is simply dropped.
        If Not CurrentCollection.isNew Then
          CurrentVendor.cVendor798IncomeTrackingDeletedList.Add(CurrentCollection)
        End If

        bsCollection.RemoveCurrent()
        _presenter.ClearAllMessages()
      End If
    End If

    Return confirmDelete
  End Function

  Protected Overrides Sub OnEditItemClick()
    MyBase.OnEditItemClick()
    Me.cbo798Line.Focus()
    ' Validating on entry to edit mode sets the navigation lock at once for the row being edited.
    ValidateData(Me.CurrentCollection)
  End Sub

  Private Sub OnCollectionList_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsCollection.CurrentChanged
    PopulateLatestLabels(GetLastModifiedValues())
  End Sub

  Private Sub OnCollectionList_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles bsCollection.CurrentItemChanged

    ' Runs only while the flag kept in the base class allows validation. The required markers are
    ' refreshed because the received fields may have changed.
    If _enableValidate Then
      Me.ValidateData(Me.CurrentCollection)
      SetReceivedAmountRequired()
      SetReceivedDateRequired()
    End If

  End Sub

  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    Me._presenter.OnViewReady()
    MyBase.OnLoad(e)
  End Sub

  ''' <summary>
  ''' A single handler serves both controls, because each field's required marker depends on the
  ''' other's value.
  ''' </summary>
  Private Sub OnReceivedAmount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtReceivedAmount.Validating, dtmReceivedDate.Validating
    SetReceivedAmountRequired()
    SetReceivedDateRequired()
  End Sub

  Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean
    Dim returnValue As Boolean
    ' The presenter resolves the object's parent before validating. Navigation is then enabled
    ' only if the presenter reports no validation errors at all.
    returnValue = Me._presenter.Validate(Me._presenter.GetParentToValidate(Of cVendor798IncomeTracking)(currentObject, Me.CurrentCollection), currentObject)
    CanNavigate = Not _presenter.HasValidationErrors()
    Return returnValue
  End Function
#End Region
End Class
