' Exposes read-only display properties for fields taken from an invoice lookup, a leave reason
' lookup and a pupil lookup, with each field served by a group of properties that share one key
' string. The value property reads its member through a null-conditional on the lookup, or returns
' a fixed sample when Bootstrapper.IsDesignMode is True. The _Label property asks UserGetLabelDsc
' for a user label and otherwise falls back to XperiosLanguage, and _Formatted works the same way
' with UserGetFormattedValue. The _Visible property asks UserCodeCheckVisibility first and, only
' when that returns Notspecified, applies a ViewMode rule that may read the value property. Every
' getter recomputes its result on each read, so no call order or cached shared state is involved.
Imports System.Diagnostics.CodeAnalysis
Imports System.ComponentModel
Imports System.Threading
Imports VelneNorSDK
Imports Tortenix.Xperios.Core

#Disable Warning IDE1006 ' Naming Styles
Partial Public Class StudyMemberViewModel
#Enable Warning IDE1006 ' Naming Styles
    Implements ITaskPanelViewModel


    ''' <summary>
    ''' Each field has a value, a _Label and a _Visible property sharing one key string. The key
    ''' passed to UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility must stay the
    ''' same across them, because user overrides for the field are looked up by that string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            ' If UserGetLabelDsc returns True without writing to result, this empty string becomes
            ' the label, because the language fallback is then skipped.
            Dim result As String = ""
            ' When this returns True, result already holds the user's label and is returned
            ' unchanged. Only on False is the language string used.
            If UserGetLabelDsc("InvoiceTransID_Tags", result) = False Then
                ' The language key and the fallback text are both "Tags" here, but for other
                ' fields they differ, for example key "ExportedDate" with text "Exported Date", so
                ' the key is not the display wording.
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' This is computed on every read and nothing is cached, so a change to the user visibility
    ''' setting, to ViewMode or to the tags value takes effect on the next get.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            ' Hide and Show are explicit user choices and apply in every mode. Only Notspecified
            ' falls through to the content-based rule below.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")

                ' UserCodeCheckVisibility is called before the tags value is read, so when it
                ' returns Hide or Show the InvoiceTransID_Tags getter is never evaluated.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode an empty value hides the field. In every other mode the field
                    ' is always shown, whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as "", so tags of Nothing or "" hide
                        ' the field here. A single space counts as content and shows it.
                        If InvoiceTransID_Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                ' Any visibility value other than the three handled above hides the field.
                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblDLInvoice table and its ExportedDate column. Unlike the text
    ''' fields, it passes no MaxLength.
    ''' </summary>
    <VSEditor("tblDLInvoice", "ExportedDate")>
    Public ReadOnly Property InvoiceTransID_ExportedDate As Date?
        Get
            ' In design mode a fixed sample date is returned and the invoice lookup is not read.
            If Bootstrapper.IsDesignMode = True Then
                ' This sample is not Nothing, so at design time
                ' InvoiceTransID_ExportedDate_Visible shows the field in View mode and the
                ' formatted property has a date to render.
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional gives an empty Date? when InvoiceTransID_DLInvoiceLK is
                ' Nothing.
                Return InvoiceTransID_DLInvoiceLK?.ExportedDate
            End If

        End Get
    End Property
    ''' <summary>
    ''' The display text for the exported date. A user-formatted value takes precedence over the
    ''' built-in date format.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_ExportedDate_Formatted As String
        Get
            Dim result As String = ""
            ' If there is no user format and the date is Nothing, result stays "", so the
            ' formatted text is empty rather than a placeholder.
            If UserGetFormattedValue("InvoiceTransID_ExportedDate", result) = False Then
                ' The Nothing check means String.Format is reached only when there is a date. A
                ' Date? that has a value is boxed as its Date, so the dd-MMM-yy pattern applies to
                ' it directly.
                If Me.InvoiceTransID_ExportedDate IsNot Nothing Then
                    ' Formatting uses the UI culture, so month abbreviations follow the display
                    ' language. For example, 1 January 2000 gives "01-Jan-00" under an English UI
                    ' culture. The year is always two digits.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_ExportedDate)
                End If
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Label As String
        Get
            Dim result As String = ""
            ' The key "InvoiceTransID_ExportedDate" here must match the one used by the formatted
            ' and visibility properties of this field, so one user override entry covers all
            ' three.
            If UserGetLabelDsc("InvoiceTransID_ExportedDate", result) = False Then
                ' The key "ExportedDate" has no space and the default wording "Exported Date" has
                ' one, so a translation table is searched by the key, not by the visible text.
                result = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rule as the other fields, with emptiness tested against the nullable date
    ''' instead of a string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_ExportedDate_Visible As Boolean
        Get
            ' As for every field, the user setting is read first, so with Hide or Show the invoice
            ' lookup behind the date is not touched at all.
            Select Case UserCodeCheckVisibility("InvoiceTransID_ExportedDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Date? has no empty string, so in View mode "empty" means Nothing. In
                        ' the other modes the field shows even when no date is set.
                        If Me.InvoiceTransID_ExportedDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=30 is only an attribute argument here. This getter returns the lookup's
    ''' description as it is, without trimming it or checking its length.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            ' The design-time text is non-empty, so the View-mode rule below keeps this field
            ' visible in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonDsc Value)"
            Else
                ' This gives Nothing when LeaveReason_LeaveReasonLK is Nothing.
                Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim result As String = ""
            ' A label saved under "LeaveReason_LeaveReasonDsc" takes precedence. Otherwise the key
            ' "LeaveReasonDsc" yields the default "Leave Reason", which drops the Dsc suffix.
            If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", result) = False Then
                result = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            ' The user setting takes precedence over the description check, so Show keeps this
            ' field visible even when no leave reason lookup is set.
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing string compares equal to "" in VB, so when no leave reason
                        ' lookup is set, this field is hidden in View mode, just as it is for an
                        ' empty description.
                        If LeaveReason_LeaveReasonDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute for this flag passes only the table and column, tblLeaveReason and
    ''' ApplyToTuition, with no length argument because the value is a Boolean.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            ' Design mode returns False. The flag still appears in the designer because its
            ' visibility never depends on the value.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToTuition
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim result As String = ""
            ' Only a label saved under "LeaveReason_ApplyToTuition" replaces the default "Apply To
            ' Tuition" that comes from the key "ApplyToTuition".
            If UserGetLabelDsc("LeaveReason_ApplyToTuition", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            ' For this flag the outcome is decided entirely by the user setting. Hide, or any
            ' value outside the three named cases, is the only way it is hidden.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A Boolean has no empty state. When the user has not specified visibility,
                    ' the flag is shown in every mode, even when its value is False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            ' This uses the same design-time value as the other leave reason flags, so all of them
            ' render as unchecked in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim result As String = ""
            ' The default text "Apply To Group Memberships" comes from the key
            ' "ApplyToGroupMemberships" unless a user label exists for the key with the
            ' LeaveReason_ prefix.
            If UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            ' The ApplyToGroupMemberships value is never read in this getter, so deciding
            ' visibility does not touch the leave reason lookup.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' As with ApplyToTuition, this Boolean flag is shown in both modes unless the
                    ' user has hidden it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            ' In design mode the leave reason lookup is not read at all, so no lookup needs to
            ' exist for the designer to show this flag.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToHires
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim result As String = ""
            ' The user label key keeps the LeaveReason_ prefix but the language key does not.
            ' Renaming one of them alone changes only that half of the lookup.
            If UserGetLabelDsc("LeaveReason_ApplyToHires", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            ' With Notspecified both ViewMode branches return True, so a user Show and a user
            ' Notspecified give the same result for this flag.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            ' This returns False at design time and otherwise reads ApplyToEvents from the leave
            ' reason lookup, in the same way as the neighbouring flags.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToEvents
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim result As String = ""
            ' The key is "ApplyToEvents" and the default is "Apply To Events". The user override
            ' is looked up under "LeaveReason_ApplyToEvents".
            If UserGetLabelDsc("LeaveReason_ApplyToEvents", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            ' Visibility never depends on the Events flag value. Both True and False show it
            ' unless the user hides it.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToAuditions
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim result As String = ""
            ' When no user label is stored, this falls back to "Apply To Auditions" through the
            ' key "ApplyToAuditions".
            If UserGetLabelDsc("LeaveReason_ApplyToAuditions", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            ' The same rule applies as for the other leave reason flags: only Hide, or a
            ' visibility value outside the three named cases, hides the Auditions flag.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return LeaveReason_LeaveReasonLK?.ApplyToExams
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim result As String = ""
            ' The Exams label follows the same two-step lookup: first the user key
            ' "LeaveReason_ApplyToExams", then the language key "ApplyToExams" with the default
            ' "Apply To Exams".
            If UserGetLabelDsc("LeaveReason_ApplyToExams", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            ' Because the flag value is not consulted, the result is identical in View mode and in
            ' every other mode.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' This reads ApplyToStudies through the same leave reason lookup as the
                ' description and the other flags, so all of them come from one lookup object.
                Return LeaveReason_LeaveReasonLK?.ApplyToStudies
            End If

        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToStudies", result) = False Then
                result = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            ' Only the key string "LeaveReason_ApplyToStudies" distinguishes this getter from the
            ' other flag visibility getters, so that key must not collide with another field's
            ' key.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim result As String = ""
            ' The key "LeaveReason_Archive" falls back to the language key "Archive", which is
            ' also its default text.
            If UserGetLabelDsc("LeaveReason_Archive", result) = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            ' Hide and Case Else are the only paths that return False here.
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' When not specified, the archive field is shown in both modes. No value is
                    ' checked to decide this.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' This is an Integer column with no MaxLength argument, and because it is a value type the
    ''' getter can never return Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            ' The design-time value 1 is non-zero, so the View-mode rule in
            ' PupilID_PupilNo_Visible keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' If(..., 0) turns a missing pupil lookup into 0. With PupilID_PupilLK set to
                ' Nothing, ?. yields an empty Integer?, If supplies 0, and the visibility rule
                ' then hides the field in View mode. A pupil numbered 42 returns 42.
                Return If(PupilID_PupilLK?.PupilNo, 0)
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_PupilNo", result) = False Then
                ' The key is "PupilNo" and the default text is "Pupil No".
                result = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            ' A user Show keeps the field visible even when the pupil number is 0, because the
            ' user setting is checked before the value.
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty here: a pupil number of 0 hides the field in View
                        ' mode, while any other number, negative ones included, shows it.
                        If PupilID_PupilNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact, although the value is read through the same pupil lookup as
    ''' the tblPupil fields around it.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                ' This yields Nothing when PupilID_PupilLK is Nothing, and the visibility rule
                ' then treats that as empty.
                Return PupilID_PupilLK?.LastName
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_LastName", result) = False Then
                ' The default label "Last Name" comes from the key "LastName" unless a user label
                ' is stored under "PupilID_LastName".
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing last name compares equal to "", so a pupil without a lookup
                        ' hides this field in View mode.
                        If PupilID_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 is passed to the attribute. The getter returns the lookup's text without
    ''' any length handling of its own.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DietaryNeeds Value)"
            Else
                ' Like the other pupil text fields, this gives Nothing when there is no pupil
                ' lookup.
                Return PupilID_PupilLK?.DietaryNeeds
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_DietaryNeeds", result) = False Then
                ' The key is "DietaryNeeds" and the default is "Dietary Needs".
                result = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Dietary needs and the note fields below follow the same rule: in View
                        ' mode they are hidden when Nothing or "".
                        If PupilID_DietaryNeeds = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MedicalNotes Value)"
            Else
                ' This reads MedicalNotes from the pupil lookup. No formatted variant is defined
                ' for this field, so the raw text is what is displayed.
                Return PupilID_PupilLK?.MedicalNotes
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", result) = False Then
                ' A user label under "PupilID_MedicalNotes" overrides the default "Medical Notes".
                result = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Text of Nothing or "" hides the notes in View mode. Any other text,
                        ' including whitespace, shows them.
                        If PupilID_MedicalNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MedicalInformationXML Value)"
            Else
                ' This raw XML feeds both the formatted property and the visibility check, so both
                ' read the same lookup value.
                Return PupilID_PupilLK?.MedicalInformationXML
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            ' The key "PupilID_MedicalInformationXML" is shared with the label and visibility
            ' properties, so every user override for this field is keyed by this one string.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", result) = False Then
                ' Without a user override, the raw XML goes through
                ' CoreFunctions.FormatXMLContent. A user-formatted value replaces this text
                ' entirely.
                result = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", result) = False Then
                ' The key is "MedicalInformationXML" and the default is "Medical Information XML".
                result = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            ' The user setting is checked before the XML is read, so Hide or Show decides the
            ' result without reading the lookup.
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility tests the raw XML, not the formatted text, so a non-empty
                        ' value that formats to "" still shows the field.
                        If PupilID_MedicalInformationXML = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=50 is an attribute argument only, and the getter does not enforce it.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(UPID Value)"
            Else
                ' This gives Nothing when PupilID_PupilLK is Nothing.
                Return PupilID_PupilLK?.UPID
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_UPID", result) = False Then
                ' The language key and default text are both "UPID", so a translation keyed by
                ' "UPID" replaces the wording.
                result = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a UPID of Nothing or "" hides the field in View mode, while
                        ' any non-empty identifier shows it.
                        If PupilID_UPID = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' If(..., False) makes a missing pupil lookup read as False, so the getter always
                ' has a plain Boolean to return when PupilID_PupilLK is Nothing.
                Return If(PupilID_PupilLK?.SEND, False)
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_SEND", result) = False Then
                ' Both the key and the default text are "SEND".
                result = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This Boolean flag is shown in both modes when visibility is not
                        ' specified, since a Boolean has no empty value to hide on.
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' As with SEND, a missing pupil lookup reads as False rather than as an empty
                ' value.
                Return If(PupilID_PupilLK?.LookedAfterChild, False)
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", result) = False Then
                ' The key is "LookedAfterChild" and the default is "Looked After Child".
                result = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            ' The flag is not read here, so a pupil without a lookup, which reads as False, still
            ' shows this field unless the user hides it.
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' A missing pupil lookup gives False through the If default.
                Return If(PupilID_PupilLK?.Adult, False)
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_Adult", result) = False Then
                ' The key and the default text are both "Adult".
                result = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            ' Both ViewMode branches return True, so only the user setting can hide this flag.
            Select Case UserCodeCheckVisibility("PupilID_Adult")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisabilityNote Value)"
            Else
                ' This gives Nothing when there is no pupil lookup, and the View-mode rule below
                ' treats that as empty.
                Return PupilID_PupilLK?.DisabilityNote
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", result) = False Then
                ' The key is "DisabilityNote" and the default is "Disability Note".
                result = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a note of Nothing or "" hides the field, and any other text
                        ' shows it.
                        If PupilID_DisabilityNote = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblPupil Disability1 column, and the value type is a nullable Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode a constant Guid is parsed and returned, and the pupil lookup is
                ' not read.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional gives an empty Guid? when PupilID_PupilLK is Nothing, so
                ' callers must allow for a Guid with no value.
                Return PupilID_PupilLK?.Disability1
            End If

        End Get
    End Property

End Class
