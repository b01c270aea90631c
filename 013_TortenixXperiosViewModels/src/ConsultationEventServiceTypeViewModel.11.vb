' Exposes fields of two linked records, an exam session and a group, as read-only properties on
' ConsultationEventServiceTypeViewModel, each paired with a label and a visibility flag for
' binding. Value getters return fixed placeholders while Bootstrapper.IsDesignMode is set;
' otherwise they read the view model returned by ExamSession_ExamSessionLK or GroupID_GroupLK and
' fall back to Nothing when that is missing. Label getters ask the UserGetLabelDsc hook first and
' only then the language table. Visibility getters ask UserCodeCheckVisibility first and, when it
' has no opinion, use ViewMode; in ModeEnum.None some of them hide a field whose value property
' reads as empty, so they depend on the value getters above them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ConsultationEventServiceTypeViewModel


#Region "Linked Model Accessor Properties"
#Region "LK ExamSession token model"
    ''' <summary>
    ''' In design mode this returns a fixed False so a designer can render the view without a linked
    ''' session. At run time the value comes from the linked exam session view model. Because the
    ''' property is Boolean, Return Nothing on a missing link yields False, so an absent session and
    ''' a session that offers no certificate read the same.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public ReadOnly Property ExamSession_CertificateOffered As Boolean
        Get
            ' The design-mode check comes before any access to the linked model, so the lookup
            ' property is not read while a designer hosts the view.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim linked As LKExamSessionViewModel = ExamSession_ExamSessionLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.CertificateOffered
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user hook is asked first, using the prefixed property name. Only when it returns False
    ''' does the language table supply the text, and there the key is the bare column name
    ''' "CertificateOffered", with "Certificate Offered" as fallback text. An override supplied
    ''' through the hook therefore leaves the language entry untouched.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamSession_CertificateOffered", dsc) Then
                Return XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: an explicit Hide or Show from user code wins. Notspecified falls through
    ''' to the view mode, and any other result hides the field. For this Boolean field both
    ''' view-mode branches return True, so an unspecified result shows the field even when the value
    ''' is False.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateOffered_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSession_CertificateOffered")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    ' In this file ModeEnum.None is the only mode whose branch can hide a field
                    ' for being empty. Here both branches agree, so the mode makes no difference.
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any value from UserCodeCheckVisibility other than the three handled above hides
                ' the field. The same fallback ends every visibility getter below.
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK ExamSession token model"
    ''' <summary>
    ''' Design mode shows a cost of 1 in place of a real amount. A missing link returns Nothing,
    ''' which a Decimal property turns into 0. That is the same value the visibility rule below
    ''' treats as empty, so a missing session hides the cost in ModeEnum.None.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public ReadOnly Property ExamSession_CertificateCost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim linked As LKExamSessionViewModel = ExamSession_ExamSessionLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.CertificateCost
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A formatting hook gets the first chance. When it returns False, the cost is rendered with
    ''' the standard currency format of the current culture. For example, 12.5 becomes "$12.50"
    ''' under en-US and "£12.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ExamSession_CertificateCost", value) Then
                ' With no linked session this formats the Decimal default 0, for example "$0.00",
                ' rather than producing blank text.
                Return String.Format("{0:c}", ExamSession_CertificateCost)
            Else
                Return value
            End If
        End Get
    End Property


    ''' <summary>
    ''' The label for the cost follows the same hook-then-language order. The language key is
    ''' "CertificateCost" and the fallback text is "Certificate Cost".
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamSession_CertificateCost", dsc) Then
                Return XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean field above, this one has a real emptiness test in ModeEnum.None: a cost
    ''' of exactly 0 hides the field, and that includes the 0 a missing link produces. So 0.00 hides
    ''' while 0.01 shows. Every other view mode shows the field regardless of the amount.
    ''' </summary>
    Public ReadOnly Property ExamSession_CertificateCost_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSession_CertificateCost")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            ' The comparison is numeric, so 0, 0.0 and 0.00 all count as empty
                            ' here.
                            If ExamSession_CertificateCost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
    ''' <summary>
    ''' Label text for the exam session's archive field, using the language key "Archive" with the
    ''' same English fallback text.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ExamSession_Archive", dsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' This visibility rule never reads a value. When user code returns Notspecified, both
    ''' view-mode branches show the field.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSession_Archive")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#Region "LK Group token model"
    ''' <summary>
    ''' A string pass-through from the linked group. Design mode returns the placeholder "(GroupDsc
    ''' Value)" so layouts show readable text. A missing group returns Nothing rather than an empty
    ''' string. The getter does not enforce the MaxLength of 100 given in the attribute; it returns
    ''' whatever the linked model holds.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            Else
                ' Each group-backed getter in this file reads GroupID_GroupLK again on every get.
                ' Its result therefore reflects whichever group that property returns at the
                ' moment the binding asks.
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.GroupDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is the column name "GroupDsc", but the fallback text is just "Group".
    ''' </summary>
    Public ReadOnly Property GroupID_GroupDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_GroupDsc", dsc) Then
                Return XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModeEnum.None a blank description hides the field. VB's = operator on strings treats
    ''' Nothing as equal to "", so both a missing group and an empty description hide it. A
    ''' description holding a single space still shows.
    ''' </summary>
    Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_GroupDsc")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_GroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A non-nullable Guid. On a missing group, Return Nothing gives the default Guid rather than a
    ''' null. Through this property alone, an absent group cannot be told apart from a group that
    ''' stores that default.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.ServiceType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the group's service type, with "Service Type" as the language fallback text.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_ServiceType", dsc) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' ServiceType can never be Nothing, so this rule has no emptiness test. With user code silent,
    ''' the field shows in every view mode.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_ServiceType")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' Same shape as ServiceType: a plain Guid, so a missing link yields the Guid default instead
    ''' of Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.CentreID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "CentreID" falls back to the spaced text "Centre ID".
    ''' </summary>
    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_CentreID", dsc) Then
                Return XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' When user code leaves visibility unspecified, both view-mode branches return True, so the
    ''' centre is always shown.
    ''' </summary>
    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_CentreID")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid. Here Return Nothing on a missing group really produces Nothing, and that
    ''' null is what the visibility rule below tests. Design mode returns a parsed Guid, so at
    ''' design time the value is never Nothing and the field is not hidden for emptiness.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.Genre
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the genre, using "Genre" as both the language key and the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupID_Genre_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_Genre", dsc) Then
                Return XperiosLanguage.GetLanguageString("Genre", "Genre")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModeEnum.None the field hides when Genre is Nothing. That happens both when the group is
    ''' missing and when the group's own Genre is unset. Any Guid the group holds makes it show.
    ''' </summary>
    Public ReadOnly Property GroupID_Genre_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_Genre")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_Genre Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A Boolean flag from the group. Both design mode and a missing group read as False, the same
    ''' as a group with the flag switched off.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.UsePart
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "UsePart" falls back to the text "Use Part".
    ''' </summary>
    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_UsePart", dsc) Then
                Return XperiosLanguage.GetLanguageString("UsePart", "Use Part")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' No value test applies here. With user code silent, the flag shows in every mode, whether it
    ''' is True or False.
    ''' </summary>
    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_UsePart")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' Same pattern as UsePart: design mode and a missing link both give False, and a stored True
    ''' passes through unchanged.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.UseMemberNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the member-number flag, with "Use Member No" as fallback text.
    ''' </summary>
    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_UseMemberNo", dsc) Then
                Return XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The flag's visibility depends only on user code. An unspecified result shows it in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's activity rate. A missing group, or a group with no rate,
    ''' returns Nothing, and the hide rule below relies on that null.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityRate")>
    Public ReadOnly Property GroupID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.ActivityRate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "ActivityRate" falls back to "Activity Rate".
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityRate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityRate", dsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ModeEnum.None only when ActivityRate is Nothing. Every other mode shows it even
    ''' when it is null.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_ActivityRate")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's VAT code. A missing group collapses to Nothing, the same as
    ''' a group with no VAT code set.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.VATCode
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both the language key and the fallback text are "VATCode" with no space, so without a
    ''' translation the label shows the raw key.
    ''' </summary>
    Public ReadOnly Property GroupID_VATCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_VATCode", dsc) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' With user code silent, a null VAT code is hidden only in ModeEnum.None. For example, a group
    ''' with no VAT code hides the field there but shows an empty field in any other mode.
    ''' </summary>
    Public ReadOnly Property GroupID_VATCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_VATCode")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_VATCode Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A Boolean flag: design mode and a missing group both read as False.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.GAEnabled
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like the VAT code, the fallback text repeats the key "GAEnabled" unchanged.
    ''' </summary>
    Public ReadOnly Property GroupID_GAEnabled_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_GAEnabled", dsc) Then
                Return XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code says otherwise, because a Boolean has no empty
    ''' state to test.
    ''' </summary>
    Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_GAEnabled")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's teacher. Nothing covers both "no group" and "no teacher
    ''' assigned".
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.TeacherID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "TeacherID" falls back to "Teacher ID".
    ''' </summary>
    Public ReadOnly Property GroupID_TeacherID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_TeacherID", dsc) Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModeEnum.None an unassigned teacher hides the field. Other modes show it so the value can
    ''' be seen or set.
    ''' </summary>
    Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_TeacherID")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's department, passed through unchanged. A missing group gives
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.Department
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the department, with "Department" as both key and fallback text.
    ''' </summary>
    Public ReadOnly Property GroupID_Department_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_Department", dsc) Then
                Return XperiosLanguage.GetLanguageString("Department", "Department")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' A null department hides the field only in ModeEnum.None. An explicit Show from user code
    ''' overrides even that.
    ''' </summary>
    Public ReadOnly Property GroupID_Department_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_Department")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_Department Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's ledger code. A missing link returns Nothing, not a default
    ''' Guid.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.LedgerCode
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "LedgerCode" falls back to "Ledger Code".
    ''' </summary>
    Public ReadOnly Property GroupID_LedgerCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_LedgerCode", dsc) Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' With user code silent, the ledger code hides in ModeEnum.None when it is Nothing and shows
    ''' in all other modes.
    ''' </summary>
    Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_LedgerCode")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_LedgerCode Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's activity section, read on each get from the linked group.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.ActivitySection
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "ActivitySection" falls back to "Activity Section".
    ''' </summary>
    Public ReadOnly Property GroupID_ActivitySection_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_ActivitySection", dsc) Then
                Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hide-when-null rule applies only in ModeEnum.None. A group with a section shows it in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_ActivitySection")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_ActivitySection Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A nullable Guid for the group's activity level. Nothing means either no group or no level
    ''' set.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.ActivityLevel
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "ActivityLevel" falls back to "Activity Level".
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityLevel_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityLevel", dsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ModeEnum.None when the level is Nothing, otherwise shown, unless user code returns
    ''' Hide or Show first.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_ActivityLevel")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_ActivityLevel Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' A Byte, so values range from 0 to 255. Design mode shows 1, and a missing group reads as 0,
    ''' the same as a stored lower age of 0.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.AgeFrom
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "AgeFrom" falls back to "Age From".
    ''' </summary>
    Public ReadOnly Property GroupID_AgeFrom_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_AgeFrom", dsc) Then
                Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the certificate cost, there is no zero test here: an AgeFrom of 0, including one from
    ''' a missing group, still shows when user code is silent.
    ''' </summary>
    Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_AgeFrom")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' The upper age bound, also a Byte. Design mode gives 1 and a missing group gives 0. Nothing
    ''' here checks that it is not below AgeFrom.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.AgeTo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "AgeTo" falls back to "Age To".
    ''' </summary>
    Public ReadOnly Property GroupID_AgeTo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_AgeTo", dsc) Then
                Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Always shown when user code is silent, so an upper bound of 0 appears rather than being
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_AgeTo")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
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
#Region "LK Group token model"
    ''' <summary>
    ''' A long text field from the group. Design mode returns "(FullDsc Value)" and a missing group
    ''' returns Nothing. The getter passes the text through without applying the MaxLength of 4000
    ''' from the attribute.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=4000)>
    Public ReadOnly Property GroupID_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.FullDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "FullDsc", but the fallback text is just "Full".
    ''' </summary>
    Public ReadOnly Property GroupID_FullDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_FullDsc", dsc) Then
                Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModeEnum.None an empty or missing full description hides the field, because Nothing = ""
    ''' is True in VB.
    ''' </summary>
    Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_FullDsc")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_FullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' Audience text from the group, with "(Audience Value)" as the design-time placeholder. A
    ''' missing group gives Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "Audience", MaxLength:=4000)>
    Public ReadOnly Property GroupID_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.Audience
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the audience text, with "Audience" as both key and fallback text.
    ''' </summary>
    Public ReadOnly Property GroupID_Audience_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_Audience", dsc) Then
                Return XperiosLanguage.GetLanguageString("Audience", "Audience")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same string rule as the descriptions: in ModeEnum.None both "" and Nothing hide the field,
    ''' and other modes show it.
    ''' </summary>
    Public ReadOnly Property GroupID_Audience_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_Audience")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_Audience = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region
#Region "LK Group token model"
    ''' <summary>
    ''' Minimum-requirements text from the group. Design mode shows "(MinimumRequirements Value)",
    ''' and a missing group returns Nothing rather than "".
    ''' </summary>
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=4000)>
    Public ReadOnly Property GroupID_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                Dim linked As LKGroupViewModel = GroupID_GroupLK
                If linked Is Nothing Then
                    Return Nothing
                Else
                    Return linked.MinimumRequirements
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "MinimumRequirements" falls back to "Minimum Requirements".
    ''' </summary>
    Public ReadOnly Property GroupID_MinimumRequirements_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("GroupID_MinimumRequirements", dsc) Then
                Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' With user code silent, empty requirements are hidden only in ModeEnum.None. For example, a
    ''' group with requirements "" hides the field there but shows an empty field in every other
    ''' mode.
    ''' </summary>
    Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GroupID_MinimumRequirements")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ModeEnum.None
                            If GroupID_MinimumRequirements = "" Then
                                Return False
                            Else
                                Return True
                            End If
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

End Class
