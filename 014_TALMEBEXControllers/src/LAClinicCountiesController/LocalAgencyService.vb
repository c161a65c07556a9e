Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services

Namespace LAClinicCountiesController.Interface.Services

    ''' <summary>
    ''' Local agencies, ordered by agency number. A blank entry (empty ID), when asked for, comes
    ''' first; activeOnly leaves out closed agencies.
    ''' </summary>
    Public Interface ILocalAgencyService

        ''' <summary>
        ''' Without activeOnly, the implementation lists closed agencies too.
        ''' </summary>
        Function GetLocalAgencies(ByVal withBlank As Boolean) As ClientList(Of cLocalAgency)
        Function GetLocalAgencies(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cLocalAgency)

        ''' <summary>
        ''' The agencies the signed-in user works for: the user's own agency and the agencies
        ''' assigned to the user.
        ''' </summary>
        Function GetMyLocalAgencies() As ClientList(Of cLocalAgency)
        ''' <summary>
        ''' The implementation keeps closed agencies and adds the user's own agency to the assigned
        ''' ones.
        ''' </summary>
        Function GetMyLocalAgencies(ByVal withBlank As Boolean) As ClientList(Of cLocalAgency)

        ''' <summary>
        ''' The signed-in user's agencies; includeOwnAgency False leaves out the user's own agency
        ''' and keeps only the assigned ones.
        ''' </summary>
        Function GetMyLocalAgencies(ByVal withBlank As Boolean, ByVal activeOnly As Boolean, ByVal includeOwnAgency As Boolean) As ClientList(Of cLocalAgency)

        ''' <summary>
        ''' The agency with this ID, or Nothing.
        ''' </summary>
        Function GetLocalAgency(ByVal id As Guid) As cLocalAgency

    End Interface

End Namespace

Namespace LAClinicCountiesController.Services

    ''' <summary>
    ''' Local agencies read from Data\localagencies.xml; the user's agencies come from the signed-in
    ''' staff person's entry in Data\users.xml.
    ''' </summary>
    Public Class LocalAgencyService
        Implements ILocalAgencyService

        ''' <summary>
        ''' This may stay Nothing: it is stored as given and handed to ReferenceData.Load on every
        ''' query, and the service keeps no agency rows between calls.
        ''' </summary>
        Private ReadOnly _dataFolder As String
        ''' <summary>
        ''' It is asked for the staff person ID on each GetMyLocalAgencies call, so the result
        ''' follows whoever is signed in at that moment.
        ''' </summary>
        Private ReadOnly _loginService As ILoginService

        Public Sub New(ByVal loginService As ILoginService)
            ' Passing Nothing here leaves the choice of folder to ReferenceData.Load.
            Me.New(Nothing, loginService)
        End Sub

        ''' <param name="dataFolder">Folder holding localagencies.xml and users.xml; Nothing for the Data folder beside the assembly.</param>
        ''' <param name="loginService">Tells who is signed in.</param>
        Public Sub New(ByVal dataFolder As String, ByVal loginService As ILoginService)
            _dataFolder = dataFolder
            _loginService = loginService
        End Sub

        Public Function GetLocalAgencies(ByVal withBlank As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetLocalAgencies
            ' activeOnly False: closed agencies, with Status "D", stay in the list.
            Return GetLocalAgencies(withBlank, False)
        End Function

        Public Function GetLocalAgencies(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetLocalAgencies
            ' The filter accepts every ID, so only activeOnly narrows the rows.
            Return Agencies(Function(id) True, withBlank, activeOnly)
        End Function

        Public Function GetMyLocalAgencies() As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetMyLocalAgencies
            ' No blank entry, closed agencies kept, own agency added to the assigned ones.
            Return GetMyLocalAgencies(False, False, True)
        End Function

        Public Function GetMyLocalAgencies(ByVal withBlank As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetMyLocalAgencies
            Return GetMyLocalAgencies(withBlank, False, True)
        End Function

        Public Function GetMyLocalAgencies(ByVal withBlank As Boolean, ByVal activeOnly As Boolean, ByVal includeOwnAgency As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetMyLocalAgencies
            ' The ID is matched as text, ignoring case, against the id of each staffPerson in
            ' users.xml; First throws InvalidOperationException when the signed-in person has no
            ' entry there.
            Dim staffPersonId As String = _loginService.GetStfpID().ToString()
            Dim user As XElement = ReferenceData.Load(_dataFolder, "users.xml").Elements("staffPerson").First(Function(s) String.Equals(ReferenceData.Text(s, "id"), staffPersonId, StringComparison.OrdinalIgnoreCase))
            ' This is a set, so an agency listed twice, or both assigned and the user's own,
            ' counts once; the order of the result still comes from Agencies (by agency number),
            ' not from users.xml.
            Dim mine As New HashSet(Of Guid)(user.Elements("agency").Select(Function(a) ReferenceData.Guid(a, "id")))
            If includeOwnAgency Then
                ' When includeOwnAgency is False, the own agency is left out only if it is not
                ' also listed as an assigned agency element: laId X with an agency element X still
                ' yields X.
                mine.Add(ReferenceData.Guid(user, "laId"))
            End If
            Return Agencies(Function(id) mine.Contains(id), withBlank, activeOnly)
        End Function

        Public Function GetLocalAgency(ByVal id As Guid) As cLocalAgency Implements ILocalAgencyService.GetLocalAgency
            ' There is no blank and activeOnly is False, so a closed agency is still found;
            ' FirstOrDefault returns Nothing when no row matches.
            Return Agencies(Function(agencyId) agencyId = id, False, False).FirstOrDefault()
        End Function

        ''' <summary>
        ''' This is the shared builder for every public query: an optional blank first, then the
        ''' rows of localagencies.xml that pass include and the active test. They are sorted by
        ''' their number read as a Short, so numbers 3, 12, 7 come out 3, 7, 12 rather than in text
        ''' order. CShort throws on a number that is not numeric or exceeds 32767.
        ''' </summary>
        Private Function Agencies(ByVal include As Func(Of Guid, Boolean), ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cLocalAgency)
            Dim result As New ClientList(Of cLocalAgency)
            If withBlank Then
                ' The blank keeps ID Guid.Empty and FFLocalAgencyID 0, skips both filters, and its
                ' empty Name makes LocalAgency_FFID_Name empty.
                result.Add(New cLocalAgency With {.Name = String.Empty, .Status = "A"})
            End If
            For Each row As XElement In ReferenceData.Load(_dataFolder, "localagencies.xml").Elements("localAgency").OrderBy(Function(a) CShort(ReferenceData.Text(a, "number")))
                ' include runs first; the active test matters only when activeOnly is True.
                If include(ReferenceData.Guid(row, "id")) AndAlso (Not activeOnly OrElse ReferenceData.IsActive(row)) Then
                    ' Status is derived again from IsActive, so rows kept without activeOnly still
                    ' say "A" or "D".
                    result.Add(New cLocalAgency With {
                        .ID = ReferenceData.Guid(row, "id"),
                        .FFLocalAgencyID = CShort(ReferenceData.Text(row, "number")),
                        .Name = ReferenceData.Text(row, "name"),
                        .StreetAddrLine1 = ReferenceData.Text(row, "streetAddrLine1"),
                        .StreetAddrLine2 = ReferenceData.Text(row, "streetAddrLine2"),
                        .City = ReferenceData.Text(row, "city"),
                        .State = ReferenceData.Text(row, "state"),
                        .ZipCode = ReferenceData.Text(row, "zipCode"),
                        .ZipPlus4 = ReferenceData.Text(row, "zipPlus4"),
                        .RetailCoordinator = ReferenceData.Text(row, "retailCoordinator"),
                        .BusinessAreaCode = ReferenceData.Text(row, "businessAreaCode"),
                        .BusinessPhoneNr = ReferenceData.Text(row, "businessPhoneNr"),
                        .BusinessPhoneExt = ReferenceData.Text(row, "businessPhoneExt"),
                        .Status = If(ReferenceData.IsActive(row), "A", "D")})
                End If
            Next
            Return result
        End Function

    End Class

End Namespace
