' Exposes fields of the linked tuition applicant lookup record to the booking view, and loads the
' booking itself from the server. Each field comes as a group of properties: a value read through
' TuitionApplicant_TuitionApplicantLK, an optional formatted string, a caption and a visibility
' flag. Each caption, formatted string and visibility flag first asks a user hook keyed by the
' field name and falls back to a built-in rule when the hook gives no answer. Loading runs through
' EnsureItemLoadedAsync and the GetItemAsync overloads, which fill ItemModel and then clear
' Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.OpenAPIs.Model

Partial Public Class ConsultationEventBookingViewModel

<VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils As Integer?
    Get
        ' In the designer there is no lookup record, so a fixed sample value lets the bound
        ' control show something; at run time a missing lookup yields Nothing through the
        ' null-conditional read.
        If Bootstrapper.IsDesignMode Then
            Return 1
        End If
        Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Pupils
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Label() As String
    Get
        Dim r As String = ""
        ' A caption supplied by the user hook wins; otherwise the language table is asked for the
        ' key, with the English text as its default.
        If Not Me.UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Pupils", r) Then
            r = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
        End If
        Return r
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Visible() As Boolean
    Get
        ' Hide and Show from the hook are final. Notspecified hides the field in View mode when
        ' its value is zero and shows it while editing. Any other enum value hides it.
        Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Pupils")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditingMode.View Then
                    Return If(Me.TuitionApplicant_ContactTimeBand1Pupils = 0, False, True)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
<VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration As Single?
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        End If
        Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Duration
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Formatted As String
    Get
        Dim s = ""
        ' With no user format, the value is passed through String.Format, so 1.5 becomes "1.5"
        ' under the current culture and Nothing becomes an empty string.
        If Not Me.UserGetFormattedValue("TuitionApplicant_ContactTimeBand1Duration", s) Then
            s = String.Format("{0}", TuitionApplicant_ContactTimeBand1Duration)
        End If
        Return s
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Label() As String
    Get
        Dim r As String = ""
        If Not Me.UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Duration", r) Then
            r = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
        End If
        Return r
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Duration")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditingMode.View Then
                    ' A stored duration of 0 counts as empty here, so a read-only view leaves out
                    ' band 1 durations that were never filled in.
                    Return If(Me.TuitionApplicant_ContactTimeBand1Duration = 0, False, True)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
<VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration As Single?
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        End If
        Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand2Duration
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Formatted As String
    Get
        Dim s = ""
        If Not Me.UserGetFormattedValue("TuitionApplicant_ContactTimeBand2Duration", s) Then
            s = String.Format("{0}", TuitionApplicant_ContactTimeBand2Duration)
        End If
        Return s
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Label() As String
    Get
        Dim r As String = ""
        If Not Me.UserGetLabelDsc("TuitionApplicant_ContactTimeBand2Duration", r) Then
            r = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
        End If
        Return r
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand2Duration")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditingMode.View Then
                    ' Same rule as band 1: in View mode the field shows only when the duration
                    ' differs from 0.
                    Return If(Me.TuitionApplicant_ContactTimeBand2Duration = 0, False, True)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
''' <summary>
''' The MaxLength of 100 on the editor attribute tells the editor how long the description may be;
''' the property itself is read-only and enforces nothing.
''' </summary>
<VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
Public ReadOnly Property TuitionApplicant_ActivityDsc As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(ActivityDsc Value)"
        End If
        Return TuitionApplicant_TuitionApplicantLK?.ActivityDsc
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ActivityDsc_Label() As String
    Get
        Dim r As String = ""
        If Not Me.UserGetLabelDsc("TuitionApplicant_ActivityDsc", r) Then
            r = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
        End If
        Return r
    End Get
End Property
Public ReadOnly Property TuitionApplicant_ActivityDsc_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditingMode.View Then
                    ' In Visual Basic a Nothing string compares equal to "", so both a missing and
                    ' an empty description hide the field in View mode.
                    Return If(Me.TuitionApplicant_ActivityDsc = "", False, True)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
<VSEditor("", "Area")>
Public ReadOnly Property TuitionApplicant_Area As Guid?
    Get
        If Bootstrapper.IsDesignMode Then
            ' The designer gets a parsed constant Guid here, because a Guid? field cannot show a
            ' text placeholder.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Return TuitionApplicant_TuitionApplicantLK?.Area
    End Get
End Property
Public ReadOnly Property TuitionApplicant_Area_Label() As String
    Get
        Dim r As String = ""
        If Not Me.UserGetLabelDsc("TuitionApplicant_Area", r) Then
            r = XperiosLanguage.GetLanguageString("Area", "Area")
        End If
        Return r
    End Get
End Property
Public ReadOnly Property TuitionApplicant_Area_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Area")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditingMode.View Then
                    ' Area is a Guid?, so emptiness is tested with Is Nothing instead of a
                    ' comparison with zero or "".
                    Return If(Me.TuitionApplicant_Area Is Nothing, False, True)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property
<VSEditor("", "RequestedArea")>
Public ReadOnly Property TuitionApplicant_RequestedArea As Guid?
    Get
        If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Return TuitionApplicant_TuitionApplicantLK?.RequestedArea
    End Get
End Property
Public ReadOnly Property TuitionApplicant_RequestedArea_Label() As String
    Get
        Dim r As String = ""
        If Not Me.UserGetLabelDsc("TuitionApplicant_RequestedArea", r) Then
            r = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
        End If
        Return r
    End Get
End Property
Public ReadOnly Property TuitionApplicant_RequestedArea_Visible() As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("TuitionApplicant_RequestedArea")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If Me.ViewMode = EditingMode.View Then
                    Return If(Me.TuitionApplicant_RequestedArea Is Nothing, False, True)
                End If
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property

''' <summary>
''' Lazy load: the server is called only while ItemModel is still Nothing. A call on an already
''' loaded item returns a fresh, empty ServerReplyContext and leaves the current model alone.
''' </summary>
Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If Me.ItemModel Is Nothing Then
        ' The literal 0 binds to the Integer overload as the dependants mask, which then loads the
        ' record whose key is held in ConsultationEventBooking.
        Return Await Me.GetItemAsync(0)
    End If
    Return New ServerReplyContext
End Function

Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Passes the booking's own key on, so callers don't need to supply the ID.
    Return Await Me.GetItemAsync(Me.ConsultationEventBooking, IncludeDependantsMask)
End Function

Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The mask is stored before any await, so it is already set when the later loading steps read
    ' it.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' If UpdateRequiredAsync reports no reload is needed, an empty reply is returned, and lookups,
    ' model and Modified stay as they are.
    If Not Await Me.UpdateRequiredAsync() Then
        Return New ServerReplyContext
    End If
    ' Lookups are loaded only when the view model has no ParentCollection; an item inside a
    ' collection skips that step.
    If Me.ParentCollection Is Nothing Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If
    Me.BeforeGetItem()
    ' The proxy gets UseMaster and False. The reply carries Success, Model and ErrorContext, and
    ' is turned into the ServerReplyContext that is returned.
    Dim itemResult = Await New ConsultationEventBookingProxy(Me.UseMaster, False).GetConsultationEventBookingModelAsync(ID)
    If itemResult.Success Then
        ' A successful call with no model means the ID did not match a record, so the reply is
        ' rewritten as a failure with a not-found message naming the ID.
        If (itemResult.Model Is Nothing) Then
            itemResult.ResultInformation = ""
            itemResult.Success = False
            itemResult.ErrorContext = New ErrorContext($"ConsultationEventBooking with ID {ID} not found", "", "")
            Return itemResult.ToServerReplyContext
        End If
        ' The model must be set before LoadLinkedTablesAsync and AfterGetItemAsync run, since both
        ' come after it and work on the freshly loaded item.
        Me.ItemModel = itemResult.Model
        Dim LoadLinksResult = Await Me.LoadLinkedTablesAsync()
        Dim AfterGetResult = Await Me.AfterGetItemAsync()
        ' Cleared last, after the linked-table load and the after-get hook, so any changes those
        ' steps make are not counted as user edits.
        Me.Modified = False
    End If
    ' On failure, ItemModel and Modified keep their old values and the caller gets the proxy's
    ' error through the returned context.
    Return itemResult.ToServerReplyContext
End Function
End Class
