' Supplies the label and visibility properties for the area and requested-area fields of a tuition
' invite, and loads the invite item from the server. Labels use a user-defined description when
' one exists and otherwise a language string with an English fallback. Visibility follows user
' code first; when that is unspecified, list views hide empty values and other views show them.
' Loading goes through GetItemAsync, which sets the ItemModel before linked tables and after-load
' hooks run, then clears the modified flag.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ONLY AREA ID Properties"

    Public ReadOnly Property TuitionApplicant_Area_Label As String
        Get
            Dim strValue As String = "" 'Default is empty to return not specified.
            ' strValue is passed by reference, so a found user label replaces the empty default;
            ' the language lookup runs only when none is found.
            If UserGetLabelDsc("TuitionApplicant_Area", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("Area", "Area")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the Notspecified result falls back to the view mode; any other
                    ' unrecognised result hides the field.
                    Select Case ViewMode
                        Case ViewModesEnum.List
                            If TuitionApplicant_Area Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property TuitionApplicant_RequestedArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional gives Nothing when there is no linked applicant, which hides
            ' the field in list view.
            Return TuitionApplicant_TuitionApplicantLK?.RequestedArea
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RequestedArea_Label As String
        Get
            Dim strValue As String = "" 'Default is empty to return not specified.
            If UserGetLabelDsc("TuitionApplicant_RequestedArea", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RequestedArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RequestedArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModesEnum.List
                            If TuitionApplicant_RequestedArea Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when nothing is loaded yet; otherwise returns a fresh reply without
        ' contacting the server.
        If ItemModel Is Nothing Then Return Await GetItemAsync(0)
        Return New ServerReplyContext()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The TuitionInvite value is passed as the ID to the overload below.
        Return Await GetItemAsync(TuitionInvite, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' A new reply is returned without fetching when UpdateRequiredAsync reports that no
        ' refresh is needed.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        ' Lookups load only when the item is not in a parent collection.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim reply As ServerModelReplyContext(Of TuitionInviteModel) = Await New TuitionInviteProxy(UseMaster, False).GetTuitionInviteModelAsync(ID)
        If reply.Success Then
            ' The server can report success with no model, so that case is turned into a failure
            ' with a not-found error.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("TuitionInvite with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ItemModel = reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared after the load and hooks so that a freshly loaded item is not flagged as
            ' changed.
            Modified = False
        End If
        Return reply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no linked tables to load here, so this just returns an empty reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

End Class
