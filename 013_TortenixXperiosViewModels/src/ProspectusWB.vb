' Imports one prospectus row in three stages that must run in order: ValidateAsync, CrossRefAsync,
' then CommitAsync. ValidateAsync resolves the optional pay reference to a teacher and the venue
' name to a contact, which must be a school or a centre, and stores the IDs and VenueType on the
' instance. CrossRefAsync makes sure the shared parent import holds a centre service type and a
' school service type. CommitAsync uses VenueType and those parent values to write an item record,
' then a language record linked to it by a new key.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ProspectusWB
    Inherits ImportModelBase

    ' Venue must be IMPORTANT! as all cross ref, lookup and validation is done against the venue name (and this is
    ' the base of a unique key
    <Import(Mandatory:=True)>
    Public Property VenueName As String

    <Import(Mandatory:=True)>
    Public Property Title As String

    <Import(Mandatory:=True)>
    Public Property DescriptionDetail As String

    <Import(Mandatory:=True)>
    Public Property PriceDetail As String

    ''' <summary>
    ''' Allowed values are separated by pipes, so only 1, 2 or 4 pass.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="1|2|4")>
    Public Property StartDateOption As Integer

    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="Y|N")>
    Public Property HireAvailable As String

    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="Y|N")>
    Public Property RequestCurrentLevel As String

    <Import(Mandatory:=False)>
    Public Property PayReference As String

    'Crossref information
    <Import(InternalColumn:=True)>
    Public Property VenueID As Guid
    ''' <summary>
    ''' Stays Guid.Empty when PayReference is blank, and CommitAsync then leaves the item's teacher
    ''' unset.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property TeacherID As Guid
    <Import(InternalColumn:=True)>
    Public Property ServiceType As Guid
    ''' <summary>
    ''' Holds "School" or "Centre" after a successful ValidateAsync; CommitAsync gives the school
    ''' service type only to "School" and the centre type to anything else.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property VenueType As String

    Private LastVenue As Guid
    Private ImportedProspectus As ImportProspectus
    Private NewModel As Boolean

    ''' <summary>
    ''' Stops at the first failure and returns False. The integer passed to ErrorAction is 1 when a
    ''' lookup call itself fails and 0 when the record is missing or unsuitable.
    ''' </summary>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        ' VB string comparison treats Nothing as equal to "", so both a blank and a missing pay
        ' reference skip the teacher lookup.
        If Me.PayReference <> "" Then
            Dim TP As TeacherProxy = New TeacherProxy
            Dim TT As ServerLKModelListReplyContext(Of LKTeacherModel) = Await TP.TeacherLookupByPayReferenceAsync(Me.PayReference)
            If TT.Success = False Then
                ErrorAction.Invoke(1, XperiosLanguage.GetLanguageString("ValidationFailedTeacher_Label", "Validation failed on Teacher Lookup") & " " & TT.ErrorContext.Message)
                Return False
            End If
            If TT.ModelList.Count = 0 Then
                ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("RecordNotFoundTeacher_Label", "Record not found for Teacher Ref") & " " & Me.PayReference)
                Return False
            Else
                ' If several teachers share the pay reference, the first returned is used.
                Me.TeacherID = TT.ModelList(0).TeacherID
            End If
        End If

        Dim VP As ContactProxy = New ContactProxy
        ' Single quotes are doubled so that a name such as O'Brien becomes the filter
        ' ContactName='O''Brien'.
        Dim VT As ServerLKModelListReplyContext(Of LKContactModel) = Await VP.ContactLookupAsync($"ContactName='{Replace(Me.VenueName, "'", "''")}'")

        If VT.Success = False Then
            ErrorAction.Invoke(1, XperiosLanguage.GetLanguageString("ValidationFailedVenue_Label", "Validation failed on Venue Lookup") & " " & VT.ErrorContext.Message)
            Return False

        ElseIf VT.ModelList.Count = 0 Then
            ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("RecordNotFoundVenue_Label", "Record Not found for Venue") & " " & Me.VenueName)
            Return False

        Else
            ' Venue must exist and be either a school or a centre; then set the vartiables we use for building crossref ef 'find' statements and queries
            Dim LK As LKContactModel = VT.ModelList(0)
            ' Contact category 8 is taken as a school and 16 as a centre; a venue found under any
            ' other category, such as 4, fails validation.
            If LK.ContactCategory = 8 Then
                'School
                Me.VenueType = "School"

                Me.VenueID = LK.ContactID

                ' The resolved venue is also kept in the private LastVenue field.
                Me.LastVenue = Me.VenueID
            ElseIf LK.ContactCategory = 16 Then
                Me.VenueType = "Centre"

                Me.VenueID = LK.ContactID
                Me.LastVenue = Me.VenueID

            Else
                ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & "- " & Me.VenueName & " " & XperiosLanguage.GetLanguageString("NotRegisteredCentreSchool_Label", "is not registered as a School or Centre"))
                Return False
            End If

        End If
        Return True

    End Function

    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' The base checks run first; if they fail, no service type lookup is made.
        If Await MyBase.CrossRefAsync(Parent, ErrorAction) = False Then Return False

        'Check service type defined on import CentreDirectServiceType/SchoolDirectServiceType
        If Parent.CentreDirectServiceType = Guid.Empty Then
            ' Runs only while the parent has no centre type. The empty limiter is passed to the
            ' lookup, and the first entry with category 1 is taken. Once it is set on Parent,
            ' later rows sharing that Parent skip this call.
            Dim STP As ServiceTypeProxy = New ServiceTypeProxy
            Dim Limiter As String = ""
            Dim STT As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await STP.ServiceTypeLookupAsync(Limiter)
            If STT.Success = False Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & STT.ErrorContext.Message)
                Return False
            End If
            Dim VTP As LKServiceTypeModel = (From x In STT.ModelList Where x.ServiceTypeCategory = 1).FirstOrDefault
            If VTP IsNot Nothing Then
                Parent.CentreDirectServiceType = VTP.ServiceType
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("DefineCentreSTError_Label", "You must first define a Centre Service Type before importing Prospectus"))
                Return False
            End If
        End If

        'Check service type defined on import CentreDirectServiceType/SchoolDirectServiceType
        If Parent.SchoolDirectServiceType = Guid.Empty Then
            ' Same pattern for the school type, matching category 3. Each missing type is reported
            ' on its own error path.
            Dim STP As ServiceTypeProxy = New ServiceTypeProxy
            Dim Limiter As String = ""
            Dim STT As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await STP.ServiceTypeLookupAsync(Limiter)
            If STT.Success = False Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & STT.ErrorContext.Message)
                Return False
            End If
            Dim VTP As LKServiceTypeModel = (From x In STT.ModelList Where x.ServiceTypeCategory = 3).FirstOrDefault
            If VTP IsNot Nothing Then
                Parent.SchoolDirectServiceType = VTP.ServiceType
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("DefineSchoolSTError_Label", "You must first define a School Direct Service Type before importing Prospectus"))
                Return False
            End If
        End If

        Return True
    End Function


    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' VenueType must already have been set by ValidateAsync; a blank value falls to the centre
        ' type.
        If Me.VenueType = "School" Then
            Me.ServiceType = Parent.SchoolDirectServiceType
        Else
            Me.ServiceType = Parent.CentreDirectServiceType
        End If
        ' One new key identifies the item and is also copied into the language record, which is
        ' what links the two.
        Dim PKey As Guid = Guid.NewGuid
        Dim IP As ProspectusItemModel = New ProspectusItemModel With {.ProspectusItem = PKey, .VenueID = Me.VenueID, .ServiceType = Me.ServiceType, .Archive = False}
        If Me.TeacherID <> Guid.Empty Then
            IP.TeacherID = Me.TeacherID
        End If
        ' Only an exact "Y" sets the flag; "N" leaves the model's own default.
        If Me.HireAvailable = "Y" Then
            IP.HireAvailable = True
        End If
        If Me.RequestCurrentLevel = "Y" Then
            IP.RequestCurrentLevel = True
        End If

        Dim LP As ProspectusItemProxy = New ProspectusItemProxy
        ' The item is saved before the language record. If the language save then fails, this
        ' method does not remove the item written here.
        Dim LT As ServerReplyContext = Await LP.UpdateProspectusItemModelAsync(IP)
        If LT.Success = False Then
            ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & LT.ErrorContext.Message)
            Return False
        End If


        ' Title and description are stored under the language of the current configuration, not
        ' one from the row.
        Dim ILM As ProspectusItemLanguageModel = New ProspectusItemLanguageModel With {.ProspectusItemLanguage = Guid.NewGuid, .ProspectusItem = PKey,
                                                  .Language = XperiosViewModel.CurrentConfiguration.Language, .Title = Me.Title, .DescriptionDetail = Me.DescriptionDetail}
        Dim LM As ProspectusItemLanguageProxy = New ProspectusItemLanguageProxy
        Dim LK As ServerReplyContext = Await LM.UpdateProspectusItemLanguageModelAsync(ILM)
        If LK.Success = False Then
            ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & LK.ErrorContext.Message)
            Return False
        End If


        Return True

    End Function

End Class
