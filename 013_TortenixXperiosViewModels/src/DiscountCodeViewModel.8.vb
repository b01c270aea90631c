' Exposes, for data binding, the columns of the exam session and service type records that a
' discount code refers to. Each column is a read-only property, computed on every read from the
' looked-up record ExamSession_ExamSessionLK or ServiceType_ServiceTypeLK. Most columns come as a
' group: the value itself, a _Label caption, a _Visible flag and, for the cost and the category, a
' _Formatted string. Labels, visibility and formatting first ask the class's user hooks
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in
' rules only when the hook declines. Nothing is cached, so each result follows whatever the lookup
' records and ViewMode hold at the moment of the read, and in design mode the value getters return
' fixed literals without touching the lookups.
Imports System.Windows.Input
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DiscountCodeModel
Imports SkiaSharp

Partial Public Class DiscountCodeViewModel

    'tblExamSession' table field properties:

    Public ReadOnly Property ExamSession_CloseDate_Visible() As Boolean
        Get
            ' The user visibility hook is keyed by the prefixed property name and has the first
            ' word: Hide and Show are final, and only Notspecified reaches the built-in rule. If
            ' the hook returns a value outside these three cases, no branch runs and the getter
            ' ends without Return, which in Visual Basic yields False. Every _Visible property in
            ' this file has this shape.
            Select Case Me.UserCodeCheckVisibility("ExamSession_CloseDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' ExamSession_CloseDate is compared with Nothing, which in Visual Basic means
                    ' the default value of its type, so a close date equal to that default counts
                    ' as not provided. Outside the DetailPopup mode the field shows whatever its
                    ' value.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ExamSession_CloseDate = Nothing) Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name the tblExamSession column this property reads. The getter passes
    ''' that column of the looked-up exam session straight through, without conversion or
    ''' validation.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject() As Boolean
        Get
            ' Design mode is tested before the lookup is touched, so the designer gets False
            ' without any exam session record being needed.
            If Bootstrapper.IsDesignMode Then Return False
            ' The ?. operator yields Nothing instead of dereferencing when
            ' ExamSession_ExamSessionLK is Nothing. Every value getter below reads its lookup
            ' record the same way.
            Return Me.ExamSession_ExamSessionLK?.RequestSubject
        End Get
    End Property
    ''' <summary>
    ''' Resolves the caption in two steps. Every _Label property in this file repeats this pattern
    ''' with its own keys.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestSubject_Label() As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc gets the first chance. When it returns True, the label it placed in
            ' strLabel is used as is, and the language table is not consulted.
            If Not Me.UserGetLabelDsc("ExamSession_RequestSubject", strLabel) Then
                ' Otherwise the caption comes from XperiosLanguage under the bare column key
                ' "RequestSubject", with "Request Subject" passed as the default text. Every
                ' property for a column of that name shares this one language entry, while the
                ' user hook above can still override a single prefixed property.
                strLabel = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the request-subject flag is shown.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestSubject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Unlike the close date and the text columns, this branch never looks at the
                ' value, so a False flag is still displayed.
                Case CheckVisibilityEnum.Notspecified
                    ' The only branch is Case Else, so every view mode, DetailPopup included,
                    ' shows the field when the hook leaves it unspecified.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The RequestGrade group has the same value, label and visibility shape as RequestSubject;
    ''' only the column name and the keys differ.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.RequestGrade
        End Get
    End Property
    ''' <summary>
    ''' The hook key "ExamSession_RequestGrade" carries the table prefix, but the language key
    ''' "RequestGrade" does not.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestGrade_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestGrade", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Because every view mode falls into Case Else, this flag is hidden only when the user hook
    ''' returns Hide.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the RequestTimeSlot flag from the looked-up exam session, with False in design mode.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.RequestTimeSlot
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTimeSlot_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestTimeSlot", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' The field shows in every view mode unless the hook says Hide; a False value does not hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the RequestUnavailableDates flag, with the same design-mode and lookup handling as the
    ''' other flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.RequestUnavailableDates
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestUnavailableDates", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' No emptiness test here, so the flag stays visible on the detail pop-up even when it is
    ''' False.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the RequestTeacherPermission flag. Its companion text column RequestTeacherText
    ''' follows further down and has its own independent visibility rule.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.RequestTeacherPermission
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestTeacherPermission", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' The visibility of this flag does not depend on RequestTeacherText or on any other column;
    ''' only the hook and the view mode are consulted.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the RequestPrerequisite flag. PrerequisiteQuestion and RequestPrerequisiteDate are
    ''' separate properties, and none of them reads this flag.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.RequestPrerequisite
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisite_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestPrerequisite", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' The flag is visible in every view mode unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1000 on the attribute records the column's length limit; the getter itself
    ''' neither truncates nor checks the length.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion() As String
        Get
            ' In design mode a fixed text naming the column is returned, so the designer never
            ' sees Nothing from this property.
            If Bootstrapper.IsDesignMode Then Return "(PrerequisiteQuestion Value)"
            ' Outside design mode this yields Nothing when no exam session is looked up. The
            ' visibility rule below treats that the same as an empty question.
            Return Me.ExamSession_ExamSessionLK?.PrerequisiteQuestion
        End Get
    End Property
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_PrerequisiteQuestion", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the flag columns, this text column takes its value into account on the detail pop-up.
    ''' </summary>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visual Basic's = treats a Nothing string as equal to "", so the question is
                    ' hidden both when it is empty and when no exam session is looked up. Example:
                    ' in DetailPopup, "" gives False and "Have you passed level 1?" gives True. A
                    ' question made only of spaces is not equal to "" and still shows.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ExamSession_PrerequisiteQuestion = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the RequestPrerequisiteDate flag, which is a Boolean and not a date, so no empty-date
    ''' rule applies to it.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.RequestPrerequisiteDate
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible in all view modes unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the ImageExists flag from the exam session as stored. The getter does not check for an
    ''' image itself.
    ''' </summary>
    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.ImageExists
        End Get
    End Property
    Public ReadOnly Property ExamSession_ImageExists_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_ImageExists", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' A False ImageExists is still displayed; only the hook can hide this flag.
    ''' </summary>
    Public ReadOnly Property ExamSession_ImageExists_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ImageExists")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags come back as one string of up to 4000 characters, as the attribute states. The getter
    ''' does not split or parse them.
    ''' </summary>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSession_Tags() As String
        Get
            ' The design-mode literal is non-empty, so in the designer the detail pop-up rule
            ' below would keep the field visible.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return Me.ExamSession_ExamSessionLK?.Tags
        End Get
    End Property
    Public ReadOnly Property ExamSession_Tags_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_Tags", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Tags", "Tags") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Follows the same empty-text rule as PrerequisiteQuestion.
    ''' </summary>
    Public ReadOnly Property ExamSession_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_Tags")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A missing lookup and an empty tag string both compare equal to "" here, so
                    ' either one hides the tags on the detail pop-up.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ExamSession_Tags = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the teacher request text, limited by the attribute to 1000 characters.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_RequestTeacherText() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestTeacherText Value)"
            Return Me.ExamSession_ExamSessionLK?.RequestTeacherText
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherText_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_RequestTeacherText", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on this text, not on the RequestTeacherPermission flag.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_RequestTeacherText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' On the detail pop-up the text is hidden when it is Nothing or "". In any
                    ' other view mode it shows even when empty.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ExamSession_RequestTeacherText = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the CertificateOffered flag. CertificateCost below is read and shown independently of
    ''' it.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public ReadOnly Property ExamSession_CertificateOffered() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ExamSession_ExamSessionLK?.CertificateOffered
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateOffered_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_CertificateOffered", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode unless the hook returns Hide; a False offer is still displayed.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_CertificateOffered")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The cost comes through as a Decimal, and the _Formatted property is what renders it as
    ''' money.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public ReadOnly Property ExamSession_CertificateCost() As Decimal
        Get
            ' The design-mode value 1 is nonzero, so the detail pop-up rule below would not treat
            ' it as missing.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ExamSession_ExamSessionLK?.CertificateCost
        End Get
    End Property
    ''' <summary>
    ''' Produces the display text for the cost, separately from the raw Decimal used for binding and
    ''' comparison.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Formatted() As String
        Get
            Dim strFormatted As String = ""
            ' UserGetFormattedValue supplies the text when it returns True; the built-in currency
            ' format is used only otherwise.
            If Not Me.UserGetFormattedValue("ExamSession_CertificateCost", strFormatted) Then

                ' The "c" format specifier uses the current culture's currency symbol and decimal
                ' places. For example, 12.5 under en-US gives "$12.50", and 0 gives "$0.00".
                strFormatted = String.Format("{0:c}", ExamSession_CertificateCost)

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateCost_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_CertificateCost", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' This rule tests the raw Decimal, not the formatted text.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_CertificateCost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' For a Decimal, = Nothing is the same as = 0. A cost of 0 is therefore hidden
                    ' on the detail pop-up, while 12.50 shows; in other view modes a zero cost is
                    ' shown.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ExamSession_CertificateCost = Nothing) Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Archive column has only a caption and a visibility flag here; no value getter appears
    ''' beside them.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ExamSession_Archive", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    'tblServiceType' table field properties:

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc() As String
        Get
            ' From here on, the properties read the looked-up service type
            ' ServiceType_ServiceTypeLK instead of the exam session. The design-mode test still
            ' comes before any lookup access.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' Yields Nothing when no service type is looked up, independently of whether an exam
            ' session is.
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' The hook key uses the ServiceType_ prefix, so hook overrides for exam session and service
    ''' type columns never collide.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the exam session text columns, an empty description and a missing
                    ' service type both hide the field on the detail pop-up.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ServiceType_ServiceTypeDsc = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the service type title, limited by the attribute to 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeTitle", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Uses the same detail pop-up emptiness rule as the description.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ServiceType_ServiceTypeTitle = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the subtitle, which is independent of the title; a subtitle can show while the title
    ''' is hidden.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden on the detail pop-up only when the subtitle itself is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ServiceType_ServiceTypeSubTitle = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category is stored as a Byte, and _Formatted maps it to enum text.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
        Get
            ' In design mode the getter returns category 1 without the lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeCategory
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored category number into the text of the matching ServiceTypeCategoryEnum
    ''' entry.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted() As String
        Get
            Dim strFormatted As String = ""
            ' A formatted value from the user hook replaces the enum lookup entirely.
            If Not Me.UserGetFormattedValue("ServiceType_ServiceTypeCategory", strFormatted) Then

                ' Sorts the list CoreFunctions.GetEnumList gives for ServiceTypeCategoryEnum by
                ' Value, keeps entries whose Key, converted with CInt, equals the stored byte, and
                ' returns the first match's Value. Example: category 2 gives the text of the entry
                ' whose key converts to 2. The sort only decides which entry wins when more than
                ' one key matches.
                strFormatted = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = ServiceType_ServiceTypeCategory).FirstOrDefault.Value

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeCategory", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' There is no emptiness test, so a category of 0 still shows; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the long description, limited by the attribute to 10000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeFullDsc Value)"
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full") 'Global
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Uses the same detail pop-up rule as the shorter text columns.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Whitespace-only text is not equal to "", so it keeps the field visible on
                    ' the detail pop-up.
                    If (Me.ViewMode = RecordEditMode.DetailPopup) AndAlso (ServiceType_ServiceTypeFullDsc = "") Then
                        Return False 'Hide the field on the detail pop-up if it was not provided, when also not explicitly requested to be shown
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is exposed only as a value: it has no label, visibility or formatted companion in
    ''' this file.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode() As Guid
        Get
            ' In design mode a fixed Guid literal is parsed and returned without reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the ledger code Guid from the looked-up service type in the same
            ' null-conditional way as the other value getters.
            Return Me.ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property


End Class
