Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Properties"
    ''' <summary>
    ''' Visibility of the subsidy-type flag, decided only by user code and the default rule, with no
    ''' view-mode test.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                ' The default rule shows this field without regard to view mode or value.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    Return True

                ' Any result other than the three known cases hides the field.
                Case Else
                    Return False

            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue() As Single
        Get
            ' On the design surface a fixed sample is returned, so no subsidy lookup is read.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The value comes from the linked subsidy record. It is read fresh on every access and
            ' is not stored here.
            Return Subsidy_SubsidyLK?.SubsidyValue
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted() As String
        Get
            'Check if user code formats output, otherwise apply traditional formatting
            Dim result As String = ""
            ' A formatter in user code takes precedence. The built-in format applies only when it
            ' reports that it did not handle the value.
            If Not UserGetFormattedValue("Subsidy_SubsidyValue", result) Then
                ' The format has no culture argument, so the current culture's number rules apply
                ' with no fixed decimal places. For example, 12.5 shows as "12.5" or "12,5"
                ' depending on the culture.
                result = String.Format("{0}", Subsidy_SubsidyValue)
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            ' The user-code override is keyed by the full property name, while the translation is
            ' looked up by the bare column name. A translation can therefore be shared, while an
            ' override targets only this screen's field.
            If Not UserGetLabelDsc("Subsidy_SubsidyValue", result) Then
                ' The second argument is the fallback text used when no translation exists for the
                ' key.
                result = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' User code may force the field on or off. Only the CheckVisibilityUser result falls through
    ''' to the mode and value rules below.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a subsidy value of exactly 0 is hidden. Edit and Report
                        ' modes always show it under the default rule.
                        If Subsidy_SubsidyValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result outside the three known cases hides the field. Add a case here if the
                ' enum gains a member that should show it.
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.SubsidyCoversTuition
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversTuition", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode, whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.SubsidyCoversHire
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversHire", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample year is 1, matching the numeric samples used elsewhere in
                ' this class.
                Return 1
            End If

            Return Subsidy_SubsidyLK?.FromSchoolYear
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_FromSchoolYear", result) Then
                result = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return Subsidy_SubsidyLK?.ToSchoolYear
        End Get
    End Property
    Public ReadOnly Property Subsidy_ToSchoolYear_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_ToSchoolYear", result) Then
                result = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_ToSchoolYear_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.LimitToOne
        End Get
    End Property
    Public ReadOnly Property Subsidy_LimitToOne_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_LimitToOne", result) Then
                result = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_LimitToOne_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.OfferApplicants
        End Get
    End Property
    Public ReadOnly Property Subsidy_OfferApplicants_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_OfferApplicants", result) Then
                result = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_OfferApplicants_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Subsidy_Archive_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("Subsidy_Archive", result) Then
                ' The translation key and the fallback text are the same word, so an untranslated
                ' label reads "Archive".
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Subsidy_Archive_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("Subsidy_Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Both branches return True, so under the default rule this field shows in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.Report OrElse
                            ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Resolves the teacher entry for TeacherID, caching the match in m_TeacherID_TeacherLK between
    ''' reads.
    ''' </summary>
    Public Property TeacherID_TeacherLK() As LKTeacherViewModel
        Get
            'Get the linking property
            If TeacherID Is Nothing Then
                ' No TeacherID means no teacher, so neither the parent nor the lists are
                ' consulted.
                Return Nothing
            Else
                ' When the owning collection belongs to a TeacherViewModel, that parent's own
                ' teacher entry is returned directly. TeacherID is not compared and no list is
                ' searched. The test uses exact type identity, so a class derived from
                ' TeacherViewModel does not take this path.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                    ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(TeacherViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, TeacherViewModel).LKTeacherViewModel

                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TeacherLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    'If not present or not matching then try to get the linking object
                    If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then

                        ' A collection's shared TeacherLK list takes precedence over this object's
                        ' own list. The object's own list is used only when it stands alone.
                        If ParentCollection IsNot Nothing Then
                            For Each loopLKViewModel As LKTeacherViewModel In ParentCollection.TeacherLK
                                ' The first entry with a matching ID wins. Later duplicates are
                                ' ignored.
                                If loopLKViewModel.ID = TeacherID Then
                                    m_TeacherID_TeacherLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            For Each loopLKViewModel As LKTeacherViewModel In TeacherLK
                                If loopLKViewModel.ID = TeacherID Then
                                    m_TeacherID_TeacherLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        End If

                    End If

                    ' This may return Nothing when no entry in the searched list carries
                    ' TeacherID.
                    Return m_TeacherID_TeacherLK
                End If

            End If
        End Get
        Set(ByVal value As LKTeacherViewModel)
            ' Assigning Nothing clears only the cache and leaves TeacherID unchanged, so the next
            ' read looks the teacher up again by TeacherID.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing Then
                ' The record is marked modified only when the ID actually changes. The Is Nothing
                ' test makes sure an unset TeacherID is always filled in from the new entry.
                If TeacherID <> m_TeacherID_TeacherLK.ID OrElse TeacherID Is Nothing Then
                    TeacherID = m_TeacherID_TeacherLK.ID
                    ' While attached, the change is flagged on the owning collection instead of on
                    ' this object. This relies on ParentCollection being set whenever Attached is
                    ' true.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_DisplayName() As String
        Get
            ' The placeholder keeps the designer from resolving a teacher lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' Nothing when no teacher resolves, which the teacher detail properties below also
            ' rely on.
            Return TeacherID_TeacherLK?.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties the field to its source column and caps editor input at 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Return TeacherID_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            ' The override uses the prefixed name "TeacherID_LastName", while the translation key
            ' is just "LastName".
            If Not UserGetLabelDsc("TeacherID_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' The same layered rule as the subsidy fields, applied to the teacher's last name.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' teacher and a blank last name are both hidden in Browse mode.
                        If TeacherID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return TeacherID_TeacherLK?.DateStarted
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Formatted() As String
        Get
            'Check if user code formats output, otherwise apply traditional formatting
            Dim result As String = ""
            ' A formatter in user code takes precedence. The built-in date format is used only
            ' when it declines.
            If Not UserGetFormattedValue("TeacherID_DateStarted", result) Then
                If TeacherID_DateStarted IsNot Nothing Then
                    ' The "dd-MMM-yy" pattern gives a two-digit day, the month abbreviation of the
                    ' current UI culture and a two-digit year, so the text changes with the UI
                    ' language. An empty date leaves the result as "".
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
                End If
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DateStarted", result) Then
                result = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An empty start date hides the field only in Browse mode. Other modes
                        ' show the empty field.
                        If TeacherID_DateStarted Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return TeacherID_TeacherLK?.DateFinished
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Formatted() As String
        Get
            'Check if user code formats output, otherwise apply traditional formatting
            Dim result As String = ""
            ' A formatter in user code takes precedence. The built-in date format is used only
            ' when it declines.
            If Not UserGetFormattedValue("TeacherID_DateFinished", result) Then
                If TeacherID_DateFinished IsNot Nothing Then
                    ' The month abbreviation follows the current UI culture. An empty finish date
                    ' yields "" instead of a formatted value.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
                End If
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DateFinished", result) Then
                result = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An empty finish date hides the field only in Browse mode. Other modes
                        ' still show it so it can be seen or entered.
                        If TeacherID_DateFinished Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The editor caps input at 20 characters to match the source column.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PayReference Value)"
            End If

            Return TeacherID_TeacherLK?.PayReference
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_PayReference", result) Then
                result = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing teacher or a blank pay reference both compare equal to "", so
                        ' either hides the field in Browse mode.
                        If TeacherID_PayReference = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return TeacherID_TeacherLK?.QualifiedTeacher
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", result) Then
                result = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    ' Unlike the text and date fields, this flag is not hidden in Browse mode.
                    ' Both branches return True in every view mode.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit OrElse ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Report Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The editor caps input at 12 characters to match the source column.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DfEENo Value)"
            End If

            Return TeacherID_TeacherLK?.DfEENo
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DfEENo", result) Then
                ' The fallback text is applied as written when no translation exists for "DfEENo".
                result = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Visible() As Boolean
        Get
            'Check for user visibility modifications first
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityUser
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing teacher and a blank value are treated alike here, and both
                        ' hide the field in Browse mode.
                        If TeacherID_DfEENo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The editor caps input at 30 characters to match the source column.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TravelBase Value)"
            End If

            Return TeacherID_TeacherLK?.TravelBase
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label() As String
        Get
            'Apply default translation for this value's description
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_TravelBase", result) Then
                result = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If

            Return result
        End Get
    End Property

#End Region

#Region " Primary Methods "

#End Region

End Class
