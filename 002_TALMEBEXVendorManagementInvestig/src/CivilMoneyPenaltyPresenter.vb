Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports Infrastructure.Control
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library
Imports Microsoft.Practices.CompositeUI.EventBroker

''' <summary>
''' Presenter for the civil money penalty screen, bound to the investigation held by
''' DataService. Its validation covers the investigation and the penalty together.
''' </summary>
Public Class CivilMoneyPenaltyPresenter : Inherits VMPresenter(Of ICivilMoneyPenalty)

#Region "Fields"

    Private _firstErrorText As String

#End Region

#Region "Event"


    ''' <summary>
    ''' Global CAB event. Subscribers must use this exact topic string, spelling included, or
    ''' they will not receive it.
    ''' </summary>
    <EventPublication("Vendor Save Happenned", PublicationScope.Global)>
    Public Event VendorSaveHappened As EventHandler(Of EventArgs)

#End Region


#Region "override Method"


    ''' <summary>
    ''' Add a command to view by ICommandLink interface.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub AddCommands()
        ' do nothing
    End Sub

    ''' <summary>
    ''' Attach view object and create object binding to be use in view.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub BindView()
        View.BindAll()
    End Sub

    ''' <summary>
    ''' Attach view object and create object binding to be use in view.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub BindViewWithContext(makeReadOnly As Boolean)
        ' Binds the view to the current investigation, then announces the load to other
        ' screens on every context bind.
        View.BindAll(DataService.InvestigationID)
        RaiseEvent VendorSaveHappened(Me, New EventArgs)
    End Sub

    Protected Overrides Function ConvertValidationResults(ByVal valResults As ValidationResults) As ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
        Dim errorMessages As ClientList(Of cErrorMessage) = MyBase.ConvertValidationResults(valResults)
        ' With no errors the text is reset to empty, so FirstErrorText always reflects the
        ' latest conversion. It stays Nothing until the first conversion.
        If errorMessages.Count = 0 Then
            _firstErrorText = String.Empty
        Else
            ' Code and description joined by one space, e.g. code "E01" and description
            ' "Required" give "E01 Required".
            _firstErrorText = errorMessages(0).PublicErrorCd & " " & errorMessages(0).PublicErrorDc
        End If
        Return errorMessages
    End Function

    Friend ReadOnly Property FirstErrorText As String
        Get
            Return _firstErrorText
        End Get
    End Property

    Protected Overrides Function HasValidContext() As Boolean
        ' The context is valid only when an investigation is selected, meaning its ID is not
        ' the empty GUID.
        Return Not DataService.InvestigationID.Equals(Guid.Empty)
    End Function

    Protected Overrides ReadOnly Property IsGoingToSameUnitOfWork As Boolean
        Get
            Return True
        End Get
    End Property

    Public Function DoSave() As Boolean
        ' Exposes the protected base Save to callers outside the presenter.
        Return MyBase.Save()
    End Function

    ''' <summary>
    '''     Just after the view object has finish load. We will active presenter and view object
    '''     then make it avaliable to user.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
    End Sub

    ''' <summary>
    '''     Prepare every control on view. Most important work is get the edit rule from policy
    '''     and use it to enable/disable edit mode of the control.
    ''' </summary>
    ''' <remarks>
    '''     When you polymorphic this method, you have to implement the following step<br/>
    '''     1. Loop all controls on the view in order to determine the edit mode.<br/>
    '''     2. Loop all decode code under order to load decode items for the control.<br/>
    '''     3. Set up special control below.<br/>
    ''' </remarks>
    Protected Overrides Sub PrepareControls()
        View.PrepareControls()
    End Sub

    ''' <summary>
    ''' Remove a command on the view by command name
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub RemoveCommands()
        ' do nothing
    End Sub

    ''' <summary>
    ''' Remove error icon and label on the view
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub RemoveSystemMessage()
        ' do nothing
    End Sub

    ''' <summary>
    ''' Show an error icon and label on the view
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ShowSystemMessage()
        ' do nothing
    End Sub

#End Region

#Region " Override Method "

    ''' <summary>
    ''' Last step of the sequence of shut down form. 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()

        ' The base shutdown runs before the view's own cleanup.
        View.PrepareToClose()
    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Override functionality to validate all object when require save all changes.
    ''' </summary>
    ''' <param name="investigation"></param>
    ''' <param name="civilMoneyPenalty"></param>
    ''' <param name="currentObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Validate(ByVal investigation As cVendorInvestigation, ByVal civilMoneyPenalty As cCivilMoneyPenalty, ByVal currentObject As cWICBusinessObject) _
    As Boolean
        Dim valResults As ValidationResults = New ValidationResults()
        Dim isValidated As Boolean = True

        ' The flag is raised only while the investigation and penalty are validated, and it is
        ' lowered straight after. A null investigation skips the flag.
        If investigation IsNot Nothing Then investigation.IsValidationFromCmp = True
        ValidateWicObject(valResults, investigation, currentObject, isValidated)
        ' Both objects add to the same valResults, so one ShowValidationResults call shows all
        ' errors together.
        ValidateWicObject(valResults, civilMoneyPenalty, currentObject, isValidated)
        If investigation IsNot Nothing Then investigation.IsValidationFromCmp = False

        ShowValidationResults(valResults, False)

        Return isValidated
    End Function

#End Region


End Class
