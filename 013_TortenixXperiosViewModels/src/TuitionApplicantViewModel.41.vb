' Exposes read-only display properties for a linked tuition applicant record, reached through
' ProgressedFrom_TuitionApplicantLK, with a group of properties for each column of that record.
' Each value getter reads its column through a null-conditional access, so a missing link yields
' Nothing. In design mode the getter returns a fixed value and does not read the link. Each _Label
' getter first asks UserGetLabelDsc for a user-defined caption and otherwise falls back to
' XperiosLanguage, and each _Formatted getter does the same with UserGetFormattedValue before
' applying a short date pattern. Each _Visible getter lets UserCodeCheckVisibility decide first,
' and only when that returns Notspecified does it read the value getter, hiding empty fields in
' Library view mode.
Partial Public Class TuitionApplicantViewModel

#Region "Controls"

    ''' <summary>
    ''' The caption comes from one of two sources. When UserGetLabelDsc returns False, the caption
    ''' is the XperiosLanguage text for key ChangeRequestInfo, with the English text passed as the
    ''' second argument. When it returns True, the caption is whatever removeme holds after the
    ''' call, even if that is empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestInfo_Label As String
        Get
            ' Starts as an empty string, so a True result that leaves removeme untouched gives an
            ' empty caption rather than Nothing.
            Dim removeme As String = ""
            ' The lookup name carries the ProgressedFrom_ prefix, while the language key below is
            ' the bare column name. A user override therefore targets only this linked copy of the
            ' field, while the default text shares its key with any other caller using
            ' ChangeRequestInfo.
            If UserGetLabelDsc("ProgressedFrom_ChangeRequestInfo", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Results by case: Hide gives False and Show gives True. Notspecified gives True, except in
    ''' Library view mode when the value is empty. Any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestInfo_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is consulted before the field value is read, so a Hide or
            ' Show answer never touches the linked record.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Library mode hides empty values. In every other view mode, Notspecified
                    ' shows the control even when it has nothing to display.
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' Visual Basic string equality treats Nothing as equal to an empty string.
                        ' The field is therefore hidden both when the text is empty and when it is
                        ' Nothing, for example because no linked record exists.
                        If ProgressedFrom_ChangeRequestInfo = "" Then
                            Return False
                        End If
                    End If
                    Return True
                ' A result outside the three named members hides the control rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Variables"
    ''' <summary>
    ''' The attribute arguments name table tblTuitionApplicant and column TransferedTo. The getter
    ''' body does not read them itself.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property ProgressedFrom_TransferedTo As Nullable(Of Guid)
        Get
            ' In design mode the link is not read at all. A fixed, non-Nothing GUID is returned,
            ' so the matching _Visible getter never hides this field as empty there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' The null-conditional operator returns Nothing when
                ' ProgressedFrom_TuitionApplicantLK is Nothing, so an absent link reads the same
                ' as an empty column instead of throwing.
                Return Me.ProgressedFrom_TuitionApplicantLK?.TransferedTo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same two-step caption rule as the other _Label getters. The lookup name passed
    ''' to UserGetLabelDsc must match the property prefix exactly for a user override to apply.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedTo_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_TransferedTo", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' The value getter is read only inside the Notspecified branch, so visibility for Hide or Show
    ''' costs no access to the linked record.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' Is Nothing on a Nullable(Of Guid) is true when no value is present. This
                        ' covers both a missing link and an empty column on an existing link.
                        If Me.ProgressedFrom_TransferedTo Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property ProgressedFrom_TransferedFrom As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Nothing is cached here: each call reads ProgressedFrom_TuitionApplicantLK again,
                ' so the result follows whatever that property returns at that moment.
                Return Me.ProgressedFrom_TuitionApplicantLK?.TransferedFrom
            End If
        End Get
    End Property

    ''' <summary>
    ''' If UserGetLabelDsc returns True but leaves removeme empty, the caption is blank rather than
    ''' the language default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedFrom_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_TransferedFrom", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Worked example: with Notspecified, ViewMode Library and a linked record whose TransferedFrom
    ''' has no value, this returns False. The same record in any other view mode returns True.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_TransferedFrom Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property ProgressedFrom_AcademicYear As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Returns Nothing both when there is no linked record and when the linked record's
                ' AcademicYear is empty; callers cannot tell these two cases apart from this
                ' value.
                Return Me.ProgressedFrom_TuitionApplicantLK?.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcademicYear_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_AcademicYear", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible As Boolean
        Get
            ' Each _Visible getter passes its own prefixed property name, so user code can hide
            ' one linked column without affecting the others.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Library-mode test reads the raw Nullable(Of Guid), not any display text,
                    ' so only a missing value hides the field.
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_AcademicYear Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property ProgressedFrom_AcceptedDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Visual Basic converts this string literal to a Date when the line runs, giving a
                ' non-Nothing date in design mode, so the date's _Formatted and _Visible getters
                ' treat it as present.
                Return "01-Jan-2000"
            Else

                ' Nullable(Of Date) keeps an absent date distinct from any real date value;
                ' Nothing here flows into both the _Formatted and _Visible getters below.
                Return Me.ProgressedFrom_TuitionApplicantLK?.AcceptedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting order: a user-supplied value wins when UserGetFormattedValue returns True.
    ''' Otherwise, an empty date gives whatever removeme holds, and a present date is printed with
    ''' the dd-MMM-yy pattern in the current UI culture.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcceptedDate_Formatted As String
        Get
            Dim removeme As String = ""
            If UserGetFormattedValue("ProgressedFrom_AcceptedDate", removeme) = False Then
                ' Checked before formatting, so an absent date yields the content of removeme
                ' rather than formatted text for a default date.
                If Me.ProgressedFrom_AcceptedDate Is Nothing Then
                    Return removeme
                Else
                    ' Worked example: the design-mode date 01-Jan-2000 formats as 01-Jan-00 under
                    ' an English UI culture, while other cultures give other month text. The boxed
                    ' Nullable carries its Date value, so the custom format specifier applies to
                    ' it.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_AcceptedDate)
                End If
            Else
                ' A True result from UserGetFormattedValue returns removeme as it stands, even for
                ' an empty date, so user code fully controls that case.
                Return removeme
            End If
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_AcceptedDate_Label As String
        Get
            Dim removeme As String = ""
            ' Uses the column name AcceptedDate as the language key, so any translation stored
            ' under that key also applies to this linked field.
            If UserGetLabelDsc("ProgressedFrom_AcceptedDate", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw date, not the _Formatted text. A date that user formatting renders
    ''' as empty still counts as present and stays visible.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcceptedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' In Library mode an absent AcceptedDate hides the whole control, label
                        ' included, rather than showing an empty date.
                        If Me.ProgressedFrom_AcceptedDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property ProgressedFrom_ProgressedTo As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Both ProgressedTo and ProgressedFrom below are read from the linked record, so
                ' they describe that record rather than values held directly on this view model.
                Return Me.ProgressedFrom_TuitionApplicantLK?.ProgressedTo
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedTo", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Visible As Boolean
        Get
            ' Same decision table as the other _Visible getters. Changing the Notspecified rule
            ' here affects only ProgressedTo.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_ProgressedTo Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Returns the ProgressedFrom column of the linked record, not the link itself or
                ' its key.
                Return Me.ProgressedFrom_TuitionApplicantLK?.ProgressedFrom
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedFrom", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Visible As Boolean
        Get
            ' Hide and Show from user code take effect in every view mode; only Notspecified falls
            ' through to the Library-mode emptiness test.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_ProgressedFrom Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Like the other date properties, design mode yields a converted date literal, so
                ' the notification date shows as present in the designer.
                Return "01-Jan-2000"
            Else

                ' An absent link and an empty notification column both give Nothing here.
                Return Me.ProgressedFrom_TuitionApplicantLK?.ProgressedNotification
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same order as ProgressedFrom_AcceptedDate_Formatted: user formatting first, then
    ''' removeme for no date, then dd-MMM-yy in the current UI culture.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Formatted As String
        Get
            Dim removeme As String = ""
            If UserGetFormattedValue("ProgressedFrom_ProgressedNotification", removeme) = False Then
                If Me.ProgressedFrom_ProgressedNotification Is Nothing Then
                    Return removeme
                Else
                    ' Two-digit years in dd-MMM-yy drop the century, so years a hundred apart
                    ' print alike even though the stored Date keeps the full year.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_ProgressedNotification)
                End If
            Else
                Return removeme
            End If
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedNotification", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Visible As Boolean
        Get
            ' The lookup key matches the property prefix used by the _Formatted and _Label
            ' getters, so one user rule set can address all three by the same name.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' Hides only when the date itself is Nothing; a date that formats to an
                        ' empty string through user code still passes this check.
                        If Me.ProgressedFrom_ProgressedNotification Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The six TermNInvoiceLineID groups below differ only in the column they read. Each is a
    ''' Nullable(Of Guid) taken from the linked record, with the same design-mode and missing-link
    ''' handling.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Returns the stored Guid as it is; this getter does not resolve it to any invoice
                ' data.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term1InvoiceLineID
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term1InvoiceLineID", removeme) = False Then
                ' The second argument is the English text paired with key Term1InvoiceLineID for
                ' the default caption.
                Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' A missing link and an empty Term1InvoiceLineID column both hide the
                        ' control in Library mode.
                        If Me.ProgressedFrom_Term1InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Like Term1, this reads through the null-conditional operator, so a missing link
                ' gives Nothing rather than an exception.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term2InvoiceLineID
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term2InvoiceLineID", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for each term is decided independently. In Library mode a record with only some
    ''' term columns filled shows just those terms.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_Term2InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Reads the Term3 column of the linked record; which term a property reads depends
                ' only on this member access.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term3InvoiceLineID
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term3InvoiceLineID", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passing the exact prefixed name to UserCodeCheckVisibility is what lets user code address
    ''' this one term field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_Term3InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Design-mode and runtime branches mirror the other term properties, so the
                ' designer shows every term field as having a value.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term4InvoiceLineID
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term4InvoiceLineID", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Library mode, an empty Term4InvoiceLineID hides this control while neighboring term
    ''' fields may remain visible.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_Term4InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Returns Nothing for a missing link as well as for an empty Term5 column.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term5InvoiceLineID
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term5InvoiceLineID", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same Hide, Show, Notspecified and fallback handling as the other term fields; the only
    ''' per-field inputs are the lookup name and the value getter.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_Term5InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Last of the six term columns; it follows the same pattern as the five before it.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term6InvoiceLineID
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term6InvoiceLineID", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Library mode an empty Term6InvoiceLineID hides the control; in other view modes the
    ''' Notspecified branch shows it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        If Me.ProgressedFrom_Term6InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength argument of 20 is attribute metadata. This read-only getter neither truncates
    ''' nor checks the length of what it returns.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property ProgressedFrom_PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns non-empty literal text, so the _Visible check below treats
                ' the field as present in the designer.
                Return "(PupilSchoolClass Value)"
            Else

                ' For a String result, the null-conditional operator yields Nothing rather than an
                ' empty string when the link is missing. Comparing with = behaves as empty, but
                ' calling a member such as Length on the result would throw.
                Return Me.ProgressedFrom_TuitionApplicantLK?.PupilSchoolClass
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilSchoolClass_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_PupilSchoolClass", removeme) = False Then
                ' The lookup name passed to UserGetLabelDsc is the prefixed property name, while
                ' XperiosLanguage is asked for the bare column key.
                Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilSchoolClass_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' Worked example: with no linked record the value is Nothing, and Nothing
                        ' = "" is True, so in Library mode the field is hidden. A value of a
                        ' single space is not equal to "" and stays visible.
                        If Me.ProgressedFrom_PupilSchoolClass = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property ProgressedFrom_Gender As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                ' Gender is read as a Guid, not text, so emptiness is tested with Is Nothing
                ' rather than a string comparison.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Gender
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Gender_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_Gender", removeme) = False Then
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            Else
                Return removeme
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code decides first; only a Notspecified answer lets the Library-mode check on the
    ''' Gender value apply.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' A linked record with no Gender value hides this control in Library mode,
                        ' even when the record's other fields are shown.
                        If Me.ProgressedFrom_Gender Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10 is recorded on the attribute only. A longer value stored on the linked record
    ''' is returned unchanged.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property ProgressedFrom_PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYear Value)"
            Else

                ' Gives Nothing for a missing link, which the visibility check below treats as
                ' empty text.
                Return Me.ProgressedFrom_TuitionApplicantLK?.PupilSchoolYear
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilSchoolYear_Label As String
        Get
            Dim removeme As String = ""
            If UserGetLabelDsc("ProgressedFrom_PupilSchoolYear", removeme) = False Then
                ' The fallback caption comes from XperiosLanguage under key PupilSchoolYear, with
                ' the English text as the second argument.
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Else
                Return removeme
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.SystemViewModeEnum.Library Then
                        ' Uses the same string rule as ProgressedFrom_PupilSchoolClass_Visible:
                        ' Nothing and "" both hide the field in Library mode.
                        If Me.ProgressedFrom_PupilSchoolYear = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property ProgressedFrom_PupilDOB As Nullable(Of Date)
        Get
            ' The design-mode date literal is converted to Date as the line runs, so the formatted
            ' date-of-birth text is non-empty in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else

                ' Stays Nothing when there is no link or when the linked record has no date of
                ' birth; the _Formatted getter below turns that into the content of removeme.
                Return Me.ProgressedFrom_TuitionApplicantLK?.PupilDOB
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilDOB_Formatted As String
        Get
            Dim removeme As String = ""
            ' User code may supply text for any date, including Nothing. The built-in pattern
            ' applies only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("ProgressedFrom_PupilDOB", removeme) = False Then
                If Me.ProgressedFrom_PupilDOB Is Nothing Then
                    Return removeme
                Else
                    ' CurrentUICulture, rather than CurrentCulture, supplies the month
                    ' abbreviation, so the display-language setting decides the month text, not
                    ' the regional format setting.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_PupilDOB)
                End If
            Else
                ' A True result returns the user-formatted text unchanged, bypassing both the
                ' Nothing check and the date pattern.
                Return removeme
            End If
        End Get
    End Property

#End Region

End Class
