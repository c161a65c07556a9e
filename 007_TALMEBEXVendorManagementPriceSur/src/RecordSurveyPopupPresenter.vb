' Presenter for the record-survey popup. Before printing, it writes the view's values to the
' source, checks for validation errors, copies the completed and received dates onto the matching
' vendor in the price survey data, and saves if anything changed. Validate checks the vendor and
' the product together, shows the first error, and allows the workspace to close only when both
' pass. FIlterSurveyProducts rebuilds the vendor's filtered product list, and Setsecurity reads
' the permission for the "Record Survey" unit.
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.Data

Public Class RecordSurveyPopupPresenter
    Inherits SurveyBasePresenter(Of IRecordSurveyPopup)

#Region " Protected Overrides Methods "

    Protected Overrides Sub AddCommands()

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns False if there are validation errors or if the current vendor is not found.
    ''' Otherwise it returns True, after saving any changes.
    ''' </summary>
    Friend Function MayPrint() As Boolean
        Dim mayPrintStatus = True

        ' The view's current values must reach the source first, so the validation check and the
        ' date copy below see what the user typed.
        WriteCurrentValueToSource()

        If HasValidationErrors() Then
            mayPrintStatus = False
            Exit Function
        End If

        ' first get the vendor
        Dim SurveyVendor = (From thisvendor As cSurveyVendor In Data.cPriceSurveyList(Data.cPriceSurveyList.IndexOf(Context.PriceSurvey)).cSurveyVendorList _
                            Where thisvendor.ID.Equals(Context.SurveyVendor.ID)).FirstOrDefault()

        ' The vendor is matched by ID inside the data set's entry for Context.PriceSurvey, so that
        ' survey must be in Data.cPriceSurveyList. The dates are then copied from the context
        ' vendor onto that entry before the change check.
        If SurveyVendor IsNot Nothing Then
            SurveyVendor.Completeddt = Context.SurveyVendor.Completeddt
            SurveyVendor.ReceivedDt = Context.SurveyVendor.ReceivedDt
            If IsDataChanged() Then
                Me.Save()
            End If
        Else
            mayPrintStatus = False
        End If

        Return mayPrintStatus
    End Function

    Public Function ConvertValResults(ByVal valResults As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults) As ClientList(Of cErrorMessage)
        ' The first converted message's PublicErrorDc is cached for FirstErrorText. An empty
        ' result clears the cached text.
        Dim errorMessagessList = ConvertValidationResults(valResults)
        If errorMessagessList.Count = 0 Then
            _firstErrorText = String.Empty
        Else
            _firstErrorText = errorMessagessList(0).PublicErrorDc
        End If
        Return errorMessagessList
    End Function

    Private _firstErrorText As String

    Friend ReadOnly Property FirstErrorText() As Object
        Get
            Return _firstErrorText
        End Get
    End Property

    Protected Overrides Function HasValidContext() As Boolean
        ' The context is the price survey data set, as on the other survey screens.
        Return MyBase.HasValidContext()
    End Function

    Protected Overrides ReadOnly Property IsGoingToSameUnitOfWork() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
    End Sub

    Protected Overrides Sub PrepareControls()
        View.PrepareControls()
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

    Protected Overrides Sub RemoveCommands()

    End Sub


    Protected Overrides Sub RemoveSystemMessage()

    End Sub

    Protected Overrides Sub ShowSystemMessage()

    End Sub

    ''' <summary>
    ''' The result starts at 3. A vendor failure takes away 1 and a product failure takes away 2, so
    ''' 2 means only the vendor failed, 1 means only the product failed, and 0 means both failed.
    ''' With no vendor, nothing is checked and 3 is returned.
    ''' </summary>
    Public Function Validate(ByVal surveyVendor As cSurveyVendor, ByVal surveyProduct As cSurveyProduct) As Byte
        Const validationSucceeded As Byte = 3
        Dim validationStatus As Byte = validationSucceeded

        If surveyVendor IsNot Nothing Then
            Dim valResults = Validation.Validate(surveyVendor)
            If Not valResults.IsValid Then
                validationStatus -= 1
            End If

            If surveyProduct IsNot Nothing Then
                ' IsPercentPricing is set on the product before validation, so the product's rules
                ' see the current pricing mode.
                surveyProduct.IsPercentPricing = IsPercentPricing()
                Dim valResultsProduct = Validation.Validate(surveyProduct)
                If Not valResultsProduct.IsValid Then
                    validationStatus -= 2
                End If
                ' Product results are merged into the vendor results so one display shows both.
                valResults.AddAllResults(valResultsProduct)
            End If

            ShowValidationResults(valResults, False)

            If HasValidationErrors() Then
                ConvertValResults(valResults)
                View.DisplayStatus(CStr(FirstErrorText))
            Else
                View.DisplayStatus(String.Empty)
            End If
        End If

        ' The popup may close only when the status is still 3.
        MyWorkspace.CanClose = validationStatus = validationSucceeded

        Return validationStatus
    End Function
#End Region

#Region "Sub / Functions"

    Public Overloads Sub InitializeSurveyProducts()
        Dim vender As cSurveyVendor = Context.SurveyVendor
        Dim survey As cPriceSurvey = Context.PriceSurvey
        InitializeSurveyProducts(survey, vender, False)
    End Sub

    Public Sub FIlterSurveyProducts(ByVal surveyVendor As TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyVendor, ByVal categoryId As Guid)

        If surveyVendor IsNot Nothing Then
            ' Nothing is rebuilt when both the source list and the filtered list are empty.
            If surveyVendor.cSurveyProductList.Count > 0 OrElse surveyVendor.FilteredSurveyProductList.Count > 0 Then
                ' Guid.Empty means no category filter: every product is listed, sorted by Category
                ' and then Description.
                If categoryId.Equals(Guid.Empty) Then
                    surveyVendor.FilteredSurveyProductList.Clear()
                    surveyVendor.FilteredSurveyProductList.AddRange(
                        surveyVendor.cSurveyProductList.OrderBy(Function(product) product.Category).ThenBy(Function(product) product.Description))
                Else
                    Dim filteredProducts As IEnumerable(Of cSurveyProduct) = Nothing
                    ' Otherwise only products whose CategoryGuid equals categoryId are kept, with
                    ' the same sort.
                    filteredProducts = surveyVendor.cSurveyProductList.Where(Function(product) product.CategoryGuid.Equals(categoryId))
                    surveyVendor.FilteredSurveyProductList.Clear()
                    surveyVendor.FilteredSurveyProductList.AddRange(
                        filteredProducts.OrderBy(Function(product) product.Category).ThenBy(Function(product) product.Description))
                End If
            End If
        End If
    End Sub

    Public Function Setsecurity(ByVal LAID As Guid) As TALMEBEX.Infrastructure.Interface.IUnitAccess
        Return WorkItem.Services.Get(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(True).GetUnitPermission("Record Survey", LAID)
    End Function
#End Region
End Class
