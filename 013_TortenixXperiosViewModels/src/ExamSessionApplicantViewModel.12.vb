' Exposes fields of the applicant's exam session, grade, time slot, interest source and leave
' reason lookups as flat read-only properties that a view can bind to directly. Most fields come
' as a group of getters. The value getter returns a fixed sample in design mode, a type default
' when the lookup is Nothing, and otherwise the lookup's own field. The _Label getter prefers a
' user-defined label and falls back to a language string, and the _Visible getter obeys a user
' Hide or Show setting before deciding by ViewMode. In LookupCodesList mode several _Visible
' getters hide a field whose value is zero, empty, Nothing or the default date, which also covers
' a missing lookup. The two Ensure...Async methods fetch the grade and time slot lookups through
' their proxies and then wait for those lookups' own lookups, while the getters only read whatever
' lookup is currently held.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "LookupCodes LKExamSession"

#Region "LK Lookup Labels" 

    ''' <summary>
    ''' UserGetLabelDsc reports through its Boolean whether a user label exists for the name. Value
    ''' is replaced only when it returns False, by the language string for key CertificateOffered
    ''' with "Certificate Offered" as the default text. On True the getter returns whatever Value
    ''' holds after the call.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Label As String
        Get
            ' Value starts empty so the returned string is defined before the user-label call
            ' runs.
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSession_CertificateOffered", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' The user setting for ExamSession_CertificateOffered is resolved first. Only Notspecified
    ''' falls through to ViewMode, and every ViewMode branch here returns True.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Visible As Boolean
        Get
            ' Hide and Show are final. No ViewMode rule can override a choice the user has made.
            Select Case UserCodeCheckVisibility("ExamSession_CertificateOffered")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' Notspecified defers to ViewMode, so list, item and other modes can apply
                ' different defaults.
                Case CheckVisibilityEnum.Notspecified
                    ' All three branches return True, so the field shows in every mode unless the
                    ' user hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSession and column CertificateCost.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public ReadOnly Property ExamSession_CertificateCost As Decimal
        Get
            ' No lookup is loaded in the designer, so a sample cost of 1 is returned instead of
            ' reading one.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The lookup is read through the ExamSession_ExamSessionLK property on every call, so
            ' the result follows whatever lookup is currently held.
            Dim LkData As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
            ' A missing lookup reads as a cost of 0. The LookupCodesList rule in the _Visible
            ' getter treats that the same as a stored zero cost.
            If LkData Is Nothing Then Return 0
            Return LkData.CertificateCost
        End Get
    End Property
    ''' <summary>
    ''' A user-defined format from UserGetFormattedValue takes precedence. The culture currency
    ''' format is used only when that call returns False.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("ExamSession_CertificateCost", Value) = False Then
                ' String.Format without a provider applies the current culture's currency pattern.
                ' For example, 12.5 becomes £12.50 under en-GB, and 0 still formats as a currency
                ' amount when the lookup is missing.
                Value = String.Format("{0:c}", Me.ExamSession_CertificateCost)
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateCost_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSession_CertificateCost", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' This follows the same resolution order as the other _Visible getters, but list mode adds a
    ''' value test.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CertificateCost")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list mode the cost is hidden when it is 0, whether the lookup is
                        ' absent or the stored cost is zero. In item mode and any other mode it is
                        ' shown.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSession_CertificateCost = 0 Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The language key Archive is shared with InterestSource_Archive_Label, but the user label
    ''' names differ, so each label can be overridden on its own.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSession_Archive", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Visible in every ViewMode unless the user setting says Hide or holds an unhandled value.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LookupCodes LKExamSessionGrade"

#Region "LK Lookups"

    ''' <summary>
    ''' Loads the grade lookup for ExamSessionGrade (nothing when no grade is selected; on failure
    ''' the cached lookup stays as it was). Then it does nothing when the applicant has no grade
    ''' lookup, and otherwise waits for that lookup's own lookups to load. The caller is not told
    ''' which of these happened.
    ''' </summary>
    Public Async Function EnsureExamSessionGrade_ExamSessionGradeLKLoadedAsync() As Task
        ' When no grade is chosen no request is made. Any lookup already cached is left in place
        ' and still has its nested lookups loaded below.
        If Me.ExamSessionGrade <> Guid.Empty Then
            ' A new proxy is created for each call, and the response is awaited before anything is
            ' assigned.
            Dim Response = Await (New ExamSessionGradeProxy).ExamSessionGradeLookupItemAsync(Me.ExamSessionGrade)
            ' Each successful response is wrapped in a fresh LKExamSessionGradeViewModel, so the
            ' previously held lookup object is replaced rather than updated.
            If Response.Success = True Then ExamSessionGrade_ExamSessionGradeLK = New LKExamSessionGradeViewModel With {.LKExamSessionGradeModel = Response.Model}
        End If
        ' The lookup is read from its field: the property's getter starts this very method.
        Dim LkData As LKExamSessionGradeViewModel = Me.m_ExamSessionGrade_ExamSessionGradeLK
        ' The field can still be Nothing here if no grade was chosen and none was cached, or if
        ' the first request failed.
        If LkData Is Nothing Then
            Return
        Else
            ' Awaiting here means the returned task completes only after the grade lookup's nested
            ' lookups have finished loading.
            Await LkData.EnsureAllLookupsLoadedAsync()
        End If
    End Function

#End Region

#Region "LK Lookup Labels" 

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionGrade and column ExamSession.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamSession")>
    Public ReadOnly Property ExamSessionGrade_ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' In a Guid property, Return Nothing yields the default Guid, so callers get a value
            ' rather than a null.
            If LkData Is Nothing Then Return Nothing
            Return LkData.ExamSession
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamSession_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_ExamSession", Value) = False Then
                ' The key ExamSession is also used for the time slot's ExamSession label. The user
                ' label names differ, so the two can still be labelled differently.
                Value = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Shown in every ViewMode by default. There is no empty-value test here, so an absent grade
    ''' lookup still shows the field in list mode.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamSession")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionGrade and column ExamBoardGrade.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamBoardGrade")>
    Public ReadOnly Property ExamSessionGrade_ExamBoardGrade As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' With no grade lookup this returns the default Guid, as for
            ' ExamSessionGrade_ExamSession.
            If LkData Is Nothing Then Return Nothing
            Return LkData.ExamBoardGrade
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGrade_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_ExamBoardGrade", Value) = False Then
                ' The default text "Exam Board Grade" is the same one used by
                ' ExamSessionGrade_ExamBoardGradeDsc_Label under a different key.
                Value = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamBoardGrade")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionGrade and column Cost.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "Cost")>
    Public ReadOnly Property ExamSessionGrade_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' A missing grade lookup gives a cost of 0, which also hides the cost in list mode.
            If LkData Is Nothing Then Return 0
            Return LkData.Cost
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_Cost_Formatted As String
        Get
            Dim Value As String = ""
            ' The formatted cost follows the same pattern as the certificate cost: a user format
            ' first, then the current culture's currency pattern.
            If UserGetFormattedValue("ExamSessionGrade_Cost", Value) = False Then
                Value = String.Format("{0:c}", Me.ExamSessionGrade_Cost)
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_Cost_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_Cost", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_Cost")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list mode a grade cost of 0, including one caused by a missing
                        ' lookup, hides the column. Other modes show it regardless.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionGrade_Cost = 0 Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionGrade and column OfferAccompanist.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "OfferAccompanist")>
    Public ReadOnly Property ExamSessionGrade_OfferAccompanist As Boolean
        Get
            ' Design mode returns False rather than a sample True, so designers see the unchecked
            ' state.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' With no grade lookup the flag reads as False, the same value as a grade that does
            ' not offer an accompanist.
            If LkData Is Nothing Then Return False
            Return LkData.OfferAccompanist
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_OfferAccompanist_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_OfferAccompanist", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("OfferAccompanist", "Offer Accompanist")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' There is no list-mode test for this Boolean, so False and True both show unless the user
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_OfferAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_OfferAccompanist")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionGrade and column AccompanistCost.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "AccompanistCost")>
    Public ReadOnly Property ExamSessionGrade_AccompanistCost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' A missing lookup yields 0, which the list-mode rule in the _Visible getter hides.
            If LkData Is Nothing Then Return 0
            Return LkData.AccompanistCost
        End Get
    End Property
    ''' <summary>
    ''' A user format is tried first. Otherwise the current culture's currency pattern is applied to
    ''' the value, with 0 used when there is no lookup.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_AccompanistCost_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("ExamSessionGrade_AccompanistCost", Value) = False Then
                Value = String.Format("{0:c}", Me.ExamSessionGrade_AccompanistCost)
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_AccompanistCost_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_AccompanistCost", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_AccompanistCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_AccompanistCost")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in list mode only when the accompanist cost is 0. This does not
                        ' depend on OfferAccompanist, so a nonzero cost shows even when that flag
                        ' is False.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionGrade_AccompanistCost = 0 Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblExamBoardGrade with MaxLength 50, yet the value is read from
    ''' the grade lookup held by this view model.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamSessionGrade_ExamBoardGradeDsc As String
        Get
            ' Design mode returns a bracketed placeholder naming the field, so a designer can tell
            ' it apart from real data.
            If Bootstrapper.IsDesignMode = True Then Return "(ExamBoardGradeDsc Value)"
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' This returns Nothing rather than an empty string. VB string equality treats Nothing
            ' as equal to "", so the list check below still hides the field.
            If LkData Is Nothing Then Return Nothing
            Return LkData.ExamBoardGradeDsc
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGradeDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_ExamBoardGradeDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamBoardGradeDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list mode the description is hidden when it is Nothing or empty. A
                        ' missing grade lookup falls into that case.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionGrade_ExamBoardGradeDsc = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblExamBoard with MaxLength 50, but the value is read from the
    ''' grade lookup like the other ExamSessionGrade fields.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public ReadOnly Property ExamSessionGrade_ExamBoardName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ExamBoardName Value)"
            Dim LkData As LKExamSessionGradeViewModel = Me.ExamSessionGrade_ExamSessionGradeLK
            ' A missing lookup gives Nothing, which compares equal to "" in the list-mode test and
            ' so hides the board name.
            If LkData Is Nothing Then Return Nothing
            Return LkData.ExamBoardName
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardName_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionGrade_ExamBoardName", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionGrade_ExamBoardName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade_ExamBoardName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in list mode when the board name is Nothing or empty. It is shown
                        ' in item mode even when empty.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionGrade_ExamBoardName = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LookupCodes LKExamSessionTimeSlot"

#Region "LK Lookups"

    ''' <summary>
    ''' Like the grade version, it loads nothing when no time slot is booked, and returns without
    ''' waiting when there is no time slot lookup.
    ''' </summary>
    Public Async Function EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync() As Task
        ' ExamSessionTimeSlot is nullable, unlike the Guid grade key, so the test is for Nothing
        ' and .Value unwraps it for the request.
        If Me.ExamSessionTimeSlot IsNot Nothing Then
            ' A new proxy is created for each call, and the request is awaited before the lookup
            ' is replaced.
            Dim Response = Await (New ExamSessionTimeSlotProxy).ExamSessionTimeSlotLookupItemAsync(Me.ExamSessionTimeSlot.Value)
            ' Only a successful response replaces the held lookup, wrapped in a fresh
            ' LKExamSessionTimeSlotViewModel. A failed one leaves the previous lookup, if any, in
            ' place.
            If Response.Success = True Then ExamSessionTimeSlot_ExamSessionTimeSlotLK = New LKExamSessionTimeSlotViewModel With {.LKExamSessionTimeSlotModel = Response.Model}
        End If
        ' Read from its field, as for the grade: the property's getter starts this method.
        Dim LkData As LKExamSessionTimeSlotViewModel = Me.m_ExamSessionTimeSlot_ExamSessionTimeSlotLK
        ' Nothing here means no slot was booked and none was cached, or the only request failed.
        ' The method then completes without further work.
        If LkData Is Nothing Then
            Return
        Else
            ' The returned task completes only after the time slot lookup's nested lookups have
            ' loaded.
            Await LkData.EnsureAllLookupsLoadedAsync()
        End If
    End Function

#End Region

#Region "LK Lookup Labels" 

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionTimeSlot and column ExamSession.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSession")>
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LkData As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' With no time slot lookup this returns the default Guid, because Return Nothing in a
            ' Guid property yields that value.
            If LkData Is Nothing Then Return Nothing
            Return LkData.ExamSession
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot_ExamSession", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Visible As Boolean
        Get
            ' Shown in every ViewMode unless the user hides it. No empty test applies, even in
            ' list mode.
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSession")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionTimeSlot and column SlotTime.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "SlotTime")>
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime As DateTime
        Get
            ' Design mode returns a fixed sample date parsed by CDate, so a designer has a value
            ' to render.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim LkData As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' Return Nothing gives the default DateTime. That is the same value as the #12:00:00
            ' AM# literal tested in the list-mode visibility rule.
            If LkData Is Nothing Then Return Nothing
            Return LkData.SlotTime
        End Get
    End Property
    ''' <summary>
    ''' A user format is tried first. Otherwise a date-only pattern is applied, so the time of day
    ''' is not shown in this string.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Formatted As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("ExamSessionTimeSlot_SlotTime", Value) = False Then
                ' CurrentUICulture is passed explicitly, unlike the currency formats that use the
                ' current culture. The abbreviated month name therefore follows the UI language,
                ' giving a two-digit day, month abbreviation and two-digit year joined by hyphens.
                Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionTimeSlot_SlotTime)
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot_SlotTime", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' The user setting decides first. In list mode the slot time is hidden when it holds the
    ''' default DateTime.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_SlotTime")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A time-only literal in VB carries the default date, so this test matches
                        ' the value returned for a missing lookup. It does not match a real slot
                        ' at midnight on another day.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionTimeSlot_SlotTime = #12:00:00 AM# Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionTimeSlot and column
    ''' AvailableSpaces.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LkData As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' In a Byte property, Return Nothing yields 0, so a missing lookup reads as zero
            ' available spaces.
            If LkData Is Nothing Then Return Nothing
            Return LkData.AvailableSpaces
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot_AvailableSpaces", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' There is no zero test in list mode, so 0 spaces, including a missing lookup, is still shown.
    ''' Duration behaves differently.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_AvailableSpaces")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionTimeSlot and column
    ''' AllocatedSpaces.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LkData As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' As with AvailableSpaces, a missing lookup reads as 0 allocated spaces.
            If LkData Is Nothing Then Return Nothing
            Return LkData.AllocatedSpaces
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot_AllocatedSpaces", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Shown in every ViewMode by default, including a value of 0 in list mode.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_AllocatedSpaces")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionTimeSlot and column Duration.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "Duration")>
    Public ReadOnly Property ExamSessionTimeSlot_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim LkData As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' Return Nothing in an Integer property yields 0. That value also triggers the
            ' list-mode hide rule.
            If LkData Is Nothing Then Return Nothing
            Return LkData.Duration
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Duration_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot_Duration", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_Duration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in list mode when the duration is 0, which covers a missing time
                        ' slot lookup as well as a stored zero.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionTimeSlot_Duration = 0 Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblExamSessionTimeSlot and column
    ''' ExamSessionApplicant. The type is nullable, so absence is kept as Nothing rather than a
    ''' default Guid.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSessionApplicant")>
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LkData As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
            ' Because the property is Guid?, Return Nothing gives a true null here, unlike the
            ' non-nullable Guid getters above.
            If LkData Is Nothing Then Return Nothing
            Return LkData.ExamSessionApplicant
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ExamSessionTimeSlot_ExamSessionApplicant", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSessionApplicant")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list mode the applicant reference is hidden when it is Nothing,
                        ' either because the lookup is missing or because the slot has no
                        ' applicant.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.ExamSessionTimeSlot_ExamSessionApplicant Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LookupCodes LKInterestSource"

#Region "LK Lookup Labels" 

    ''' <summary>
    ''' The attribute tags this property with table tblInterestSource, column InterestSourceDsc and
    ''' MaxLength 100.
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(InterestSourceDsc Value)"
            Dim LkData As LKInterestSourceViewModel = Me.InterestSource_InterestSourceLK
            ' InterestSource_InterestSourceLK is only read here. Nothing in this class loads it,
            ' so its value depends on whoever sets that property.
            If LkData Is Nothing Then Return Nothing
            ' With no lookup this returns Nothing, which the list-mode test below treats as empty.
            Return LkData.InterestSourceDsc
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("InterestSource_InterestSourceDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in list mode when the description is Nothing or empty, because VB
                        ' string equality treats the two alike.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.InterestSource_InterestSourceDsc = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This uses the same language key Archive as ExamSession_Archive_Label, with its own user
    ''' label name.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("InterestSource_Archive", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Shown in every ViewMode unless the user setting says Hide or holds an unhandled value.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LookupCodes LKLeaveReason"

#Region "LK Lookup Labels" 

    ''' <summary>
    ''' The attribute tags this property with table tblLeaveReason, column LeaveReasonDsc and
    ''' MaxLength 30.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LeaveReasonDsc Value)"
            Dim LkData As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            ' A missing leave reason lookup gives Nothing rather than an empty string.
            If LkData Is Nothing Then Return Nothing
            Return LkData.LeaveReasonDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list mode the description is hidden when it is Nothing or empty,
                        ' which includes a missing lookup.
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : If Me.LeaveReason_LeaveReasonDsc = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with table tblLeaveReason and column ApplyToTuition.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim LkData As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            ' With no leave reason lookup the flag reads as False, the same as a reason that does
            ' not apply to tuition.
            If LkData Is Nothing Then Return False
            Return LkData.ApplyToTuition
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToTuition", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' There is no list-mode test for this Boolean, so the field shows in every ViewMode unless the
    ''' user hides it.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.LookupCodesList : Return True
                        Case TortenixCoreEnums.ViewMode.LookupCodesItem : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
