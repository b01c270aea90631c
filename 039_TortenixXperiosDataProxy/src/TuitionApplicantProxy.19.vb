' Seven lookups filter TuitionApplicant records by one Guid column each, and all follow the same
' recipe. Each reads the inherited UseMasterDatabase flag at call time to pick
' tblTuitionApplicantMaster when it is True and tblTuitionApplicant otherwise. It then builds a
' filter clause of the form table.Column = 'value' and hands that text to
' TuitionApplicantLookupAsync. The reply comes back unchanged, so switching the flag between calls
' changes the table that later lookups name.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http.Headers

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by Remission
    ''' </summary>
    Public Async Function TuitionApplicantLookupByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        ' The chosen name qualifies the column in the filter, so with UseMasterDatabase True the
        ' clause starts tblTuitionApplicantMaster.Remission.
        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' String.Format writes the Guid in its default 36-character hyphenated form inside single
        ' quotes, so the filter compares the column against that quoted text.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.Remission = '{1}'", VerifiedTable, Remission))

        ' The reply is returned as received, with no check here for an empty or failed result.
        Return result

    End Function

    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by TuitionApplicantModel foreign key
    ''' </summary>
    Public Async Function TuitionApplicantLookupByServiceTypeAsync(ByVal ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' Only the column name differs from the Remission lookup; the table choice and quoting are
        ' the same.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.ServiceType = '{1}'", VerifiedTable, ServiceType))

        Return result

    End Function

    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by TuitionApplicantModel foreign key
    ''' </summary>
    Public Async Function TuitionApplicantLookupBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' Subject is matched by equality on its quoted Guid text, exactly like the other lookups
        ' in this class.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.Subject = '{1}'", VerifiedTable, Subject))

        Return result

    End Function

    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by TuitionApplicantModel foreign key
    ''' </summary>
    Public Async Function TuitionApplicantLookupBySubsidyAsync(ByVal Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' Only the column name changes here, to Subsidy.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.Subsidy = '{1}'", VerifiedTable, Subsidy))

        Return result

    End Function

    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by TuitionApplicantModel foreign key
    ''' </summary>
    Public Async Function TuitionApplicantLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' The column name is literal text inside the format string, so renaming the column means
        ' editing this string.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.TeacherID = '{1}'", VerifiedTable, TeacherID))

        Return result

    End Function

    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by TuitionApplicantModel foreign key
    ''' </summary>
    Public Async Function TuitionApplicantLookupByProgressedFromAsync(ByVal ProgressedFrom As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' ProgressedFrom follows the same table-then-filter steps as the lookups above.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.ProgressedFrom = '{1}'", VerifiedTable, ProgressedFrom))

        Return result

    End Function

    ''' <summary>
    ''' Lookup TuitionApplicantModel mode items by TuitionApplicantModel foreign key
    ''' </summary>
    Public Async Function TuitionApplicantLookupByTransferedFromAsync(ByVal TransferedFrom As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim VerifiedTable = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' TransferedFrom is spelled as it stands in the format string, and the clause uses that
        ' spelling unchanged.
        Dim result = Await TuitionApplicantLookupAsync(String.Format("{0}.TransferedFrom = '{1}'", VerifiedTable, TransferedFrom))

        Return result

    End Function

End Class
