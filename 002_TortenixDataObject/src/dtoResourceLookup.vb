' Serializable lookup row for one resource: type, reference, serial number, make, model and
' location text, plus the raw fields a status line is built from. ResourceStatusText combines
' ResourceStatus, DisposedOfReason, HireContactName and SchoolPupilHirePupilName, so each must be
' populated for the text to be complete. It has no DataMember and is derived wherever the row is
' read.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject
<Serializable> <DataContract()>
Public Class dtoResourceLookup
    Inherits DataObjectLookupRowBase

    <DataMember> Public Overrides Property ID As Guid?


    <DataMember> <DisplayName("Resource Type Description")> Public Property ResourceTypeDsc As String
    <DataMember> <DisplayName("Reference ID")> Public Property RefID As String
    <DataMember> <DisplayName("Serial Number")> Public Property SerialNo As String


    ''' <summary>
    ''' Held as an Integer and cast to tblResource.ResourceStatusTypes when formatted; a value
    ''' matching none of the handled members yields an empty string.
    ''' </summary>
    <DataMember> Public Property ResourceStatus As Integer
    Public ReadOnly Property ResourceStatusText As String
        Get
            Dim st As New System.Text.StringBuilder
            Select Case CType(ResourceStatus, Models.tblResource.ResourceStatusTypes)
                Case Models.tblResource.ResourceStatusTypes.Available
                    st.Append("Available")
                Case Models.tblResource.ResourceStatusTypes.Disposed
                    st.Append("Disposed")
                    ' Appends a bracketed reason only for the codes W, S, E, L and T; any other
                    ' reason, or none, leaves plain Disposed.
                    Select Case DisposedOfReason
                        Case "W"
                            st.Append(" (Written Off)")
                        Case "S"
                            st.Append(" (Sold)")
                        Case "E"
                            st.Append(" (Exchanged)")
                        Case "L"
                            st.Append(" (Lost)")
                        Case "T"
                            st.Append(" (Stolen)")
                    End Select
                Case Models.tblResource.ResourceStatusTypes.InRepair
                    st.Append("In Repair")
                Case Models.tblResource.ResourceStatusTypes.OnHireToCentre
                    st.Append("At a Centre")
                    ' VB compares a Nothing name as equal to empty, so both cases skip the suffix;
                    ' otherwise a name N gives At a Centre: N.
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
                Case Models.tblResource.ResourceStatusTypes.OnHireToOrganisation
                    st.Append(String.Format("Hire/Loan to Organisation"))
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
                Case Models.tblResource.ResourceStatusTypes.OnHireToPupil
                    st.Append(String.Format("Hire/Loan to Pupil"))
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
                ' Builds the school part, then the pupil part, each suffixed only if a name is
                ' present: contact C and pupil P give Hire/Loan to School: C With Pupil: P, and
                ' with no names the result is Hire/Loan to School With Pupil.
                Case Models.tblResource.ResourceStatusTypes.OnHireToPupilSchool
                    st.Append(String.Format("Hire/Loan to School"))
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
                    st.Append(String.Format(" With Pupil"))
                    If SchoolPupilHirePupilName <> "" Then st.Append(String.Format(": {0}", SchoolPupilHirePupilName))
                Case Models.tblResource.ResourceStatusTypes.OnHireToSchool
                    st.Append(String.Format("Hire/Loan to School"))
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
                Case Models.tblResource.ResourceStatusTypes.OnHireToTeacher
                    st.Append(String.Format("With a Teacher"))
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
                Case Models.tblResource.ResourceStatusTypes.OnHireToGroup
                    st.Append(String.Format("With a Group"))
                    If HireContactName <> "" Then st.Append(String.Format(": {0}", HireContactName))
            End Select
            Return st.ToString
        End Get
    End Property

    <DataMember> <DisplayName("Make")> Public Property Make As String
    <DataMember> <DisplayName("Model")> Public Property Model As String

    <DataMember> Public Property ResourceType As Guid
    ''' <summary>
    ''' Single-letter code that ResourceStatusText consults only when the status is Disposed.
    ''' </summary>
    <DataMember> Public Property DisposedOfReason As String

    <DataMember> <DisplayName("Resource Location Description")> Public Property ResourceLocationDsc As String

    ''' <summary>
    ''' Appended after a colon for every hire status; for OnHireToPupilSchool it names the school
    ''' side, with the pupil held in SchoolPupilHirePupilName.
    ''' </summary>
    <DataMember> Public Property HireContactName As String
    <DataMember> Public Property SchoolPupilHirePupilName As String

End Class
