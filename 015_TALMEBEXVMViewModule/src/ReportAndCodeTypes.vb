''' <summary>
''' Reports asked for by type; the value is the report's number on the report server.
''' </summary>
Public Enum SSRSReportType
    ''' <summary>The vendor store list of the search criteria.</summary>
    ReportType58 = 58
    ''' <summary>The statewide vendor store list of the search criteria.</summary>
    ReportType59 = 59
End Enum

''' <summary>
''' Code tables the compliance buy screen asks for by name; the value is the table's id.
''' </summary>
Public Enum eCodeType
    ''' <summary>Outcomes of an investigation activity or transaction (the same table as InvestigationOutcomeCodes).</summary>
    Outcome = 37
    ''' <summary>Actions taken on an investigation (the same table as VendorActionCodes).</summary>
    investigationAction = 27
    ''' <summary>The compliance buy checklist.</summary>
    ComplianceChecklist = 43
End Enum
