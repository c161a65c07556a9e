Imports System.ComponentModel
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.FoodRuleController.Interface.Services
Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.Services
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services

''' <summary>
''' Base of the vendor screens' presenters: besides the shared behaviour of ViewPresenter, the code
''' lists and lookups the screens bind to, the current-record helper, the search screens' menu and
''' toolbar commands, and the vendor rights (ACH, RSR, execute level).
''' </summary>
Public MustInherit Class VMPresenter(Of TView)
    Inherits ViewPresenter(Of TView)

#Region " Code tables "

    ''' <summary>
    ''' The code table of the X9.93 version codes of the auto-recon files.
    ''' </summary>
    Protected Const X993VersionCodeType As Integer = 40

    ''' <summary>
    ''' Ids of the code tables behind the code lists.
    ''' </summary>
    Private Enum CodeTable
        AddressType = 17
        AddressUse = 18
        AchInfo = 19
        ECRSystem = 22
        TipStoreType = 23
        FoodDeliveryMethod = 24
        RetailCategory = 25
        Vendor798Line = 26
        VendorAction = 27
        VendorCmpReason = 28
        VendorComplaintSource = 30
        VendorComplaintType = 31
        InvestigationActivity = 33
        InvestigationOutsideOrg = 34
        InvestigationReason = 35
        InvestigationSanction = 36
        InvestigationOutcome = 37
        WICSanction = 38
        SNAPSanction = 39
        X993Version = 40
        ContactType = 45
        InvestigationStatus = 80
        RoutineMonitoringCheckList = 127
    End Enum

    ''' <summary>
    ''' A code table's codes (AssignedCd, LongDc): only the active ones (Status "A") when activeOnly,
    ''' with an empty code first when withBlank.
    ''' </summary>
    Private Function CodeList(ByVal table As Integer, ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return WorkItem.Services.Get(Of ICodeService)(True).GetCodeList(table, withBlank, activeOnly).cCodeList
    End Function

    Public Function AddressTypeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.AddressType, activeOnly, withBlank)
    End Function

    Public Function AddressUseCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.AddressUse, activeOnly, withBlank)
    End Function

    Public Function ContactTypeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.ContactType, activeOnly, withBlank)
    End Function

    Public Function ECRSystemCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.ECRSystem, activeOnly, withBlank)
    End Function

    Public Function TipStoreType(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.TipStoreType, activeOnly, withBlank)
    End Function

    Public Function YesNo(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeNames.CodeType.YesNo, activeOnly, withBlank)
    End Function

    Public Function AchInfo(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.AchInfo, activeOnly, withBlank)
    End Function

    Public Function FoodDeliveryMethods(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.FoodDeliveryMethod, activeOnly, withBlank)
    End Function

    Public Function RetailCategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.RetailCategory, activeOnly, withBlank)
    End Function

    Public Function Vendor798LineCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.Vendor798Line, activeOnly, withBlank)
    End Function

    Public Function VendorActionCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.VendorAction, activeOnly, withBlank)
    End Function

    Public Function VendorCmpReasonCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.VendorCmpReason, activeOnly, withBlank)
    End Function

    Public Function VendorComplaintSourceCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.VendorComplaintSource, activeOnly, withBlank)
    End Function

    Public Function VendorComplaintTypeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.VendorComplaintType, activeOnly, withBlank)
    End Function

    Public Function VendorInvestigationActivityCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.InvestigationActivity, activeOnly, withBlank)
    End Function

    Public Function VendorInvestigationOutsideOrgCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.InvestigationOutsideOrg, activeOnly, withBlank)
    End Function

    Public Function VendorInvestigationReasonCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.InvestigationReason, activeOnly, withBlank)
    End Function

    Public Function VendorInvestigationSanctionCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.InvestigationSanction, activeOnly, withBlank)
    End Function

    Public Function VendorInvestigationStatusCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.InvestigationStatus, activeOnly, withBlank)
    End Function

    Public Function InvestigationOutcomeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.InvestigationOutcome, activeOnly, withBlank)
    End Function

    Public Function WICSanctions(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.WICSanction, activeOnly, withBlank)
    End Function

    Public Function SNAPSanctions(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.SNAPSanction, activeOnly, withBlank)
    End Function

    Public Function RoutineMonitoringCheckListCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return CodeList(CodeTable.RoutineMonitoringCheckList, activeOnly, withBlank)
    End Function

    ''' <summary>
    ''' The long description of the code in the code table; empty when the table has no such code.
    ''' </summary>
    Public Function GetCodeDescription(ByVal codeType As Integer, ByVal code As String) As String
        Return WorkItem.Services.Get(Of ICodeService)(True).GetCodeDescription(codeType, code)
    End Function

#End Region

#Region " Lookups "

    ''' <summary>
    ''' The system parameter of that name, or Nothing.
    ''' </summary>
    Public Function GetSystemParameter(ByVal name As String) As cSystemParameter
        Return WorkItem.Services.Get(Of ISystemParameterService)(True).GetSystemParameter(name)
    End Function

    Public Function VendorStatusList(ByVal withBlank As Boolean) As ClientList(Of cVendorStatusCode)
        Return DataService.VendorStatusList(withBlank)
    End Function

    Private Function VendorService() As IVendorService
        Return WorkItem.Services.Get(Of IVendorService)(True)
    End Function

    Public Function VendorChains(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cVendorChainReadOnly)
        Return VendorService().GetChains(withBlank, activeOnly)
    End Function

    Public Function VendorOwners(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cVendorOwnerReadOnly)
        Return VendorService().GetOwners(withBlank, activeOnly)
    End Function

    ''' <summary>
    ''' The chain with this id, active or not, or Nothing.
    ''' </summary>
    Public Function GetVendorchain(ByVal id As Guid) As cVendorChainReadOnly
        Return VendorService().GetChains(False, False).FirstOrDefault(Function(c) c.ID.Equals(id))
    End Function

    ''' <summary>
    ''' The owner with this id, active or not, or Nothing.
    ''' </summary>
    Public Function GetVendorOwner(ByVal id As Guid) As cVendorOwnerReadOnly
        Return VendorService().GetOwners(False, False).FirstOrDefault(Function(o) o.ID.Equals(id))
    End Function

    ''' <summary>
    ''' The chain's addresses, or Nothing when there is no such chain.
    ''' </summary>
    Public Function GetChainAddressList(ByVal chainId As Guid) As ClientList(Of cChainAddressReadOnly)
        Dim chain As cVendorChainReadOnly = GetVendorchain(chainId)
        If chain Is Nothing Then
            Return Nothing
        End If
        Return chain.cChainAddressReadOnlyList
    End Function

    ''' <summary>
    ''' The chain's address of that type (padding ignored), or Nothing.
    ''' </summary>
    Public Function GetChainAddress(ByVal chainId As Guid, ByVal addressTypeCd As String) As cChainAddressReadOnly
        Dim addresses As ClientList(Of cChainAddressReadOnly) = GetChainAddressList(chainId)
        If addresses Is Nothing Then
            Return Nothing
        End If
        Return addresses.FirstOrDefault(Function(a) SameCode(a.AddressTypeCd, addressTypeCd))
    End Function

    ''' <summary>
    ''' The owner's addresses, or Nothing when there is no such owner.
    ''' </summary>
    Public Function GetOwnerAddressList(ByVal ownerId As Guid) As ClientList(Of cOwnerAddressReadOnly)
        Dim owner As cVendorOwnerReadOnly = GetVendorOwner(ownerId)
        If owner Is Nothing Then
            Return Nothing
        End If
        Return owner.cOwnerAddressReadOnlyList
    End Function

    ''' <summary>
    ''' The owner's address of that type (padding ignored), or Nothing.
    ''' </summary>
    Public Function GetOwnerAddress(ByVal ownerId As Guid, ByVal addressTypeCd As String) As cOwnerAddressReadOnly
        Dim addresses As ClientList(Of cOwnerAddressReadOnly) = GetOwnerAddressList(ownerId)
        If addresses Is Nothing Then
            Return Nothing
        End If
        Return addresses.FirstOrDefault(Function(a) SameCode(a.AddressTypeCd, addressTypeCd))
    End Function

    Private Shared Function SameCode(ByVal code As String, ByVal other As String) As Boolean
        Return String.Equals(If(code, String.Empty).Trim(), If(other, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function VendorViolationList(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cVendorViolationType)
        Return VendorService().GetVendorViolationTypes(withBlank, activeOnly)
    End Function

    ''' <summary>
    ''' The violation type with this id, active or not, or Nothing.
    ''' </summary>
    Public Function GetVendorViolation(ByVal id As Guid) As cVendorViolationType
        Return VendorService().GetVendorViolationTypes(False, False).FirstOrDefault(Function(v) v.ID.Equals(id))
    End Function

    Public Function VendorHighRiskList(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cVendorRiskType)
        Return VendorService().GetVendorRiskTypes(withBlank, activeOnly)
    End Function

    Private Function LocalAgencyService() As ILocalAgencyService
        Return WorkItem.Services.Get(Of ILocalAgencyService)(True)
    End Function

    ''' <summary>
    ''' All local agencies, with an empty one first when withBlank.
    ''' </summary>
    Public Function LocalAgencies(ByVal withBlank As Boolean) As ClientList(Of cLocalAgency)
        Return LocalAgencyService().GetLocalAgencies(withBlank)
    End Function

    Public Function LocalAgency(ByVal laId As Guid) As cLocalAgency
        Return LocalAgencyService().GetLocalAgency(laId)
    End Function

#End Region

#Region " Foods "

    Private Function FoodRuleService() As IFoodRuleService
        Return WorkItem.Services.Get(Of IFoodRuleService)(True)
    End Function

    Public Function FoodCategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cFoodCategoryReadOnly)
        Return FoodRuleService().GetFoodCategories(activeOnly, withBlank)
    End Function

    Public Function AllFoodCategoriesWithBlank() As ClientList(Of cFoodCategoryReadOnly)
        Return FoodRuleService().GetFoodCategories(False, True)
    End Function

    ''' <summary>
    ''' Every sub-category (product) of every category, retired ones included, with a blank first.
    ''' </summary>
    Public Function AllFoodSubcategoriesWithBlank() As ClientList(Of cProductReadOnly)
        Return FoodRuleService().GetProducts(False, True)
    End Function

    ''' <summary>
    ''' The sub-categories (products) of the category.
    ''' </summary>
    Public Function FoodSubcategories(ByVal categoryId As Guid, ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProductReadOnly)
        Dim products As ClientList(Of cProductReadOnly) = FoodRuleService().GetProducts(activeOnly, withBlank)
        Dim subcategories As New ClientList(Of cProductReadOnly)
        For Each product As cProductReadOnly In products
            If product.FC_ID.Equals(categoryId) OrElse (withBlank AndAlso product.ID.Equals(Guid.Empty)) Then
                subcategories.Add(product)
            End If
        Next
        Return subcategories
    End Function

    Public Function GetFoodContainers(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProdContainerReadOnly)
        Return FoodRuleService().GetContainers(activeOnly, withBlank)
    End Function

    ''' <summary>
    ''' Every detail product (UPC), retired ones included.
    ''' </summary>
    Public Function GetFoodProductDetails(ByVal withBlank As Boolean) As ClientList(Of cDetailProductReadOnly)
        Return FoodRuleService().GetAllDetailProducts(withBlank)
    End Function

    ''' <summary>
    ''' The detail products (UPCs) of the container.
    ''' </summary>
    Public Function GetFoodProductDetails(ByVal containerId As Guid, ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cDetailProductReadOnly)
        Dim containers As New HashSet(Of Guid)
        containers.Add(containerId)
        Return DetailProducts(containers, activeOnly, withBlank)
    End Function

    ''' <summary>
    ''' The detail products (UPCs) of the sub-category (product): those of its containers.
    ''' </summary>
    Public Function UPCListWithBlank(ByVal subcategoryId As Guid, ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cDetailProductReadOnly)
        Dim containers As New HashSet(Of Guid)
        For Each container As cProdContainerReadOnly In FoodRuleService().GetContainers(False, False)
            If container.Prod_ID.Equals(subcategoryId) Then
                containers.Add(container.ID)
            End If
        Next
        Return DetailProducts(containers, activeOnly, withBlank)
    End Function

    Private Function DetailProducts(ByVal containers As HashSet(Of Guid), ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cDetailProductReadOnly)
        Dim details As New ClientList(Of cDetailProductReadOnly)
        For Each detail As cDetailProductReadOnly In FoodRuleService().GetAllDetailProducts(withBlank)
            If (withBlank AndAlso detail.ID.Equals(Guid.Empty)) OrElse _
               (containers.Contains(detail.PCon_ID) AndAlso (Not activeOnly OrElse detail.Status = "A")) Then
                details.Add(detail)
            End If
        Next
        Return details
    End Function

    ''' <summary>
    ''' The category's number and name, as the category lists show it; empty for an unknown number.
    ''' </summary>
    Public Function FormattedFoodCategoryDescription(ByVal categoryNr As Byte) As String
        Dim category As cFoodCategoryReadOnly = FoodRuleService().GetFoodCategories(False, False).FirstOrDefault(Function(c) c.CategoryNr = categoryNr)
        If category Is Nothing Then
            Return String.Empty
        End If
        Return category.CategoryDisplayNumberAndName
    End Function

    ''' <summary>
    ''' The sub-category's number and name within the category; empty for an unknown pair.
    ''' </summary>
    Public Function FormattedFoodSubcategoryDescription(ByVal subcategoryNr As Short, ByVal categoryNr As Byte) As String
        Dim category As cFoodCategoryReadOnly = FoodRuleService().GetFoodCategories(False, False).FirstOrDefault(Function(c) c.CategoryNr = categoryNr)
        If category Is Nothing Then
            Return String.Empty
        End If
        Dim product As cProductReadOnly = FoodRuleService().GetProducts(False, False).FirstOrDefault(Function(p) p.FC_ID.Equals(category.ID) AndAlso p.SubCategoryNr = subcategoryNr)
        If product Is Nothing Then
            Return String.Empty
        End If
        Return product.SubCategoryDisplayNumberAndName
    End Function

#End Region

#Region " Rights "

    ''' <summary>
    ''' The user's rights on an ACH function for records of the local agency.
    ''' </summary>
    Public Function GetAccessACH(ByVal unitName As String, ByVal laId As Guid) As IUnitAccess
        Return GetAccess(unitName, laId)
    End Function

    ''' <summary>
    ''' How far the user's right to execute the unit reaches: None without the execute right, else
    ''' the reach of the user's view right.
    ''' </summary>
    Public Function GetExecutePermissionLevel(ByVal unitName As String) As Level
        Dim access As IUnitAccess = GetAccess(unitName)
        If access Is Nothing OrElse Not access.CanExecute Then
            Return Level.None
        End If
        Return SecurityService().GetViewPermissionLevel(unitName)
    End Function

    ''' <summary>
    ''' The node of the RSR screen (other than Daily Activity) the user may open for the local agency;
    ''' empty when there is none.
    ''' </summary>
    Protected Function GetRSRPermission(ByVal laId As Guid) As String
        Dim access As IUnitAccess = GetAccess("Auto Recon", laId)
        If access IsNot Nothing AndAlso access.CanAccess Then
            Return "NodeAutoReconFiles"
        End If
        Return String.Empty
    End Function

#End Region

#Region " Binding "

    ''' <summary>
    ''' Makes the record whose key property (by default "ID") equals id the binding source's current
    ''' record; the position stays when there is none.
    ''' </summary>
    Public Sub MakeCurrent(ByVal bindingSource As BindingSource, ByVal id As Guid)
        MakeCurrent(bindingSource, id, "ID")
    End Sub

    Public Sub MakeCurrent(ByVal bindingSource As BindingSource, ByVal id As Guid, ByVal key As String)
        For index As Integer = 0 To bindingSource.Count - 1
            Dim item As Object = bindingSource(index)
            Dim keyProperty As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(key, True)
            If keyProperty IsNot Nothing AndAlso id.Equals(keyProperty.GetValue(item)) Then
                bindingSource.Position = index
                Exit For
            End If
        Next
    End Sub

#End Region

#Region " Menu and toolbar "

    Private Const NewVendorMenuName As String = "mnuNewVendor"
    Private Const EditMenuName As String = "mnuEdit"
    Private Const NewVendorButtonName As String = "tsbNewVendor"
    Private Const SearchVendorButtonName As String = "tsbSearchVendor"

    ''' <summary>
    ''' The node the Search Vendor button opens.
    ''' </summary>
    Private Const SearchNodeName As String = "nodeVendorSearch"

    ''' <summary>
    ''' The shell's window, which hosts the screen.
    ''' </summary>
    Private Function ShellForm() As Form
        Dim viewControl As ContainerControl = TryCast(View, ContainerControl)
        If viewControl Is Nothing Then
            Return Nothing
        End If
        Return viewControl.ParentForm
    End Function

    Private Function ShellMenu() As MenuStrip
        Dim shell As Form = ShellForm()
        If shell Is Nothing Then
            Return Nothing
        End If
        Return shell.MainMenuStrip
    End Function

    ''' <summary>
    ''' The shell's tool bar: the first tool strip of its window that is neither its menu nor its
    ''' status bar.
    ''' </summary>
    Private Function ShellToolBar() As ToolStrip
        Dim shell As Form = ShellForm()
        If shell Is Nothing Then
            Return Nothing
        End If
        Return FindToolBar(shell)
    End Function

    Private Shared Function FindToolBar(ByVal parent As Control) As ToolStrip
        For Each child As Control In parent.Controls
            If TypeOf child Is ToolStrip AndAlso Not TypeOf child Is MenuStrip AndAlso Not TypeOf child Is StatusStrip Then
                Return DirectCast(child, ToolStrip)
            End If
            Dim found As ToolStrip = FindToolBar(child)
            If found IsNot Nothing Then
                Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The shell menu's File menu, made when it has none.
    ''' </summary>
    Private Function FileMenu(ByVal menu As MenuStrip) As ToolStripMenuItem
        For Each item As ToolStripItem In menu.Items
            If TypeOf item Is ToolStripMenuItem AndAlso item.Text.Replace("&", String.Empty) = "File" Then
                Return DirectCast(item, ToolStripMenuItem)
            End If
        Next
        Dim file As New ToolStripMenuItem("&File")
        menu.Items.Insert(0, file)
        Return file
    End Function

    ''' <summary>
    ''' Opens the demographics screen and makes a new vendor for it. The open screen is closed first,
    ''' while the vendor loaded before is still there for its unsaved-changes check; the new screen
    ''' binds when it loads, after the new vendor is made. The command outlives the screen that
    ''' added it, so it works through the root work item and the shared data service only.
    ''' </summary>
    Private Function NewVendorCommand() As EventHandler
        Dim root As WorkItem = WorkItem.RootWorkItem
        Dim data As IVendorManagementDataModuleServices = DataService
        Return Sub(sender As Object, e As System.EventArgs)
                   root.EventTopics("SimulateNodeClick").Fire(sender, New NodeClickEventArgs(New NodeClickInfo("nodeVendorDemographics", String.Empty)), root, PublicationScope.Global)
                   data.CreateNewVendor()
               End Sub
    End Function

    ''' <summary>
    ''' Opens the vendor search screen.
    ''' </summary>
    Private Function SearchVendorCommand() As EventHandler
        Dim root As WorkItem = WorkItem.RootWorkItem
        Return Sub(sender As Object, e As System.EventArgs)
                   root.EventTopics("SimulateNodeClick").Fire(sender, New NodeClickEventArgs(New NodeClickInfo(SearchNodeName, String.Empty)), root, PublicationScope.Global)
               End Sub
    End Function

    ''' <summary>
    ''' Adds File, New Vendor to the shell's menu (once).
    ''' </summary>
    Protected Sub AddFileMenuNewVendor()
        Dim menu As MenuStrip = ShellMenu()
        If menu Is Nothing Then Return
        Dim file As ToolStripMenuItem = FileMenu(menu)
        If file.DropDownItems.ContainsKey(NewVendorMenuName) Then Return
        Dim item As New ToolStripMenuItem("&New Vendor", Nothing, NewVendorCommand())
        item.Name = NewVendorMenuName
        file.DropDownItems.Insert(0, item)
    End Sub

    ''' <summary>
    ''' Adds the New Vendor button to the shell's tool bar (once).
    ''' </summary>
    Protected Sub AddButtonNewVendor()
        Dim toolBar As ToolStrip = ShellToolBar()
        If toolBar Is Nothing OrElse toolBar.Items.ContainsKey(NewVendorButtonName) Then Return
        Dim button As New ToolStripButton("New Vendor", Nothing, NewVendorCommand())
        button.Name = NewVendorButtonName
        toolBar.Items.Add(button)
    End Sub

    ''' <summary>
    ''' Adds the Search Vendor button to the shell's tool bar (once). It stays: RemoveMenus leaves it.
    ''' </summary>
    Protected Sub AddButtonSearchVendor()
        Dim toolBar As ToolStrip = ShellToolBar()
        If toolBar Is Nothing OrElse toolBar.Items.ContainsKey(SearchVendorButtonName) Then Return
        Dim button As New ToolStripButton("Search Vendor", Nothing, SearchVendorCommand())
        button.Name = SearchVendorButtonName
        toolBar.Items.Insert(0, button)
    End Sub

    ''' <summary>
    ''' Adds the Edit menu (Cut, Copy, Paste on the text box being edited) to the shell's menu (once).
    ''' </summary>
    Protected Sub AddEditMenu()
        Dim menu As MenuStrip = ShellMenu()
        If menu Is Nothing OrElse menu.Items.ContainsKey(EditMenuName) Then Return
        Dim edit As New ToolStripMenuItem("&Edit")
        edit.Name = EditMenuName
        edit.DropDownItems.Add(New ToolStripMenuItem("Cu&t", Nothing, Sub(sender As Object, e As System.EventArgs) EditActiveTextBox(menu, Sub(box) box.Cut())))
        edit.DropDownItems.Add(New ToolStripMenuItem("&Copy", Nothing, Sub(sender As Object, e As System.EventArgs) EditActiveTextBox(menu, Sub(box) box.Copy())))
        edit.DropDownItems.Add(New ToolStripMenuItem("&Paste", Nothing, Sub(sender As Object, e As System.EventArgs) EditActiveTextBox(menu, Sub(box) box.Paste())))
        menu.Items.Insert(Math.Min(1, menu.Items.Count), edit)
    End Sub

    ''' <summary>
    ''' Applies the edit to the text box that has the focus in the menu's window.
    ''' </summary>
    Private Shared Sub EditActiveTextBox(ByVal menu As MenuStrip, ByVal edit As Action(Of TextBoxBase))
        Dim active As Control = menu.FindForm()
        While TypeOf active Is ContainerControl AndAlso DirectCast(active, ContainerControl).ActiveControl IsNot Nothing
            active = DirectCast(active, ContainerControl).ActiveControl
        End While
        If TypeOf active Is TextBoxBase Then
            edit(DirectCast(active, TextBoxBase))
        End If
    End Sub

    ''' <summary>
    ''' Removes File, New Vendor and the New Vendor button.
    ''' </summary>
    Protected Sub RemoveMenus()
        Dim menu As MenuStrip = ShellMenu()
        If menu IsNot Nothing Then
            FileMenu(menu).DropDownItems.RemoveByKey(NewVendorMenuName)
        End If
        Dim toolBar As ToolStrip = ShellToolBar()
        If toolBar IsNot Nothing Then
            toolBar.Items.RemoveByKey(NewVendorButtonName)
        End If
    End Sub

    ''' <summary>
    ''' Removes the Edit menu.
    ''' </summary>
    Protected Sub RemoveEditMenu()
        Dim menu As MenuStrip = ShellMenu()
        If menu IsNot Nothing Then
            menu.Items.RemoveByKey(EditMenuName)
        End If
    End Sub

#End Region

End Class
