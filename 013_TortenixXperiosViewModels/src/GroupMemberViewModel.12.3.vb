' Exposes fields of two related records on a group member, read through cached lookup view models:
' an activity rate via ActivityRate_ActivityRateLK() and an audition applicant via
' AuditionApplicant_AuditionApplicantLK. Each field can have up to four properties: a raw value, a
' formatted text, a label and a visibility flag. Labels and visibility first ask overridable hooks
' (UserGetLabelDsc, UserCodeCheckVisibility), and the formatted FreePeriods text first asks
' UserGetFormattedValue; built-in defaults apply only when a hook declines. The applicant lookup
' loads in the background when its cached ID no longer matches AuditionApplicant. Assigning a
' lookup writes its ID back and flags the row as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel

#Region "Partial"

#Region "ActivityRate"

#Region "OfferInstallments"

#Region "Language"


#End Region

#Region "Visible"

    ''' <summary>
    ''' Visibility for a field that has no value property in this class; the hook's verdict is the
    ''' only input.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            ' The hook answers per field key, so the string must match the key the hook expects; a
            ' misspelt key gets whatever the hook returns for unknown names.
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    ' Both branches return True, so in the IfVsEditor case this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            ' Reached only for enum values not listed above, which hide the field.
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "FreePeriods"

#Region "Value"
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that ActivityRate_FreePeriods_Formatted
    ''' translates.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' Design mode returns the code "A" without touching the loader, so designers see
            ' "Academic Year" in the formatted text.
            If Bootstrapper.IsDesignMode Then Return "A"
            ' Each read calls the rate lookup again; nothing is cached in this property.
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' With no rate record loaded the value is Nothing, which formats as an empty string.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.FreePeriods
        End Get
    End Property
#End Region

#Region "Formatted"

    ''' <summary>
    ''' Turns the stored one-letter code into display text, letting a hook supply the text first.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim resultString As String = ""
            ' The hook gets first say; only when it returns False does the built-in mapping below
            ' run.
            If Not UserGetFormattedValue("ActivityRate_FreePeriods", resultString) Then
                ' A Nothing value reads as empty text rather than falling into the Select, whose
                ' Case Else would give the same result.
                If (ActivityRate_FreePeriods Is Nothing) Then
                    resultString = ""
                Else
                    ' Example: a stored "T" gives "Term" and "N" gives "None". Matching is exact
                    ' and case-sensitive, so "t" falls to Case Else.
                    Select Case ActivityRate_FreePeriods
                        Case "A"
                            resultString = "Academic Year"
                        Case "N"
                            resultString = "None"
                        Case "T"
                            resultString = "Term"
                        Case "Y"
                            resultString = "Year"
                        ' Any code outside A, N, T and Y shows as blank instead of the raw letter.
                        Case Else
                            resultString = ""
                    End Select
                End If
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Language"

    ''' <summary>
    ''' The label hook can replace the caption; otherwise the language lookup is asked with the
    ''' field key and its English text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_FreePeriods", resultString) Then
                ' The key passed here is the bare column name, not the prefixed key the hook
                ' receives.
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Unlike most fields here, this one hides itself in Edit mode when there is nothing to show.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB string comparison treats Nothing as "", so both a missing rate record
                        ' and an empty code hide the field in Edit mode.
                        Return ActivityRate_FreePeriods <> ""
                    End If
                    ' Outside Edit mode the IfVsEditor case always shows the field, even when it
                    ' is empty.
                    Return True
            End Select
            ' Enum values not handled above hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Academic Year choice; each option has its own hook key so
    ''' options can be hidden one by one.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    ' For options, IfVsEditor always means visible; the current value and view
                    ' mode are not checked.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other option flags, under the key for the None choice.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other option flags, under the key for the Term choice.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other option flags, under the key for the Year choice.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "OfferTermBreakStart"

#Region "Value"
    ''' <summary>
    ''' Boolean flag read from the rate record; design mode shows it unticked.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' In a Boolean property Nothing converts to False, so a missing rate record reads the
            ' same as an unset flag.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.OfferTermBreakStart
        End Get
    End Property
#End Region

#Region "Language"

    ''' <summary>
    ''' Caption from the hook, else the language lookup under "OfferTermBreakStart".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_OfferTermBreakStart", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' The IfVsEditor case shows this field in every view mode, since both branches return True.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "OfferDelivery"

#Region "Value"
    ''' <summary>
    ''' Boolean flag from the rate record, read through the same lookup as the other rate fields.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' A missing rate record yields False here, as Nothing converts to the Boolean default.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.OfferDelivery
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_OfferDelivery", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Hook verdict decides; IfVsEditor shows the field in both edit and other modes.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "RequestDeposit"

#Region "Value"
    ''' <summary>
    ''' Boolean flag from the rate record; False in design mode and when no rate is loaded.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.RequestDeposit
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_RequestDeposit", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Visibility follows the same hook-first rule as the other rate flags.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Archive"

#Region "Value"
    ''' <summary>
    ''' Archive flag of the rate record, not of the group member itself.
    ''' </summary>
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim atempLoader = ActivityRate_ActivityRateLK()
            ' No rate loaded gives False, so a missing rate looks the same as one that is not
            ' archived.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.Archive
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("ActivityRate_Archive", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' The hook can hide this field; otherwise IfVsEditor always shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Forign Keys"


#Region "AuditionApplicant"

#Region "Load"

    ''' <summary>
    ''' Awaitable load for the applicant lookup; returns without work when there is no key or the
    ''' cache already holds that key.
    ''' </summary>
    Public Async Function EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync() As Task
        ' AuditionApplicant is nullable; with no key there is nothing to look up, and any cached
        ' item is kept as it is.
        If AuditionApplicant Is Nothing Then Return
        ' Matching IDs mean the cache is current, which keeps repeated getter calls from queuing
        ' duplicate lookups.
        If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing AndAlso
            m_AuditionApplicant_AuditionApplicantLK.ID = AuditionApplicant Then Return

        ' The lookup is started on the thread pool and awaited, so callers of this method resume
        ' only after AuditionApplicant_LookupAsync completes or throws.
        Await Task.Run(Async Function()
                           Await AuditionApplicant_LookupAsync()
                       End Function)
    End Function

#End Region

#Region "Loader"

    ''' <summary>
    ''' The getter never waits for data. When the cached item's ID differs from AuditionApplicant,
    ''' it starts a background load and returns the current field at once.
    ''' </summary>
    Public Property AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            ' With no key the getter hands back whatever is cached, which may be an item for an
            ' earlier key.
            If AuditionApplicant Is Nothing Then Return m_AuditionApplicant_AuditionApplicantLK
            ' A stale item (ID differs) and an empty cache both trigger a reload.
            If m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse
                m_AuditionApplicant_AuditionApplicantLK.ID <> AuditionApplicant Then
                ' The task is not awaited or stored, so exceptions from the load are not seen by
                ' the caller; each getter call made before the cache matches starts another task.
                Task.Run(Async Function() As Task
                             Await EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()
                         End Function)
            End If
            Return m_AuditionApplicant_AuditionApplicantLK
        End Get
        Set(value As LKAuditionApplicantViewModel)
            ' The field is stored first, even when value is Nothing; assigning Nothing clears the
            ' cache but leaves AuditionApplicant unchanged.
            m_AuditionApplicant_AuditionApplicantLK = value
            If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing Then
                ' A lifted comparison with a null AuditionApplicant yields Nothing, which If
                ' treats as False, so the HasValue test is needed to copy the ID into an empty
                ' key.
                If AuditionApplicant <> m_AuditionApplicant_AuditionApplicantLK.ID OrElse
                    (Not AuditionApplicant.HasValue) Then
                    AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID
                    ' An attached row reports the change through its parent collection; a detached
                    ' row marks itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#End Region

#Region "Display"
    ''' <summary>
    ''' Display text of the related applicant; reading it can start a background load and return
    ''' Nothing until the cache matches.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Goes through the loader property, so a stale or empty cache is refreshed as a side
            ' effect.
            Dim atempLoader = AuditionApplicant_AuditionApplicantLK()
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.DisplayName
        End Get
    End Property
#End Region

#Region "Audition"

#Region "Value"
    ''' <summary>
    ''' Non-nullable Guid taken from the applicant record.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            ' Design mode returns the all-zero Guid.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim atempLoader = AuditionApplicant_AuditionApplicantLK()
            ' Nothing converts to the all-zero Guid here, so an unloaded applicant and design mode
            ' give the same value.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.Audition
        End Get
    End Property
#End Region

#Region "Language"

    ''' <summary>
    ''' Caption from the hook, else the language lookup under "Audition".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Audition", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Hook-first visibility; IfVsEditor shows the field in every view mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "PupilID"

#Region "Value"
    ''' <summary>
    ''' Nullable Guid, so Nothing here truly means no value, unlike the non-nullable Audition.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID As Guid?
        Get
            ' In design mode the value is a Guid that HasValue reports as set, so Edit-mode
            ' visibility checks see a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim atempLoader = AuditionApplicant_AuditionApplicantLK()
            ' An unloaded applicant gives an empty Guid?, which hides the field in Edit mode
            ' through the HasValue test in its visibility property.
            If atempLoader Is Nothing Then Return Nothing
            Return atempLoader.PupilID
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_PupilID", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Visibility for the pupil ID, hiding it in Edit mode when it has no value.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    ' Example: with ViewMode Edit and no loaded applicant,
                    ' AuditionApplicant_PupilID is Nothing, HasValue is False and the field hides;
                    ' in other modes it shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return AuditionApplicant_PupilID.HasValue
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Debtor"

#Region "Value"
    ''' <summary>
    ''' Nullable debtor key from the applicant record; Nothing both when unset and when the
    ''' applicant is not loaded.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim atempLoader = AuditionApplicant_AuditionApplicantLK()
            If atempLoader Is Nothing Then Return Nothing
            ' Reads the loader again rather than reusing the call from the Value of another field,
            ' so values may come from different cached items if the cache changes between reads.
            Return atempLoader.Debtor
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Debtor", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Same Edit-mode rule as PupilID: shown only when a debtor key is present.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    ' HasValue is False both for an unset debtor and for an unloaded applicant.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return AuditionApplicant_Debtor.HasValue
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Booker"

#Region "Value"
    ''' <summary>
    ''' Nullable booker key from the applicant record, all-zero in design mode.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim atempLoader = AuditionApplicant_AuditionApplicantLK()
            If atempLoader Is Nothing Then Return Nothing
            ' Nothing here means either no booker or no applicant loaded; callers cannot tell
            ' which.
            Return atempLoader.Booker
        End Get
    End Property
#End Region

#Region "Language"

    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Booker", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return resultString
        End Get
    End Property

#End Region

#Region "Visible"

    ''' <summary>
    ''' Edit mode shows the booker only when a key is present; other modes always show it under
    ''' IfVsEditor.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfVsEditor
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return AuditionApplicant_Booker.HasValue
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "InvoiceTransID"

#Region "Value"
    ''' <summary>
    ''' Nullable invoice transaction key from the applicant record.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim atempLoader = AuditionApplicant_AuditionApplicantLK()
            If atempLoader Is Nothing Then Return Nothing
            ' Nothing when the applicant is not loaded or the record has no invoice key.
            Return atempLoader.InvoiceTransID
        End Get
    End Property
#End Region

#Region "Language"

    ''' <summary>
    ''' Caption from the hook, else the language lookup under "InvoiceTransID" with "Invoice Trans
    ''' ID".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim resultString As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_InvoiceTransID", resultString) Then
                resultString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return resultString
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#End Region

End Class
