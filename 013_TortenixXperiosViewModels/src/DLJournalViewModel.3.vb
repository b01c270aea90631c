' Exposes the fields of the selected academic year and academic year term as read-only,
' display-ready values on the journal view model, grouped per field as a value, a caption, a
' visibility flag and, for dates, a formatted string. Each value getter reads the relevant lookup
' view model (AcademicYear_AcademicYearLK or AcademicYearTerm_AcademicYearTermLK) and passes one
' of its members through, with a fixed placeholder in design mode and the type's Nothing value
' when no lookup is set. Caption, formatting and visibility getters first ask the User* hooks for
' an override and fall back to built-in rules only when the hook declines. Nothing is stored here;
' every read re-resolves the lookup, so results follow the lookup's current state.
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Core

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region " Properties "

    ''' <summary>Visibility for the DLJournal.AcademicYear.AcademicYearDsc property</summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' The visibility getters share one shape: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, and only Notspecified falls through to the
            ' built-in rule. The string key is the property name without its suffix, so a renamed
            ' property needs the key changed in step or its override stops applying.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no override, every field is shown outside Edit mode. In Edit mode this
                ' field is shown only when it holds a non-empty description.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' VB string comparison treats Nothing as equal to "", so a missing lookup
                        ' (the value getter returns Nothing) hides the field exactly like an empty
                        ' description would.
                        Return (AcademicYear_AcademicYearDsc <> "")
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns an enum value other than the three handled cases,
            ' which then counts as hidden.
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.AcademicYearNo</summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            ' In the designer no lookup is available, so a fixed sample value is returned before
            ' the lookup is touched.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The lookup property is read once into a local, so the null check and the member read
            ' use the same instance even if the property would return a different object on a
            ' second read.
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' In an Integer property, Nothing becomes 0, so "no academic year" and a year number
            ' of 0 cannot be told apart by callers.
            If lk Is Nothing Then Return Nothing
            Return lk.AcademicYearNo
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.AcademicYearNo property</summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            ' Caption pattern shared by all _Label getters: myLabel starts empty and is passed to
            ' UserGetLabelDsc under the field key.
            Dim myLabel As String = ""
            ' When the hook returns True, whatever is in myLabel after the call is returned
            ' unchanged, which is the empty string if the hook did not assign it.
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", myLabel) = False Then
                ' When the hook returns False, the caption comes from XperiosLanguage using a
                ' language-string key plus the plain English caption, so a translation can replace
                ' the text without code changes.
                myLabel = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.AcademicYearNo property</summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' Comparing an Integer with Nothing compares with 0, so in Edit mode a
                        ' year number of 0, which also results from a missing lookup, hides the
                        ' field.
                        Return (AcademicYear_AcademicYearNo <> Nothing)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.DefaultFirstSession</summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            ' Design-mode sample date, returned before any lookup access, mirroring the
            ' design-mode shortcut of the other value getters.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' A non-nullable Date cannot hold null, so a missing lookup yields Date.MinValue
            ' instead of an empty value.
            If lk Is Nothing Then Return Nothing
            Return lk.DefaultFirstSession
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYear.DefaultFirstSession property</summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim myLabel As String = ""
            ' Formatted pattern for non-nullable dates: an override from UserGetFormattedValue is
            ' used as-is when the hook returns True; otherwise the date is formatted here.
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", myLabel) = False Then
                ' The dd-MMM-yy pattern gives a two-digit day, the UI culture's abbreviated month
                ' name and a two-digit year. Because a missing lookup gives Date.MinValue, an
                ' English UI culture would show 01-Jan-01 rather than an empty string.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.DefaultFirstSession property</summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.DefaultFirstSession property</summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' Date compared with Nothing is compared with Date.MinValue, so in Edit
                        ' mode the field is hidden exactly when the lookup is missing or the
                        ' stored date is that minimum.
                        Return (AcademicYear_DefaultFirstSession <> Nothing)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.DefaultSessions</summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            ' A Byte property, so the design-mode sample is the number 1.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' For a Byte, Nothing becomes 0, the same as a stored count of zero.
            If lk Is Nothing Then Return Nothing
            Return lk.DefaultSessions
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.DefaultSessions property</summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.DefaultSessions property</summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the description and number fields, the session count has no emptiness
                    ' check: both branches give True, so it is always shown unless the hook hides
                    ' it.
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.OpenSchedule</summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            ' Design mode returns False, which is also what a missing lookup produces.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' For a Boolean, Nothing becomes False, so a missing lookup reads the same as a
            ' schedule that is not open.
            If lk Is Nothing Then Return Nothing
            Return lk.OpenSchedule
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.OpenSchedule property</summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.OpenSchedule property</summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A False flag is still a meaningful value, and both branches give True, so
                    ' the field shows in every mode unless the hook hides it.
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.OpenProgression</summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' As with OpenSchedule, a missing lookup and a closed state both read as False here.
            If lk Is Nothing Then Return Nothing
            Return lk.OpenProgression
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.OpenProgression property</summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.OpenProgression property</summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same always-shown rule as OpenSchedule applies, with only the hook able
                    ' to hide this field.
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.OpenOrganisationInvoicing</summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            ' This value is a nullable Date, so unlike the non-nullable dates above it can carry
            ' "no value" separately from any real date.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' Here Nothing converts to an empty Date?, whose HasValue is False, rather than to
            ' Date.MinValue.
            If lk Is Nothing Then Return Nothing
            ' The lookup's member is passed through, so an unset date there stays empty here as
            ' well.
            Return lk.OpenOrganisationInvoicing
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYear.OpenOrganisationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim myLabel As String = ""
            ' Formatted pattern for nullable dates: the hook override comes first, then an
            ' empty-value check, then formatting.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", myLabel) = False Then
                ' With no date, myLabel is returned as it stands after the hook call, normally the
                ' empty string it was initialised with, so callers get "" instead of a formatted
                ' Date.MinValue.
                If AcademicYear_OpenOrganisationInvoicing.HasValue = False Then Return myLabel
                ' This reads the property a second time, which re-resolves the lookup.
                ' String.Format receives the boxed nullable, which boxes to its Date, so the
                ' dd-MMM-yy pattern applies as for plain dates.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.OpenOrganisationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.OpenOrganisationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' For nullable dates, the Edit-mode rule checks HasValue, so the field is
                        ' hidden when the lookup is missing or the date is unset.
                        Return (AcademicYear_OpenOrganisationInvoicing.HasValue = True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.OpenIndividualInvoicing</summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            ' Design mode returns the same sample date as the other date getters.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' A missing lookup yields an empty Date?, which the Formatted and Visible getters
            ' below treat as "no date".
            If lk Is Nothing Then Return Nothing
            Return lk.OpenIndividualInvoicing
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYear.OpenIndividualInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim myLabel As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", myLabel) = False Then
                ' The early return keeps an unset date from reaching String.Format, where an empty
                ' nullable would format to an empty string anyway but skip the culture-specific
                ' pattern.
                If AcademicYear_OpenIndividualInvoicing.HasValue = False Then Return myLabel
                ' The UI culture, not the formatting culture, supplies the month abbreviation, so
                ' the text follows the user's interface language.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.OpenIndividualInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.OpenIndividualInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' In Edit mode the field is hidden whenever this date has no value.
                        Return (AcademicYear_OpenIndividualInvoicing.HasValue = True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.OpenOrganisationApplicationInvoicing</summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            ' Follows the nullable-date value pattern: sample date in design mode, empty Date?
            ' without a lookup, otherwise the lookup's value.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.OpenOrganisationApplicationInvoicing
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYear.OpenOrganisationApplicationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim myLabel As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", myLabel) = False Then
                ' An unset date returns the still-empty myLabel instead of formatting.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue = False Then Return myLabel
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.OpenOrganisationApplicationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.OpenOrganisationApplicationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' The HasValue test hides the field in Edit mode when no date is stored or
                        ' no academic year lookup is present.
                        Return (AcademicYear_OpenOrganisationApplicationInvoicing.HasValue = True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYear.OpenIndividualApplicationInvoicing</summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            ' Same nullable-date value pattern as the other invoicing dates in this group.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            If lk Is Nothing Then Return Nothing
            Return lk.OpenIndividualApplicationInvoicing
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYear.OpenIndividualApplicationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim myLabel As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", myLabel) = False Then
                ' The HasValue check must stay before the format call, or the result for an unset
                ' date would no longer be guaranteed to come from myLabel.
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue = False Then Return myLabel
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.OpenIndividualApplicationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.OpenIndividualApplicationInvoicing property</summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' In Edit mode the field is hidden while the date has no value.
                        Return (AcademicYear_OpenIndividualApplicationInvoicing.HasValue = True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYear.Archive property</summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            ' Caption only. The key and English caption passed to XperiosLanguage are both
            ' "Archive".
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYear.Archive property</summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' Both branches give True, so outside the hook's control this field is
                        ' never hidden.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.AcademicYearTermDsc</summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            ' Design-mode sample text, returned before the term lookup is touched.
            If Bootstrapper.IsDesignMode = True Then Return "(AcademicYearTermDsc Value)"
            ' This group reads the term lookup, not the academic year lookup used by the
            ' properties above.
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' For a String, Nothing is a null reference. The Visible getter below still treats it
            ' as empty through VB's string comparison.
            If lk Is Nothing Then Return Nothing
            Return lk.AcademicYearTermDsc
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.AcademicYearTermDsc property</summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYearTerm.AcademicYearTermDsc property</summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' A null or empty term description hides the field in Edit mode, because
                        ' VB's <> "" comparison counts Nothing as "".
                        Return (AcademicYearTerm_AcademicYearTermDsc <> "")
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.AcademicYear</summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            ' Design mode returns a fixed parsed placeholder instead of consulting the term
            ' lookup.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' For a Guid, Nothing converts to the type's default value, and the Visible getter
            ' below does not test it.
            If lk Is Nothing Then Return Nothing
            Return lk.AcademicYear
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.AcademicYear property</summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_AcademicYear", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYearTerm.AcademicYear property</summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' Both branches give True, so this field has no emptiness rule and only
                        ' the hook can hide it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.TermNo</summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            ' Byte-typed, so the design-mode sample is the number 1.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' For a Byte, Nothing becomes 0, indistinguishable from a stored term number of 0.
            If lk Is Nothing Then Return Nothing
            Return lk.TermNo
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.TermNo property</summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_TermNo", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYearTerm.TermNo property</summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' The term number is always shown unless the hook hides it, even when it
                        ' is 0.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.FromDate</summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As Date
        Get
            ' Non-nullable date, so the design-mode sample is returned as a plain Date.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' A missing term lookup gives Date.MinValue, which the Visible getter below detects by
            ' comparing with Nothing.
            If lk Is Nothing Then Return Nothing
            Return lk.FromDate
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYearTerm.FromDate property</summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim myLabel As String = ""
            ' Non-nullable dates have no HasValue check, so without an override the date is always
            ' formatted.
            If UserGetFormattedValue("AcademicYearTerm_FromDate", myLabel) = False Then
                ' When the term lookup is missing, this formats Date.MinValue instead of returning
                ' an empty string.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.FromDate property</summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_FromDate", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYearTerm.FromDate property</summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' In Edit mode the field is hidden when the date equals Date.MinValue,
                        ' which covers both a missing lookup and a stored minimum date.
                        Return (AcademicYearTerm_FromDate <> Nothing)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.ToDate</summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As Date
        Get
            ' Same non-nullable date pattern as FromDate, read from the term lookup.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' Without a term lookup this returns Date.MinValue.
            If lk Is Nothing Then Return Nothing
            Return lk.ToDate
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYearTerm.ToDate property</summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim myLabel As String = ""
            If UserGetFormattedValue("AcademicYearTerm_ToDate", myLabel) = False Then
                ' A missing lookup produces the formatted minimum date, not an empty string.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.ToDate property</summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_ToDate", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYearTerm.ToDate property</summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' The same Date.MinValue test as FromDate decides Edit-mode visibility.
                        Return (AcademicYearTerm_ToDate <> Nothing)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.BreakFromDate</summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As Date?
        Get
            ' This break date is nullable, so unlike FromDate and ToDate it can report "no date"
            ' directly.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' A missing lookup yields an empty Date?, not Date.MinValue.
            If lk Is Nothing Then Return Nothing
            Return lk.BreakFromDate
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYearTerm.BreakFromDate property</summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim myLabel As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate", myLabel) = False Then
                ' An unset break date returns the empty myLabel, so no date text is shown.
                If AcademicYearTerm_BreakFromDate.HasValue = False Then Return myLabel
                ' The second read of the property re-resolves the term lookup before formatting
                ' with the UI culture's month names.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.BreakFromDate property</summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Visibility for the DLJournal.AcademicYearTerm.BreakFromDate property</summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.Edit Then
                        ' In Edit mode the field is hidden when no break start date is stored or
                        ' no term lookup is present.
                        Return (AcademicYearTerm_BreakFromDate.HasValue = True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>Value for tblAcademicYearTerm.BreakToDate</summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As Date?
        Get
            ' Same nullable design-mode sample as BreakFromDate.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim lk As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            If lk Is Nothing Then Return Nothing
            ' Passes through the lookup's nullable value, so an unset date stays empty.
            Return lk.BreakToDate
        End Get
    End Property

    ''' <summary>Formatted for the DLJournal.AcademicYearTerm.BreakToDate property</summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim myLabel As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate", myLabel) = False Then
                ' An empty break end date returns the still-empty myLabel.
                If AcademicYearTerm_BreakToDate.HasValue = False Then Return myLabel
                ' The dd-MMM-yy pattern is used here as in every other formatted date, so changing
                ' the date display means editing each occurrence.
                myLabel = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>Label for the DLJournal.AcademicYearTerm.BreakToDate property</summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate", myLabel) = False Then
                ' The key is "BreakToDate" and the English caption is "Break To Date", following
                ' the same key-plus-caption convention as the other labels.
                myLabel = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return myLabel
        End Get
    End Property

#End Region


End Class
