' Exposes read-only passthrough properties on the partial PupilExamViewModel for fields of the
' linked teacher record (TeacherID_TeacherLK), each with a label and a visibility rule, and adds
' the item-loading functions. Value getters return placeholder values in design mode. Otherwise
' they read through the teacher lookup with null-conditional access, so a missing teacher yields
' Nothing or a default. Labels prefer a user-supplied description and fall back to a language
' string. Visibility first honours the user-code verdict, then in DropDown mode hides empty
' values. Loading checks whether an update is needed, fetches the model through PupilExamProxy,
' then loads linked tables and runs AfterGetItemAsync before clearing Modified.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilExamViewModel

#Region "Propertys passthrough TeacherID_"

#Region "TeacherID_Mobile1"

    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, Notspecified defers to the view-mode rule, and any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            ' VB string "=" treats Nothing as equal to "", so in DropDown mode a
                            ' null value hides the field just like an empty one.
                            If TeacherID_Mobile1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_AddressLine1"

    ''' <summary>
    ''' The attribute maps the property to the tblContact AddressLine1 column with a maximum length
    ''' of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            ' In design mode a fixed placeholder is returned, so the designer shows text without
            ' any loaded teacher.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' The ?. operator yields Nothing when no teacher is loaded instead of throwing.
                Return TeacherID_TeacherLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_AddressLine1), s) = False Then
                s = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier rule as the other visibility getters, keyed by NameOf so a user-code rule is
    ''' found under the property's own name.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            ' Example: in DropDown mode with no teacher loaded,
                            ' TeacherID_AddressLine1 is Nothing, compares equal to "", and the
                            ' field is hidden. In any other view mode it shows.
                            If TeacherID_AddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_AddressLine2"

    ''' <summary>
    ''' Maps to tblContact AddressLine2 with a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' Returns Nothing when TeacherID_TeacherLK is Nothing.
                Return TeacherID_TeacherLK?.AddressLine2
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied label takes precedence, and the "AddressLine2" language key is used only
    ''' when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine2_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_AddressLine2), s) = False Then
                s = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            ' An empty or null second address line hides the field in DropDown
                            ' mode only.
                            If TeacherID_AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_Town"

    ''' <summary>
    ''' Maps to tblContact Town with a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return TeacherID_TeacherLK?.Town
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both "Town".
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_Town), s) = False Then
                s = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            ' In DropDown mode, a teacher without a town hides the field.
                            If TeacherID_Town = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_County"

    ''' <summary>
    ''' Maps to tblContact County with a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return TeacherID_TeacherLK?.County
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the "County" language key unless UserGetLabelDsc supplies a label.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_County), s) = False Then
                s = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            ' In DropDown mode, an empty or null county hides the field.
                            If TeacherID_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_PostCode"

    ''' <summary>
    ''' The post code column is shorter than the other address fields, with a maximum length of 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return TeacherID_TeacherLK?.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fallback text "Post Code" applies only when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_PostCode), s) = False Then
                s = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            ' In DropDown mode, the field is hidden when the post code is Nothing
                            ' or "".
                            If TeacherID_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_ZendevioContactID"

    ''' <summary>
    ''' No MaxLength is given because the value is a nullable Guid, not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid, so the property is never Nothing in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no teacher is loaded or the teacher has no id.
                Return TeacherID_TeacherLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_ZendevioContactID), s) = False Then
                s = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Because the value is a Guid?, the DropDown check tests for Nothing instead of comparing with
    ''' "".
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DropDown
                            If (TeacherID_ZendevioContactID Is Nothing) Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID_BlockAllCommunication"

    ''' <summary>
    ''' Maps to tblContact BlockAllCommunication. The property is a plain Boolean, so it always has
    ''' a value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) turns the Nothing produced by a missing teacher into False, so no
                ' teacher reads as not blocked.
                Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label() As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc(NameOf(TeacherID_BlockAllCommunication), s) = False Then
                s = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, there is no DropDown emptiness test: a Boolean is never empty, so
    ''' Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region


    ''' <summary>
    ''' Fetches from the server only when ItemModel is Nothing. Otherwise it returns a new
    ''' ServerReplyContext without a call, so repeated calls after a load cost nothing.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync()
        End If

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Loads the record whose ID is Me.PupilExam by delegating to the Guid overload with the same
    ''' mask.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.PupilExam, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Runs UpdateRequiredAsync first, then lookups, BeforeGetItem and the proxy fetch. On success
    ''' it sets ItemModel, loads linked tables, runs AfterGetItemAsync and resets Modified.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before any other step, so it is in place for the
        ' update check and the loading steps that follow.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty reply is returned and the current model, lookups
        ' and Modified flag stay as they are.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded only for a standalone item. An item inside a ParentCollection skips
        ' this step and leaves LookupsLoaded unchanged.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        ' A new proxy is created for each fetch, passing UseMaster and False.
        Dim proxy As New PupilExamProxy(Me.UseMaster, False)
        Dim reply = Await proxy.GetPupilExamModelAsync(ID)
        If reply.Success = True Then
            ' A successful reply with no model is turned into a failure. For example, a missing ID
            ' produces the error "PupilExam with ID <id> not found", and ItemModel keeps its
            ' previous value.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("PupilExam with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext
            End If

            ' The model is assigned before the linked-table and after-get steps, so those steps
            ' see the newly fetched item.
            Me.ItemModel = reply.Model

            'make sure links are all sorted before return
            Dim doWhat = Await LoadLinkedTablesAsync()

            ' AfterGetItemAsync runs once per successful fetch, only after the linked tables are
            ' loaded.
            Dim inWhat = Await AfterGetItemAsync()

            ' Modified is cleared only on success and after every loading step, so a fresh item
            ' starts unmodified. After a failed fetch the flag keeps its earlier value.
            Me.Modified = False
        End If

        ' Successful and failed replies alike are converted to a ServerReplyContext for the
        ' caller.
        Return reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Completes immediately with an empty ServerReplyContext and makes no server call.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function


End Class
