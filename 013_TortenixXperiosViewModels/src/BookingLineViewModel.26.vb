' Gives a booking line read-only display properties for its transferred-from applicant fields and
' its VAT code lookup, and loads the line's model from the server. Values are read through the
' nullable lookup objects TransferedFrom_TuitionApplicantLK and VATCode_VATCodeLK, and design mode
' returns placeholders instead. Labels take a user-defined description first and otherwise a
' language string with an English default. Visibility takes a user override first; when none is
' given, view mode hides empty or zero values and every other mode shows them. Loading runs
' EnsureItemLoadedAsync to GetItemAsync(ID), which checks whether an update is needed, may load
' lookups, fetches through BookingLineProxy, and on success stores the model, loads linked tables,
' runs the after-hook and clears Modified.
Imports Tortenix.Xperios.ClientServices.CoreHelpers
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel


#Region "Display Properties"

    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Label As String
        Get
            ' Starts empty so it has a value before it is passed in; when UserGetLabelDsc returns
            ' False, the language string replaces it.
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ContactTimeBand2Duration", strValue) Then strValue = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Visible As Boolean
        Get
            ' Hide and Show from the user override win outright; only Notspecified reaches the
            ' view-mode rule below.
            Select Case UserCodeCheckVisibility("TransferedFrom_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In view mode a duration of 0 hides the field and any other value, such
                        ' as 15, shows it; every other mode always shows it.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : If TransferedFrom_ContactTimeBand2Duration = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases match, and the field is then hidden.
            Return False
        End Get
    End Property

    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityDsc As String
        Get
            ' The designer gets a fixed placeholder text rather than a lookup value.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
            ' The null-conditional gives Nothing when no applicant lookup is attached, instead of
            ' throwing.
            Return Me.TransferedFrom_TuitionApplicantLK?.ActivityDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityDsc_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ActivityDsc", strValue) Then strValue = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In VB, Nothing = "" is True, so a missing lookup and an empty
                        ' description both hide the field in view mode.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return Not (TransferedFrom_ActivityDsc = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "Area")>
    Public ReadOnly Property TransferedFrom_Area As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so the view-mode check below
            ' sees a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.TransferedFrom_TuitionApplicantLK?.Area
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Area_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Area", strValue) Then strValue = XperiosLanguage.GetLanguageString("Area", "Area")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only a missing Guid hides the field in view mode, because any Guid that
                        ' is present counts as a value.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return Not (TransferedFrom_Area Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property TransferedFrom_RequestedArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.TransferedFrom_TuitionApplicantLK?.RequestedArea
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RequestedArea_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TransferedFrom_RequestedArea", strValue) Then strValue = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RequestedArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RequestedArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Follows the same rule as Area: the field is hidden in view mode only
                        ' when RequestedArea is Nothing.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return Not (TransferedFrom_RequestedArea Is Nothing)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
            ' Returns Nothing when no VAT code lookup is attached, and the view-mode check then
            ' treats it as empty.
            Return Me.VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", strValue) Then strValue = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A missing lookup or an empty description hides the field in view mode.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return Not (VATCode_VATCodeDsc = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            ' Returns 1 in design mode, so the view-mode rule, which hides zero, still shows the
            ' field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The coalesce turns a missing lookup or a missing rate into 0D, so "no VAT code" and
            ' a zero rate look the same to callers.
            Return If(Me.VATCode_VATCodeLK?.VATRate, 0D)
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim strValue As String = ""
            ' Without a user format, default interpolation is used: a rate of 20 shows as "20" and
            ' 17.50 as "17.50", with the decimal separator set by the current culture.
            If Not UserGetFormattedValue("VATCode_VATRate", strValue) Then strValue = $"{ VATCode_VATRate}"
            Return strValue
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", strValue) Then strValue = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A zero rate, including the coalesced 0 for a missing lookup, hides the
                        ' rate in view mode.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return Not (VATCode_VATRate = 0)
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
            Return Me.VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeRef", strValue) Then strValue = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            ' Follows the same pattern: an override first, then view mode hides an empty or
            ' missing reference.
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode : Return Not (VATCode_VATCodeRef = "")
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", strValue) Then strValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Archive has no value test, so when no override is given it is shown in
                        ' every mode, view mode included.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Calls the server only when no model is held yet; otherwise it returns a new reply without a
    ''' fetch.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the line's current BookingLineID and passes the dependants mask through unchanged.
        Return Await GetItemAsync(BookingLineID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check, so it is recorded even when no fetch
        ' follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, nothing is loaded and a new empty reply is returned.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        ' Lookups load here only for a standalone line, one with no ParentCollection, and the
        ' result is kept in LookupsLoaded.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        ' Builds a new proxy for each call, passing UseMaster and False.
        Dim Reply As ServerModelReplyContext(Of BookingLineModel) = Await New BookingLineProxy(UseMaster, False).GetBookingLineModelAsync(ID)
        If Reply.Success Then
            ' A successful reply that carries no model is turned into a not-found failure that
            ' names the ID, and it returns before ItemModel is touched, so the earlier model
            ' stays.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"BookingLine with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext
            End If
            ' The model must be set before the linked tables and the after-hook run, because those
            ' steps work on the newly loaded item.
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last, so any change flagged while linked tables load or the after-hook runs
            ' does not leave a freshly fetched line marked as modified.
            Modified = False
        End If
        ' On a failed reply ItemModel is left unchanged and the failure is passed back to the
        ' caller.
        Return Reply.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Does no server work and returns an already completed task holding a new reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
