' Exposes fields of the event's primary teacher as read-only bindable properties on the event view
' model, each value read from the PrimaryTeacherID_TeacherLK object. Most fields come as a group
' of getters: a value property, a _Label property and a _Visible property, plus a _Formatted
' string for the date fields. A value getter returns a fixed placeholder in design mode, and
' Nothing or False when the lookup is absent. Labels and visibility first ask user hooks inherited
' from the base view model and fall back to built-in rules only when those hooks decline. Nothing
' is cached, so every getter recomputes from the lookup and the current ViewMode on each read.
Imports Tortenix.Models
Imports Tortenix.ViewModels.EnsembleViewModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models.ScheduleHelper
Imports Tortenix.Core.ViewModels

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region "Constructors"

#End Region

#Region "DataProxy"


#End Region

#Region "Properties"


#Region "ES Relationships"

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Label for the teacher contract field. UserGetLabelDsc is asked first; when it returns True,
    ''' whatever text displayName holds after that call is used as is, so a user-defined label takes
    ''' precedence over the localized default.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_TeacherContract_Label As String
        Get
            ' Starts as an empty string, so if the hook reports True without supplying text, the
            ' label is empty rather than Nothing.
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_TeacherContract", displayName) = False Then
                ' Fallback path: the text comes from EnsembleViewModel.GetTextString for the key
                ' "TeacherContract", with the spaced form passed as the second argument.
                displayName = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_TeacherContract] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_TeacherContract_Visible As Boolean
        Get
            ' UserCodeCheckVisibility gives a three-way answer. An explicit False or True from
            ' user code is final. Null hands the decision to the default rule in the third case.
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_TeacherContract")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    ' Default rule: in Edit mode the field is hidden when
                    ' PrimaryTeacherID_TeacherContract has no value. In every other view mode it
                    ' is shown whatever it holds. For example, with ViewMode = Edit and no
                    ' contract value, the getter returns False.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If PrimaryTeacherID_TeacherContract.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook yields a value outside the three handled cases, and such
            ' a value hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the (Optional) line manager for this teacher
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property PrimaryTeacherID_LineManager As Guid?
        Get
            ' The design-mode test comes before the lookup is touched. At design time a fixed
            ' placeholder Guid is returned even though no teacher record is loaded.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no teacher lookup, an empty Guid? is returned, so HasValue is False in the
            ' _Visible check below.
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.LineManager
        End Get
    End Property
    ''' <summary>
    ''' Resolves its text the same way as the other _Label getters here, using the key
    ''' "LineManager".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_LineManager_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_LineManager", displayName) = False Then
                displayName = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_LineManager] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_LineManager")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    ' In Edit mode this depends on PrimaryTeacherID_LineManager. That getter
                    ' returns Nothing when the lookup is absent, so a missing teacher and a
                    ' teacher with no line manager both hide the field.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If PrimaryTeacherID_LineManager.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets if this teacher is a Vision Moderator
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property PrimaryTeacherID_VisionModerator As Boolean
        Get
            ' This is a plain Boolean, not a nullable one. Design mode and a missing lookup both
            ' give False, so an absent teacher reads the same as a teacher without this flag set.
            If Bootstrapper.isDesignMode = True Then Return False
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return False
            ' Passes the lookup's flag through unchanged. Callers see only True or False, never an
            ' empty state.
            Return PrimaryTeacherID_TeacherLK.VisionModerator
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_VisionModerator_Label As String
        Get
            Dim displayName As String = ""
            ' Label key "VisionModerator"; the user hook can still replace it with its own text.
            If Me.UserGetLabelDsc("PrimaryTeacherID_VisionModerator", displayName) = False Then
                displayName = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_VisionModerator] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_VisionModerator")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    ' Both branches return True. A Boolean always has a value, so unlike the
                    ' nullable fields there is no empty case to hide in Edit mode. The field is
                    ' hidden only when the user hook says False.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets if this teacher is a Vision Administrator
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property PrimaryTeacherID_VisionAdministrator As Boolean
        Get
            ' Same shape as the moderator flag: False in design mode and False without a lookup,
            ' so consumers cannot tell "no teacher" from "not an administrator".
            If Bootstrapper.isDesignMode = True Then Return False
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return False
            Return PrimaryTeacherID_TeacherLK.VisionAdministrator
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_VisionAdministrator_Label As String
        Get
            Dim displayName As String = ""
            ' Label key "VisionAdministrator", with the spaced text as the second argument to
            ' GetTextString.
            If Me.UserGetLabelDsc("PrimaryTeacherID_VisionAdministrator", displayName) = False Then
                displayName = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_VisionAdministrator] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_VisionAdministrator")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    ' Edit and non-Edit modes give the same result here. The ViewMode test changes
                    ' nothing for this Boolean field; only the user hook can hide it.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets when this teacher has been DBS cleared
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property PrimaryTeacherID_DBSCheck As Date?
        Get
            ' In design mode a fixed placeholder date is returned, so date-bound controls and the
            ' _Formatted getter below have a value to render.
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            ' Returns Nothing when no teacher lookup is present. This makes HasValue False both
            ' for _Formatted and for _Visible.
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.DBSCheck
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSCheck_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue gets first say. When it reports True, its text is returned
            ' without applying the built-in date pattern.
            If Me.UserGetFormattedValue("PrimaryTeacherID_DBSCheck", result) = True Then Return result
            ' A present date is formatted with dd-MMM-yy under CurrentUICulture: a two-digit day,
            ' the culture's abbreviated month name and a two-digit year, joined by hyphens. The
            ' nullable is boxed to its underlying Date, so the custom pattern applies. The value
            ' getter is read twice here.
            If PrimaryTeacherID_DBSCheck.HasValue Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_DBSCheck)
            ' Reached when there is no date and the hook declined. This returns the empty string
            ' that result started with.
            Return result
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSCheck_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DBSCheck", displayName) = False Then
                ' Both the key and the second argument are "DBSCheck", unlike most labels here,
                ' which pass a spaced form as the second argument.
                displayName = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_DBSCheck] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheck")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty DBS check date hides the field. Outside Edit mode
                        ' it shows, even with an empty formatted value.
                        If PrimaryTeacherID_DBSCheck.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets when this teacher submitted their DBS check
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit As Date?
        Get
            ' Design mode returns the same fixed placeholder date as the other date fields, before
            ' PrimaryTeacherID_TeacherLK is consulted.
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.DBSCheckSubmit
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim result As String = ""
            ' Custom formatting from the user hook overrides the built-in pattern for the submit
            ' date.
            If Me.UserGetFormattedValue("PrimaryTeacherID_DBSCheckSubmit", result) = True Then Return result
            ' Same dd-MMM-yy pattern as the other dates, so all teacher dates on the card render
            ' alike under the current UI culture. A missing date falls through to the empty
            ' result.
            If PrimaryTeacherID_DBSCheckSubmit.HasValue Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_DBSCheckSubmit)
            Return result
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DBSCheckSubmit", displayName) = False Then
                ' Label key "DBSCheckSubmit"; a user label via UserGetLabelDsc takes precedence.
                displayName = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_DBSCheckSubmit] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheckSubmit")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Edit mode hides the field when no submit date is recorded or no teacher
                        ' lookup exists.
                        If PrimaryTeacherID_DBSCheckSubmit.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets a DBS Check reference
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckRef As String
        Get
            ' For string fields, the design-mode placeholder is the field name in parentheses, so
            ' the designer shows which column a control is bound to.
            If Bootstrapper.isDesignMode = True Then Return "(DBSCheckRef Value)"
            ' Returns Nothing rather than an empty string when the lookup is absent. The MaxLength
            ' of 30 on VSEditor is metadata only, and this getter does not check length.
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.DBSCheckRef
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSCheckRef_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DBSCheckRef", displayName) = False Then
                ' Label key "DBSCheckRef"; the second argument is the spaced text "DBSCheck Ref".
                displayName = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_DBSCheckRef] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheckRef")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Visual Basic, comparing a String with "" using = treats Nothing as
                        ' equal to the empty string. Both a missing lookup and a blank reference
                        ' therefore hide the field in Edit mode.
                        If PrimaryTeacherID_DBSCheckRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the date the DBSForm was Sent To Contact
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate As Date?
        Get
            ' Design-time placeholder date; at run time the value comes straight from the lookup's
            ' DBSFormSentToContactDate.
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.DBSFormSentToContactDate
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("PrimaryTeacherID_DBSFormSentToContactDate", result) = True Then Return result
            ' Only a present date is formatted, with dd-MMM-yy under CurrentUICulture. A missing
            ' date yields an empty string, not Nothing, so bound text controls always get a
            ' string.
            If PrimaryTeacherID_DBSFormSentToContactDate.HasValue Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_DBSFormSentToContactDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DBSFormSentToContactDate", displayName) = False Then
                ' Label key "DBSFormSentToContactDate", used only when the user label hook returns
                ' False.
                displayName = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_DBSFormSentToContactDate] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSFormSentToContactDate")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Edit mode hides the sent date when it is absent. Other modes show the
                        ' field with an empty formatted value.
                        If PrimaryTeacherID_DBSFormSentToContactDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the date the DBSForm was Returned From Contact
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            ' The design-mode check runs first, so the lookup is never dereferenced at design
            ' time.
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.DBSFormReturnedFromContactDate
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim result As String = ""
            ' The user formatting hook is keyed by the full property name
            ' "PrimaryTeacherID_DBSFormReturnedFromContactDate", like the other hook calls in this
            ' class.
            If Me.UserGetFormattedValue("PrimaryTeacherID_DBSFormReturnedFromContactDate", result) = True Then Return result
            ' The built-in format mirrors the sent date, so the sent and returned dates render in
            ' the same dd-MMM-yy form side by side.
            If PrimaryTeacherID_DBSFormReturnedFromContactDate.HasValue Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_DBSFormReturnedFromContactDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DBSFormReturnedFromContactDate", displayName) = False Then
                displayName = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_DBSFormReturnedFromContactDate] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSFormReturnedFromContactDate")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Hidden in Edit mode when no return date is recorded; visible in all
                        ' other modes.
                        If PrimaryTeacherID_DBSFormReturnedFromContactDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets DBS Check notes
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckNotes As String
        Get
            ' The placeholder follows the parenthesised field-name pattern. MaxLength 255 on the
            ' attribute describes the column, not a limit applied here.
            If Bootstrapper.isDesignMode = True Then Return "(DBSCheckNotes Value)"
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            ' The notes text is returned exactly as held by the lookup, with no trimming or
            ' formatting.
            Return PrimaryTeacherID_TeacherLK.DBSCheckNotes
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_DBSCheckNotes_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_DBSCheckNotes", displayName) = False Then
                ' Label key "DBSCheckNotes"; the second argument inserts a space after "DBSCheck".
                displayName = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_DBSCheckNotes] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheckNotes")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing or an empty notes string both compare equal to "", so either one
                        ' hides the notes in Edit mode.
                        If PrimaryTeacherID_DBSCheckNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Get the BOPA Expiry Date
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property PrimaryTeacherID_BOPAExpires As Date?
        Get
            ' Design-mode placeholder date for the BOPA expiry; a run-time value needs a loaded
            ' teacher lookup.
            If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.BOPAExpires
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_BOPAExpires_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("PrimaryTeacherID_BOPAExpires", result) = True Then Return result
            ' The expiry is formatted like the other dates. Without a date and without a hook
            ' result, the empty string is returned.
            If PrimaryTeacherID_BOPAExpires.HasValue Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_BOPAExpires)
            Return result
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_BOPAExpires_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_BOPAExpires", displayName) = False Then
                ' Key and second argument are both "BOPAExpires", with no spacing added.
                displayName = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_BOPAExpires] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_BOPAExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_BOPAExpires")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the field shows only when an expiry date exists.
                        If PrimaryTeacherID_BOPAExpires.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Get the BOPA Local Authority
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property PrimaryTeacherID_BOPALocalAuthority As Guid?
        Get
            ' Design mode returns a fixed placeholder Guid, as for the other Guid-typed teacher
            ' fields.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            ' The result is the lookup's Guid? as stored. No name or description for it is
            ' resolved in this class.
            Return PrimaryTeacherID_TeacherLK.BOPALocalAuthority
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_BOPALocalAuthority_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_BOPALocalAuthority", displayName) = False Then
                ' Label key "BOPALocalAuthority"; the second argument spaces only before
                ' "Authority".
                displayName = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_BOPALocalAuthority] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_BOPALocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_BOPALocalAuthority")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An absent Guid hides the field in Edit mode, and a missing teacher
                        ' lookup produces exactly that absence.
                        If PrimaryTeacherID_BOPALocalAuthority.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the NI Number (Optional)
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property PrimaryTeacherID_NINumber As String
        Get
            ' The placeholder text stands in for the NI number at design time. MaxLength 20
            ' appears only on the VSEditor attribute.
            If Bootstrapper.isDesignMode = True Then Return "(NINumber Value)"
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            ' Returned unchanged from the lookup, with no masking or formatting applied in this
            ' getter.
            Return PrimaryTeacherID_TeacherLK.NINumber
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_NINumber_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_NINumber", displayName) = False Then
                ' Key and second argument are both "NINumber".
                displayName = EnsembleViewModel.GetTextString("NINumber", "NINumber")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_NINumber] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_NINumber")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Uses the VB string comparison that treats Nothing as "", so a missing or
                        ' blank NI number hides the field in Edit mode.
                        If PrimaryTeacherID_NINumber = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets this teachers Job Role
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property PrimaryTeacherID_JobRole As Guid?
        Get
            ' Another Guid-typed lookup field: a fixed placeholder at design time and Nothing
            ' without a teacher lookup.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.JobRole
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_JobRole_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_JobRole", displayName) = False Then
                ' Label key "JobRole", with "Job Role" as the second argument.
                displayName = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_JobRole] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_JobRole")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Hidden in Edit mode when the job role Guid is absent.
                        If PrimaryTeacherID_JobRole.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets this teachers title
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property PrimaryTeacherID_Title As String
        Get
            ' Title, FirstName, Email and WorkEmail name tblContact in VSEditor rather than
            ' tblTeacher, yet they are read from the same PrimaryTeacherID_TeacherLK object as the
            ' teacher columns.
            If Bootstrapper.isDesignMode = True Then Return "(Title Value)"
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.Title
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_Title_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_Title", displayName) = False Then
                ' Key and second argument are both "Title".
                displayName = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_Title] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_Title")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A missing teacher lookup and an empty title both satisfy the = "" test
                        ' in Edit mode, so both hide the field.
                        If PrimaryTeacherID_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the teachers First Name
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PrimaryTeacherID_FirstName As String
        Get
            ' The placeholder follows the parenthesised-name pattern; MaxLength 30 is attribute
            ' metadata only.
            If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.FirstName
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_FirstName_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_FirstName", displayName) = False Then
                ' Label key "FirstName", with "First Name" as the second argument.
                displayName = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_FirstName] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_FirstName")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a blank or missing first name hides the field; in other
                        ' modes it shows even when blank.
                        If PrimaryTeacherID_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the teachers Email address
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PrimaryTeacherID_Email As String
        Get
            ' Design-time placeholder; at run time the value is taken as is from the lookup's
            ' Email.
            If Bootstrapper.isDesignMode = True Then Return "(Email Value)"
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.Email
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_Email_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_Email", displayName) = False Then
                ' Key and second argument are both "Email".
                displayName = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return displayName
        End Get
    End Property

    ''' <summary>
    ''' Returns true if [PrimaryTeacherID_Email] should be visible (useful for hiding/showing bound controls) 
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_Email")
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.Null
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The Nothing-equals-"" rule applies here too: an absent lookup and an
                        ' empty address both hide the field in Edit mode.
                        If PrimaryTeacherID_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Event 1:M Teacher :PrimaryTeacherID"
    ''' <summary>
    ''' Gets the teachers Work Email address
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property PrimaryTeacherID_WorkEmail As String
        Get
            ' The work address is read from the same lookup object as the personal Email, under
            ' its own WorkEmail member.
            If Bootstrapper.isDesignMode = True Then Return "(WorkEmail Value)"
            If PrimaryTeacherID_TeacherLK Is Nothing Then Return Nothing
            Return PrimaryTeacherID_TeacherLK.WorkEmail
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_WorkEmail_Label As String
        Get
            Dim displayName As String = ""
            If Me.UserGetLabelDsc("PrimaryTeacherID_WorkEmail", displayName) = False Then
                ' Label key "WorkEmail", with "Work Email" as the second argument. It is used only
                ' when UserGetLabelDsc returns False.
                displayName = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return displayName
        End Get
    End Property

#End Region

#End Region

#End Region


End Class
