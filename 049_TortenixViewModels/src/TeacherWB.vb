' Holds one row of a teacher import and carries it through three steps. The Import attributes on
' the properties mark which columns are mandatory or unique and which are checked for format.
' Validate rejects a row whose PayReference is already held by a teacher. CrossRef looks for a
' matching individual contact and reuses its ID if that contact is not yet a teacher. Commit
' creates a contact only when no ID was reused, then saves the teacher under that ID. TeacherID is
' the state CrossRef and Commit share, so a match is reused only if CrossRef runs before Commit.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ServerModel
Imports Zendevio.Core
Imports Tortenix.Models.KeyValuePairModel
Public Class TeacherWB
    Inherits ImportModelBase

    <Import(Mandatory:=True, Unique:=True)> Public Property PayReference As String
    <Import(Mandatory:=False)> Public Property Title As String
    <Import(Mandatory:=True)> Public Property FirstName As String
    <Import(Mandatory:=True)> Public Property LastName As String
    <Import(Mandatory:=True, Email:=True)> Public Property WorkEmail As String
    ''' <summary>
    ''' AddressLine1, PostCode, LandLine and Mobile are each optional on their own but share
    ''' MandatoryGroupNo 1.
    ''' </summary>
    <Import(Mandatory:=False, MandatoryGroupNo:=1)> Public Property AddressLine1 As String
    <Import(Mandatory:=False)> Public Property AddressLine2 As String
    <Import(Mandatory:=False)> Public Property Town As String
    <Import(Mandatory:=False)> Public Property County As String
    <Import(Mandatory:=False, PostCode:=True, MandatoryGroupNo:=1)> Public Property PostCode As String
    <Import(Mandatory:=False, TelNo:=True, MandatoryGroupNo:=1)> Public Property LandLine As String
    <Import(Mandatory:=False, TelNo:=True, MandatoryGroupNo:=1)> Public Property Mobile As String
    <Import(Mandatory:=True)> Public Property DateStarted As Date?
    <Import(Mandatory:=False)> Public Property DateFinished As Date?
    ''' <summary>
    ''' Only Y or N is accepted here; Commit turns Y into ContractBasis 1.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="Y|N")> Public Property Contracted As String
    <Import(Mandatory:=False)> Public Property DBSCheckDate As Date?
    <Import(Mandatory:=False)> Public Property DBSRef As String

    ''' <summary>
    ''' Not read from the file; it stays Guid.Empty until CrossRef links a contact or Commit makes a
    ''' new ID.
    ''' </summary>
    <Import(InternalColumn:=True)> Public Property TeacherID As Guid

    Public Overrides Async Function Validate(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)

        Dim teacherProxy As New TeacherProxy()
        ' The error code is 1 when the lookup itself fails and 0 when the PayReference is a
        ' duplicate.
        Dim validation = Await teacherProxy.TeacherLookupByPayReferenceAsync(Me.PayReference, False)
        If (Not validation.Success) Then
            ErrorAction(1, "Validation failed " & validation.ErrorContext.Message)
            Return (False)
        End If

        ' Any result is a clash: one teacher found means the row fails and that teacher's name is
        ' reported.
        If (validation.ModelList.Count > 0) Then
            ErrorAction(0, "PayReference already allocated to existing Teacher " & validation.ModelList(0).FirstName & " " & validation.ModelList(0).LastName)
            Return (False)
        End If

        Return (True)
    End Function

    Public Overrides Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        Dim contactProxy As New ContactProxy
        ' Only the first match is used below; the sixth argument is always passed as an empty
        ' string.
        Dim match = Await contactProxy.SelectMatchingIndividualAsync(Me.Title, Me.FirstName, Me.LastName, ContactCategoryEnum.Teacher, Me.AddressLine1, "", Me.LandLine, Me.Mobile, False)
        If (Not match.Success) Then
            ErrorAction("Cross Ref failed " & match.ErrorContext.Message)
            Return (False)
        End If

        If (match.ModelList.Count > 0) Then
            ' The full contact is fetched because the match result is not tested for its category
            ' flags.
            Dim checkTeacher = Await contactProxy.GetContactAsync(match.ModelList(0).ContactID, False)
            If (Not checkTeacher.Success) Then
                ErrorAction("Cross Ref failed " & checkTeacher.ErrorContext.Message)
                Return (False)

            ElseIf ((checkTeacher.Model.ContactCategory And ContactCategoryEnum.Teacher) = ContactCategoryEnum.Teacher) Then
                ErrorAction("Cross Ref failed - A teacher having these details already exists with a different Pay Reference")
                Return (False)

            End If

            ' A matching contact that is not a teacher is reused, so Commit does not create a
            ' duplicate contact.
            Me.TeacherID = match.ModelList(0).ContactID

        End If


        Return (True)
    End Function

    Public Overrides Async Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' A new Guid becomes both ContactID and TeacherID, which keys the teacher record to its
        ' contact.
        If (Me.TeacherID = Guid.Empty) Then
            Me.TeacherID = Guid.NewGuid
            Dim newContact As New ContactModel
            newContact.ContactID = Me.TeacherID
            newContact.Individual = True
            newContact.Title = Me.Title
            newContact.FirstName = Me.FirstName
            newContact.LastName = Me.LastName
            newContact.WorkEmail = Me.WorkEmail
            newContact.AddressLine1 = Me.AddressLine1
            newContact.AddressLine2 = Me.AddressLine2
            newContact.Town = Me.Town
            newContact.County = Me.County
            newContact.PostCode = Me.PostCode
            newContact.LandLine1 = Me.LandLine
            newContact.Mobile1 = Me.Mobile

            Dim contactProxy = New ContactProxy
            Dim contactUpdate = Await contactProxy.UpdateContactAsync(newContact, False)
            If (Not contactUpdate.Success) Then
                ErrorAction("Commit failed " & contactUpdate.ErrorContext.Message)
                Return (False)
            End If

        End If

        Dim newTeacher As New TeacherModel
        newTeacher.TeacherID = Me.TeacherID
        newTeacher.DateStarted = Me.DateStarted
        newTeacher.DateFinished = Me.DateFinished
        newTeacher.PayReference = Me.PayReference
        newTeacher.DBSCheck = Me.DBSCheckDate
        newTeacher.DBSCheckRef = Me.DBSRef

        ' The teacher is saved without a contact attached, because the contact was written above
        ' or already exists.
        newTeacher.ContactModel = Nothing
        ' N leaves ContractBasis at whatever value the new model starts with.
        If (Me.Contracted = "Y") Then
            newTeacher.ContractBasis = 1
        End If

        Dim teacherProxy As New TeacherProxy
        ' If this fails, a contact created above has already been saved and stays saved.
        Dim teacherUpdate = Await teacherProxy.UpdateTeacherAsync(newTeacher, False)
        If (Not teacherUpdate.Success) Then
            ErrorAction("Commit failed " & teacherUpdate.ErrorContext.Message)
            Return (False)
        End If


        Return (True)
    End Function

End Class
