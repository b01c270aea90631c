' Surfaces columns of two related lookup records, the exam session held in
' ExamSession_ExamSessionLK and the group held in GroupID_GroupLK, as read-only bindable
' properties of ActivityPlanViewModel. Most columns get a set of three properties. A value getter
' tagged with VSEditor short-circuits in design mode and when its lookup is not loaded. A label
' getter prefers a user-defined caption over a localized default. A visibility getter is driven by
' UserCodeCheckVisibility, with ViewMode as the fallback. Nothing is cached, so every read goes
' back to the lookup object, and some visibility getters read their own value getter and therefore
' depend on the lookup being loaded when the view evaluates them.
#Region " Imports "

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Clients.Processes
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataLink
Imports Tortenix.Xperios.ViewModels.Automation
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.ViewModels.Automation.Processes

#End Region

'NOTE: The models on this portion of the partial class are not based on concept of 1 table per 1 model
Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' Labels are resolved in two steps. UserGetLabelDsc is asked first with the prefixed key. Only
    ''' when it returns False is the text taken from XperiosLanguage, using the bare column key with
    ''' the English caption as the fallback. Every _Label property below follows this order, so a
    ''' user caption takes precedence over the translation.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
        Get
            ' Starts empty so the variable is assigned before it is passed to UserGetLabelDsc;
            ' when that call returns True, whatever label holds afterwards is returned as the
            ' caption.
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTimeSlot", label) Then
                label = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility is final, and Notspecified defers to
    ''' the form's ViewMode. For this field both ViewMode branches return True, so an unspecified
    ''' rule makes it visible in Search and non-Search modes alike.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum result other than the three handled values hides the
                ' field, so an unhandled enum member resolves to hidden.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditor links the property to column RequestUnavailableDates of tblExamSession; the
    ''' property has no setter, so here the value is only read from the exam session lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates As Boolean
        Get
            ' Design mode is checked before the lookup so the designer never dereferences
            ' ExamSession_ExamSessionLK; in a Boolean property, Return Nothing yields False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' An unloaded exam session lookup also gives False, which the view cannot tell apart
            ' from a stored False.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.RequestUnavailableDates
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the translation keyed RequestUnavailableDates only when no user caption exists
    ''' under ExamSession_RequestUnavailableDates.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestUnavailableDates", label) Then
                label = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The ViewMode test under Notspecified returns True on both branches, so ViewMode has no
    ''' effect on this field and only a user rule can hide it.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read path as RequestUnavailableDates: design mode and a missing lookup both surface as
    ''' False, and otherwise the lookup's RequestTeacherPermission flag is returned as is.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.RequestTeacherPermission
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherPermission", label) Then
                label = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Unspecified visibility resolves to True in every ViewMode, so only a Hide rule or an
    ''' unhandled enum value conceals this field.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and an absent exam session lookup both return False before RequestPrerequisite
    ''' is read.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.RequestPrerequisite
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
        Get
            Dim label As String = ""
            ' The caption override key keeps the ExamSession_ prefix, while the translation key
            ' drops it.
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisite", label) Then
                label = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1000 is declared on the VSEditor attribute for this column. Unlike the Boolean
    ''' getters, design mode returns readable placeholder text, and a missing lookup returns Nothing
    ''' rather than an empty string.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PrerequisiteQuestion Value)"
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.PrerequisiteQuestion
        End Get
    End Property
    ''' <summary>
    ''' Label resolution never touches the lookup, so the caption is available even when
    ''' ExamSession_ExamSessionLK is Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_PrerequisiteQuestion", label) Then
                label = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Unlike the flag fields, an unspecified rule here depends on content. Outside Modify mode the
    ''' field is always shown; in Modify mode it is hidden when the question is empty.
    ''' </summary>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Modify Then Return True
                    ' VB treats Nothing as equal to "" in this comparison, so when the exam
                    ' session lookup is not loaded the getter returns Nothing and the field is
                    ' hidden as well. Example: ViewMode Modify with the lookup Nothing gives
                    ' False, while the same lookup in Search mode gives True.
                    If ExamSession_PrerequisiteQuestion = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another exam session flag read with the same guards; it is False in design mode or when
    ''' there is no lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.RequestPrerequisiteDate
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", label) Then
                label = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ImageExists is read from the lookup and not computed here; with no lookup it reports False.
    ''' </summary>
    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.ImageExists
        End Get
    End Property
    Public ReadOnly Property ExamSession_ImageExists_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_ImageExists", label) Then
                label = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ExamSession_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ImageExists")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags carries MaxLength:=4000 on its VSEditor attribute, the largest limit among these
    ''' columns, and design mode returns placeholder text instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSession_Tags As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.Tags
        End Get
    End Property
    Public ReadOnly Property ExamSession_Tags_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_Tags", label) Then
                label = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ExamSession_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Tags")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Modify Then Return True
                    ' Nothing and an empty string both pass this equality test, so in Modify mode
                    ' an unloaded lookup hides the tags field just as empty tags do.
                    If ExamSession_Tags = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column with MaxLength:=1000; it returns Nothing when the exam session lookup is
    ''' absent.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_RequestTeacherText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(RequestTeacherText Value)"
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.RequestTeacherText
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherText_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherText", label) Then
                label = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only Modify mode consults the value; Search and every other mode show the
                    ' field even when the text is empty.
                    If ViewMode <> FormViewMode.Modify Then Return True
                    If ExamSession_RequestTeacherText = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag read with the same guards as the other Boolean columns, so a missing lookup reports
    ''' that no certificate is offered.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public ReadOnly Property ExamSession_CertificateOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.CertificateOffered
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateOffered_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_CertificateOffered", label) Then
                label = XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Visible in every ViewMode unless a user rule says Hide; the flag's value is not consulted.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CertificateOffered")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal column. Design mode returns 1, and Return Nothing in a Decimal property yields 0, so
    ''' an absent lookup reads as zero cost.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public ReadOnly Property ExamSession_CertificateCost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.CertificateCost
        End Get
    End Property
    ''' <summary>
    ''' The display string comes from UserGetFormattedValue when it returns True. Otherwise the cost
    ''' is formatted with the standard currency specifier {0:c} under the current culture; for
    ''' example, 12.5 shows as $12.50 under en-US. Because a missing lookup yields 0, the fallback
    ''' then shows the culture's zero amount.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Formatted As String
        Get
            Dim label As String = ""
            If Not UserGetFormattedValue("ExamSession_CertificateCost", label) Then
                label = String.Format("{0:c}", ExamSession_CertificateCost)
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Caption and formatted value use separate hooks, UserGetLabelDsc and UserGetFormattedValue,
    ''' both keyed by the name ExamSession_CertificateCost.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_CertificateCost", label) Then
                label = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CertificateCost")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden only in Modify mode with a zero cost. Since a missing lookup also
                    ' reads as 0, the field stays hidden in Modify mode until a lookup with a
                    ' nonzero cost is present. Example: Modify with cost 0 gives False, Modify
                    ' with cost 25 gives True, and Search with cost 0 gives True.
                    If ViewMode = FormViewMode.Modify Then
                        If ExamSession_CertificateCost = 0 Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive's caption uses the same override-then-translate order, with Archive serving as both
    ''' the language key and the default text.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession_Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' As with the flag fields, unspecified visibility is True in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First of the group columns, all read from GroupID_GroupLK with the same design-mode and
    ''' missing-lookup guards as the exam session columns; this one declares MaxLength:=100.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(GroupDsc Value)"
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.GroupDsc
        End Get
    End Property
    Public ReadOnly Property GroupID_GroupDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_GroupDsc", label) Then
                ' The translation key is GroupDsc, but the default English caption is just Group.
                label = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GroupDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Modify mode hides an empty description; the equality test also treats
                    ' Nothing as empty, so a missing group lookup hides the field in Modify mode.
                    If ViewMode = FormViewMode.Modify Then
                        If GroupID_GroupDsc = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so Return Nothing yields the default Guid, and an absent
    ''' lookup cannot be told apart from a stored default value. Design mode parses a fixed Guid
    ''' literal on each read instead of touching the lookup.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.ServiceType
        End Get
    End Property
    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_ServiceType", label) Then
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' No value check is made for ServiceType, so an unspecified rule keeps it visible in every
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same non-nullable pattern as ServiceType: a missing group lookup yields the default Guid
    ''' instead of an empty value.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.CentreID
        End Get
    End Property
    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_CentreID", label) Then
                label = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_CentreID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Genre is Guid?, so Return Nothing here produces an empty Nullable, which keeps a missing
    ''' lookup or unset genre distinct from a real value; design mode returns a parsed Guid wrapped
    ''' in the Nullable.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.Genre
        End Get
    End Property
    Public ReadOnly Property GroupID_Genre_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_Genre", label) Then
                label = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_Genre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Genre")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.Modify Then
                        ' Is Nothing is True both when the lookup is absent and when the group has
                        ' no genre, and either case hides the field in Modify mode; other modes
                        ' ignore the value.
                        If GroupID_Genre Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group flag; design mode and a missing group lookup both give False.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.UsePart
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_UsePart", label) Then
                label = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UsePart")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same False defaults as UsePart, read from the group lookup's UseMemberNo.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.UseMemberNo
        End Get
    End Property
    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_UseMemberNo", label) Then
                label = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid like Genre; Nothing here means either no group lookup or no rate on the group.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityRate")>
    Public ReadOnly Property GroupID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.ActivityRate
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Modify mode hides the rate when it is Nothing; other modes show it
                    ' regardless.
                    If ViewMode = FormViewMode.Modify Then
                        If GroupID_ActivityRate Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode follows the Nullable Guid pattern, which lets its visibility getter test Is Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.VATCode
        End Get
    End Property
    Public ReadOnly Property GroupID_VATCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_VATCode", label) Then
                ' The default caption is VATCode with no spacing, identical to the language key.
                label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_VATCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewMode.Modify Then
                        If GroupID_VATCode Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GAEnabled flag read from the group lookup; it is False in design mode or without a lookup.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.GAEnabled
        End Get
    End Property
    Public ReadOnly Property GroupID_GAEnabled_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_GAEnabled", label) Then
                label = XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GAEnabled")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> FormViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TeacherID is Guid?, and a missing lookup returns the same empty Nullable as a group with no
    ''' teacher assigned.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.TeacherID
        End Get
    End Property
    Public ReadOnly Property GroupID_TeacherID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_TeacherID", label) Then
                label = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_TeacherID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In Modify mode an absent teacher hides the field; in every other mode it
                    ' stays visible.
                    If ViewMode = FormViewMode.Modify Then
                        If GroupID_TeacherID Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Department uses the Nullable Guid pattern: design mode returns the parsed placeholder Guid,
    ''' and an absent group lookup returns an empty Nullable.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If GroupID_GroupLK Is Nothing Then Return Nothing
            Return GroupID_GroupLK.Department
        End Get
    End Property
    ''' <summary>
    ''' Caption for Department, resolved in the same user-override-then-translation order as the
    ''' other labels.
    ''' </summary>
    Public ReadOnly Property GroupID_Department_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID_Department", label) Then
                label = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return label
        End Get
    End Property

End Class
