' Holds one appeal under a vendor investigation: its date, type and outcome codes, a comment and
' insert and modify stamps, with no child collections. The isNew constructor gives it a fresh key,
' the current date, an empty type code and the parent key. Enterprise Library calls Validate
' through self-validation, and Validate reports each required value that is missing.
' CheckIfSaveNeeded and RemoveUnchanged answer only from this object's own new and changed flags.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorInvestAppeal
	Inherits cWICBusinessObject

#Region "Private Member Variables"

	Private _ID As Guid
	''' <summary>
	''' Both keys are nullable; the constructor sets only VInv_ID and leaves VStat_ID without a
	''' value.
	''' </summary>
	Private _VInv_ID As Nullable(Of Guid)
	Private _VStat_ID As Nullable(Of Guid)
	''' <summary>
	''' Not nullable, so Date.MinValue marks an unset date; an appeal made with the parameterless
	''' constructor has that value and fails Validate.
	''' </summary>
	Private _AppealDt As Date
	Private _TypeCd As String
	Private _OutcomeCd As String
	Private _Comment As String
	Private _InsertStfpID As Guid
	Private _InsertDt As DateTime
	Private _ModifyStfpID As Guid
	Private _ModifyDt As DateTime

#End Region

#Region "Public Properties"

	Public Overridable Property ID() As Guid
		Get
			Return _ID
		End Get
		Set(ByVal value As Guid)
			_ID = value
		End Set
	End Property

	Public Overridable Property VInv_ID() As Nullable(Of Guid)
		Get
			Return _VInv_ID
		End Get
		Set(ByVal value As Nullable(Of Guid))
			_VInv_ID = value
		End Set
	End Property

	Public Overridable Property VStat_ID() As Nullable(Of Guid)
		Get
			Return _VStat_ID
		End Get
		Set(ByVal value As Nullable(Of Guid))
			_VStat_ID = value
		End Set
	End Property

	Public Overridable Property AppealDt() As Date
		Get
			Return _AppealDt
		End Get
		Set(ByVal value As Date)
			_AppealDt = value
		End Set
	End Property

	Public Overridable Property TypeCd() As String
		Get
			Return _TypeCd
		End Get
		Set(ByVal value As String)
			_TypeCd = value
		End Set
	End Property

	Public Overridable Property OutcomeCd() As String
		Get
			Return _OutcomeCd
		End Get
		Set(ByVal value As String)
			_OutcomeCd = value
		End Set
	End Property

	Public Overridable Property Comment() As String
		Get
			Return _Comment
		End Get
		Set(ByVal value As String)
			_Comment = value
		End Set
	End Property

	Public Overridable Property InsertStfpID() As Guid
		Get
			Return _InsertStfpID
		End Get
		Set(ByVal value As Guid)
			_InsertStfpID = value
		End Set
	End Property

	Public Overridable Property InsertDt() As Date
		Get
			Return _InsertDt
		End Get
		Set(ByVal value As Date)
			_InsertDt = value
		End Set
	End Property

	Public Overridable Property ModifyStfpID() As Guid
		Get
			Return _ModifyStfpID
		End Get
		Set(ByVal value As Guid)
			_ModifyStfpID = value
		End Set
	End Property

	Public Overridable Property ModifyDt() As Date
		Get
			Return _ModifyDt
		End Get
		Set(ByVal value As Date)
			_ModifyDt = value
		End Set
	End Property

#End Region

#Region "Public Functions"

	Public Overridable Function CheckIfSaveNeeded() As Boolean
		' Start with the current changed state of this object.
		Dim SaveStatus As Boolean = isNew OrElse isChanged

		Return SaveStatus

	End Function

	''' <summary>
	''' True when the appeal is neither new nor changed, the exact inverse of CheckIfSaveNeeded for
	''' this childless object.
	''' </summary>
	Public Overridable Function RemoveUnchanged() As Boolean
		' Start with the current changed state of this object.
		Dim isUnchanged As Boolean = Not isNew AndAlso Not isChanged

		Return isUnchanged

	End Function

    ''' <summary>
    ''' Copies every field into an object made by the parameterless constructor, so no new key or
    ''' stamps are created.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorInvestAppeal
        Dim clonedObj As New cVendorInvestAppeal

        'Copy the information from this object into the new object
        clonedObj.ID = _ID
        clonedObj.VInv_ID = _VInv_ID
        clonedObj.VStat_ID = _VStat_ID
        clonedObj.AppealDt = _AppealDt
        clonedObj.TypeCd = _TypeCd
        clonedObj.OutcomeCd = _OutcomeCd
        clonedObj.Comment = _Comment
        clonedObj.InsertStfpID = _InsertStfpID
        clonedObj.InsertDt = _InsertDt
        clonedObj.ModifyStfpID = _ModifyStfpID
        clonedObj.ModifyDt = _ModifyDt

        Return clonedObj

    End Function

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' TypeCd is set to an empty string and OutcomeCd is left Nothing, so a fresh appeal fails
    ''' Validate until both are chosen. When isNew is False nothing is set.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew Then
            ID = System.Guid.NewGuid
            AppealDt = Date.Now
            TypeCd = String.Empty
            VInv_ID = parentGuid
            SetInsertStamps()
            SetModifyStamps()
        End If
    End Sub

#End Region

    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid
        InsertDt = System.DateTime.Now
    End Sub

    Private Sub SetModifyStamps()
        ModifyDt = System.DateTime.Now
        ModifyStfpID = System.Guid.NewGuid
    End Sub

#Region "Validation"

    <SelfValidation()> Public Sub Validate(ByVal results As ValidationResults)

        ' Each check adds its own result. A fresh appeal from the isNew constructor passes the
        ' date check but yields two results, for Type and Outcome.
        If AppealDt = Date.MinValue Then
            Dim field As New List(Of String)
            field.Add("Appeal Date")
            results.AddResult(New WICValidationResult(field, "9001", Me, "Appeal Date", Nothing, Nothing))
        End If

        ' IsNullOrEmpty does not trim, so a code made only of spaces passes.
        If String.IsNullOrEmpty(TypeCd) Then
            Dim field As New List(Of String)
            field.Add("Type")
            results.AddResult(New WICValidationResult(field, "9001", Me, "Type", Nothing, Nothing))
        End If

        If String.IsNullOrEmpty(OutcomeCd) Then
            Dim field As New List(Of String)
            field.Add("Outcome")
            results.AddResult(New WICValidationResult(field, "9001", Me, "Outcome", Nothing, Nothing))
        End If

    End Sub

#End Region

End Class
 
