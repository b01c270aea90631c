' Exposes read-only fields of the linked contact record (school, centre and teacher areas, school
' name) for display on a contact activity, each with a localised label and a visibility flag, and
' loads the activity from the server. Each value getter reads through UserID_ContactLK, so all of
' them return Nothing until that link is populated. Label getters let UserGetLabelDsc override the
' language-table text. Visibility getters let UserCodeCheckVisibility force Show or Hide,
' otherwise hiding empty values only in view mode. Loading goes through GetItemAsync, which sets
' ItemModel, loads linked tables, runs the after-load hook, then clears Modified.
Imports Azure.Core
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports System.Text.Json
Imports System.Web

Partial Public Class ContactActivityViewModel

    ''' <summary>
    ''' Order of checks: an explicit Show or Hide wins, Notspecified hides only when in View_Mode
    ''' with no area value, and any other enum value hides. For example, Notspecified in an edit
    ''' mode with no value still returns True so the field can be filled.
    ''' </summary>
    Public ReadOnly Property UserID_SchoolArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View_Mode Then
                        If Me.UserID_SchoolArea.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property UserID_CentreArea As Guid?
        Get
            ' In design mode a constant Guid is returned, so the designer never reads the contact
            ' link.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional operator yields Nothing when no contact is linked, which the
            ' visibility getter then treats as having no value.
            Return Me.UserID_ContactLK?.CentreArea
        End Get
    End Property

    Public ReadOnly Property UserID_CentreArea_Label As String
        Get
            Dim strReturn As String = ""
            ' UserGetLabelDsc fills strReturn and returns True when it supplies its own label;
            ' only on False is the language table used, with the English text as fallback.
            If Not UserGetLabelDsc("UserID_CentreArea", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property UserID_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View_Mode Then
                        If Me.UserID_CentreArea.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property UserID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.UserID_ContactLK?.TeacherArea
        End Get
    End Property

    Public ReadOnly Property UserID_TeacherArea_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("UserID_TeacherArea", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Uses the same precedence as the other visibility getters, here keyed on the teacher area
    ''' value.
    ''' </summary>
    Public ReadOnly Property UserID_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View_Mode Then
                        If Me.UserID_TeacherArea.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property UserID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            Return Me.UserID_ContactLK?.SchoolName
        End Get
    End Property

    Public ReadOnly Property UserID_SchoolName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("UserID_SchoolName", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property UserID_SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View_Mode Then
                        ' VB string equality treats Nothing as equal to "", so both a missing
                        ' contact and an empty name hide the field in view mode.
                        If Me.UserID_SchoolName = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has no override hook or visibility pair; the text comes from the language table alone.
    ''' </summary>
    Public ReadOnly Property SMSText_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SMSText_Label", "This is a SMS text display")
        End Get
    End Property

#Region " Partial Methods "

    ''' <summary>
    ''' Only checks that ItemModel is set, not whether it is current; if it is set, a fresh empty
    ''' reply is returned and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Return Await Me.GetItemAsync
    End Function


    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the activity's own ContactActivity value as the ID.
        Return Await Me.GetItemAsync(Me.ContactActivity, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check, so it changes even when no load follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, an empty reply is returned and ItemModel stays as it was.
        If Not Await Me.UpdateRequiredAsync Then
            Return New ServerReplyContext
        End If
        'Base checked needed lookup models
        If Me.ParentCollection Is Nothing Then
            ' Lookups are loaded only for a standalone item; items held in a ParentCollection skip
            ' this step.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Me.BeforeGetItem()

        ' The proxy call passes UseMaster and False to the constructor, and the stored mask
        ' selects which dependants come back with the model.
        Dim objServerResult As ServerModelReplyContext(Of ContactActivityModel) = Await New ContactActivityProxy(Me.UseMaster, False).GetContactActivityModelAsync(ID, Me.IncludeDependantsMask)
        If objServerResult.Success Then
            ' A successful call with no model is turned into a failure whose error names the
            ' missing ID, so callers see only one failure path.
            If objServerResult.Model Is Nothing Then
                objServerResult.ResultInformation = ""
                objServerResult.Success = False
                objServerResult.ErrorContext = New ErrorContext($"ContactActivity with ID {ID} not found", "", "")
                Return objServerResult.ToServerReplyContext
            End If
            ' ItemModel must be set before LoadLinkedTablesAsync, which loads the 1-1 links for
            ' this item.
            Me.ItemModel = objServerResult.Model
            'Load itemlinkedtables (any required 1-1 links asyncronously, depending on mask)
            Dim objLoadLinkedResult As ServerReplyContext = Await Me.LoadLinkedTablesAsync
            'Simulated Await AfterGetItemAsync to clear modified flag.
            Await Me.AfterGetItemAsync()
            ' Cleared last, so changes made while loading linked tables or in AfterGetItemAsync do
            ' not leave the item marked dirty.
            Me.Modified = False
        End If
        ' On server failure the reply passes through unchanged and the earlier ItemModel is kept.
        Return objServerResult.ToServerReplyContext

    End Function

#End Region

End Class
