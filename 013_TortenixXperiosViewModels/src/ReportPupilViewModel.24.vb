' Exposes read-only, display-ready fields of the tuition applicant linked to a pupil report, plus
' loading of the report item itself. Each value property reads one member from the
' TuitionApplicant_TuitionApplicantLK lookup view model, so all of them depend on that lookup
' being populated first. Companion _Label, _Formatted and _Visible properties call a user-code
' hook before falling back to built-in behaviour. EnsureItemLoadedAsync calls GetItemAsync only
' when ItemModel is still Nothing, and GetItemAsync passes ReportPupil and the dependants mask to
' the base overload.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' Visibility for the pupil duration, which this part of the class reads but does not declare;
    ''' it follows the same decision ladder as the other _Visible properties.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDuration_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user-code hook decides first. Hide and Show are final, and only Notspecified
            ' falls through to the default rule based on ViewMode and the value.
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an explicit zero duration hides the field; in any other
                    ' ViewMode the field is shown whatever its value.
                    If ViewMode = 0 Then
                        If TuitionApplicant_PupilDuration = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than Hide, Show or Notspecified hides the field, so a new
                ' visibility value stays hidden until it gets its own case.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv As Single?
        Get
            ' Nullable because the lookup may be absent; callers must handle Nothing as well as a
            ' real number.
            Dim result As Single?
            ' At design time a fixed sample value of 1 is returned without touching the lookup, so
            ' designers can render without loaded data.
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                ' With no linked applicant the property yields Nothing instead of throwing.
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ContactTimeEquiv
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue fills result itself when it returns True; only when it
            ' declines is the default formatting below used.
            If Not UserGetFormattedValue("TuitionApplicant_ContactTimeEquiv", result) Then
                ' The composite format uses the current culture, so 1.5 can show as "1.5" or
                ' "1,5". A Nothing value is formatted as an empty string.
                result = String.Format("{0}", TuitionApplicant_ContactTimeEquiv)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Label As String
        Get
            Dim result As String = ""
            ' A user-supplied label takes priority. Otherwise the language string keyed
            ' "ContactTimeEquiv" is used, with "Contact Time Equiv" as the fallback text.
            If Not UserGetLabelDsc("TuitionApplicant_ContactTimeEquiv", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Comparing a Single? with 0.0F gives Nothing when the value is missing,
                        ' and If treats that as False. So in ViewMode 0 an explicit 0.0 hides the
                        ' field, but a missing value (no lookup) still shows it.
                        If TuitionApplicant_ContactTimeEquiv = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column this property is edited against; the value itself
    ''' is still read only from the lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType As Boolean?
        Get
            Dim result As Boolean?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is False, not Nothing, so designers see a bound checkbox
                ' state.
                result = False
            Else
                ' The same lookup instance is read again on every property get. Each call
                ' re-evaluates TuitionApplicant_TuitionApplicantLK, so values always reflect the
                ' current lookup.
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.BandTimeEquivType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This Boolean field has a label and visibility but no _Formatted companion, unlike the
    ''' numeric fields.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_BandTimeEquivType", result) Then
                result = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the numeric fields, Notspecified always shows this field, even in
                    ' ViewMode 0 and even when the value is False or Nothing.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils As Integer?
        Get
            Dim result As Integer?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is the integer 1, matching the Integer? type.
                result = 1
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' The band 1 pupil count is copied as an Integer? from the lookup, so a
                    ' missing count on the lookup stays Nothing here.
                    result = lookup.ContactTimeBand1Pupils
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Pupils", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' With Integer? the same three-valued comparison applies. A count of 0
                        ' hides the field in ViewMode 0, while Nothing still leaves it visible.
                        If TuitionApplicant_ContactTimeBand1Pupils = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Band 1 and band 2 durations are separate Single? values with identical patterns; only the
    ''' band 1 pupil count has a property in this part.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration As Single?
        Get
            Dim result As Single?
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ContactTimeBand1Duration
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_ContactTimeBand1Duration", result) Then
                ' For example, a band 1 duration of 2.25 with no user formatter shows as "2.25"
                ' under an invariant-style culture.
                result = String.Format("{0}", TuitionApplicant_ContactTimeBand1Duration)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Duration", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An explicit 0.0 duration hides the field in ViewMode 0, while a missing
                        ' duration (Nothing) leaves it visible.
                        If TuitionApplicant_ContactTimeBand1Duration = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration As Single?
        Get
            Dim result As Single?
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ContactTimeBand2Duration
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_ContactTimeBand2Duration", result) Then
                ' Same fallback as band 1: the culture-dependent default text, or an empty string
                ' when the duration is Nothing.
                result = String.Format("{0}", TuitionApplicant_ContactTimeBand2Duration)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ContactTimeBand2Duration", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Same rule as band 1: only a real zero hides the field in ViewMode 0, and
                        ' Nothing leaves it shown.
                        If TuitionApplicant_ContactTimeBand2Duration = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength of 100 is declared on the editor attribute; this getter itself neither trims nor
    ''' checks the length of the lookup's text.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder text makes the bound control visibly show which
                ' field it carries.
                result = "(ActivityDsc Value)"
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ActivityDsc
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityDsc", result) Then
                ' The label key is "ActivityDsc" but the fallback text is just "Activity", so the
                ' shown caption differs from the property name.
                result = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string equality treats Nothing and "" as equal. In ViewMode 0 both a
                        ' missing lookup and an empty description therefore hide the field.
                        If TuitionApplicant_ActivityDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' An empty table name is passed here, unlike the tblActivity and tblActivityRate fields above.
    ''' </summary>
    <VSEditor("", "Area")>
    Public ReadOnly Property TuitionApplicant_Area As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' Area is carried through as a Guid? identifier; this property does not
                    ' resolve it to a name.
                    result = lookup.Area
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Area_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Area_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Guid fields use HasValue instead of a value comparison. Any present Guid
                        ' keeps the field visible, and only Nothing hides it in ViewMode 0.
                        If Not TuitionApplicant_Area.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property TuitionApplicant_RequestedArea As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' RequestedArea is read independently of Area, so the two can differ or be
                    ' missing separately.
                    result = lookup.RequestedArea
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RequestedArea_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RequestedArea", result) Then
                result = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RequestedArea_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TuitionApplicant_RequestedArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Same HasValue rule as Area: only a missing RequestedArea hides the
                        ' field, and only when ViewMode is 0.
                        If Not TuitionApplicant_RequestedArea.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

#Region "Defaults"
    ''' <summary>
    ''' Loads the report item lazily; callers can await this before reading properties that need
    ''' ItemModel.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' ItemModel being Nothing is the sole test for "not loaded", so an item that has already
        ' been fetched is never refetched here.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        Else
            ' When the item is already loaded, a new empty ServerReplyContext is returned so
            ' callers get a reply object without a server round trip.
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Get Item"
    ''' <summary>
    ''' The mask defaults to 0, and it is handed unchanged to the base overload that receives
    ''' ReportPupil.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ctx As ServerReplyContext
        ' ReportPupil is passed along with the mask, so the fetch targets whatever ReportPupil
        ' holds at the moment of the call.
        ctx = Await GetItemAsync(ReportPupil, IncludeDependantsMask)
        Return ctx
    End Function
#End Region
End Class
