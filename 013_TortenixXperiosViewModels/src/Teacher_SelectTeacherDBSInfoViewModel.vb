' Wraps one row model of teacher DBS and contact data as a bindable list item that belongs to a
' Teacher_SelectTeacherDBSInfoViewModelCollection, and exposes each field with companion label,
' visibility and tooltip properties, plus formatted-text and checkbox properties for the dates.
' Reads go through the typed ItemModel unless design mode is on, when each getter returns a fixed
' value and never touches a model. Every data setter runs the same chain: update the model through
' ChangePropertyValue, raise notifications only when that call returns True, mark the model and
' this item modified, flag the parent collection if attached, then report the old value to
' PropertyModified. Labels, tooltips, visibility and formatting first ask the base-class user-code
' hooks and fall back to XperiosLanguage strings or the built-in rules here. The constructor links
' the item to its collection before InitialiseViewModel runs, and ParentCollection, Attached and
' RootViewModel all depend on that link.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class Teacher_SelectTeacherDBSInfoViewModel
    Inherits ListItemBaseViewModel

#Region "Parent Collection"

    ''' <summary>
    ''' Shadows the base member with a typed view of ParentListCollection. CType gives Nothing when
    ''' no parent was assigned, which is the case in design mode because the constructor skips the
    ''' assignment. It throws if the base holds a collection of another type. Setters and
    ''' RootViewModel both read the parent through this property.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As Teacher_SelectTeacherDBSInfoViewModelCollection
        Get
            Return CType(Me.ParentListCollection, Teacher_SelectTeacherDBSInfoViewModelCollection)
        End Get
    End Property

#End Region

#Region "ItemModel Property"

    ''' <summary>
    ''' Typed view over ItemModelBase: the setter stores any object into the base field, and the
    ''' getter's CType returns Nothing when nothing is stored. Every data property reads and writes
    ''' through this property, so replacing the model changes what every getter returns. It raises
    ''' no notifications by itself.
    ''' </summary>
    Public Shadows Property ItemModel As Teacher_SelectTeacherDBSInfoModel
        Get
            Return CType(Me.ItemModelBase, Teacher_SelectTeacherDBSInfoModel)
        End Get
        Set
            Me.ItemModelBase = Value
        End Set
    End Property

#End Region

#Region "Teacher_SelectTeacherDBSInfo Properties"


    ''' <summary>
    ''' The attribute names the tblContact table and the ContactID column. The property itself is a
    ''' non-nullable Guid, so, unlike the nullable ZendevioContactID, it has no IsChecked or
    ''' Formatted companion.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            Dim ReturnValue As Guid

            ' Design mode is tested before the model so that a designer never needs an ItemModel
            ' instance to render this field.
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.ContactID
            Else
                ' Assigning Nothing to a non-nullable Guid yields the type's default value, not a
                ' null, so this getter can never return Nothing to a binding.
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' With no model attached the assignment is silently dropped: no notification, no
            ' modified flags and no PropertyModified call.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the pre-change value and not the new one.
                Dim OrigValue = Me.ItemModel.ContactID
                ' Only the notification is conditional on the True result; the marking steps that
                ' follow run even when the new value equals the old one.
                If ChangePropertyValue(Of Guid)(Me.ItemModel.ContactID, Value, "ContactID") = True Then
                    RaisePropertyChanged("ContactID")
                End If
                ' Runs whether or not the value actually changed, so assigning an identical ID
                ' still leaves the model marked as modified.
                Me.ItemModel.MarkAsModified()
                ' Only attached items push the dirty flag up to the collection. A detached item
                ' changes its own model and flags but leaves the collection's Modified untouched.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                ' Sets the item-level flag on the base class explicitly, so it is clear which
                ' member is written.
                MyBase.Modified = True
                ' Called last, after the model and all flags are updated, so any handler reached
                ' through it sees the finished state along with the original value.
                PropertyModified("ContactID", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption text for the ContactID field, recomputed on every read with no caching.
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim CaptionText As String = ""
            ' UserGetLabelDsc fills CaptionText and returns whether user code supplied a label. On
            ' False the language lookup uses the property name as its key, and its second argument
            ' is the English text used when the key has no translation.
            If Me.UserGetLabelDsc("ContactID", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two stages: user code may force Hide or Show, and only
    ''' Notspecified falls through to the view-mode rules.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For ContactID every listed view mode shows the field, and any unlisted mode
                    ' reaches the Return True after the inner Select, so under Notspecified the
                    ' field is always visible.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            Return True
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field, which is the opposite of the default inside the Notspecified branch.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ContactID. The user-defined text wins whenever it is non-empty.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ContactID")
            ' An empty result from UserDefinedToolTip means no user text. The fallback key adds
            ' the _ToolTip suffix so that it never collides with the label key of the same field.
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 100 for tblContact.ContactName, but this setter does
    ''' not check length; any limit is applied wherever the attribute is read.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(ContactName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.ContactName
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Assigning Nothing is ignored entirely, so bound code can blank this field only by
            ' assigning an empty string.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.ContactName
                    ' Here ChangePropertyValue is called with the String type argument; its True
                    ' result is the only thing that gates the ContactName notification.
                    If ChangePropertyValue(Of String)(Me.ItemModel.ContactName, Value, "ContactName") = True Then
                        RaisePropertyChanged("ContactName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("ContactName", OrigValue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("ContactName", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Unlike ContactID, ContactName is hidden in View mode when it holds no text.
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            ' In Visual Basic, Nothing = "" evaluates True. A model value of
                            ' Nothing and a value of "" therefore both return False here, while a
                            ' value such as " " (a single space) stays visible.
                            If Me.ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ContactName")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSCheck. The result is an empty string when user code supplies nothing and
    ''' no date is stored, and never Nothing.
    ''' </summary>
    Public ReadOnly Property DBSCheck_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' UserGetFormattedValue may fill FormattedValue and return True, which skips the
            ' built-in formatting completely, even when DBSCheck has a value.
            If Me.UserGetFormattedValue("DBSCheck", FormattedValue) = False Then
                If Me.DBSCheck IsNot Nothing Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation taken
                    ' from the current UI culture (not CurrentCulture), and a two-digit year,
                    ' joined by hyphens. The time part of the date is not shown.
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSCheck)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column of tblTeacher. It backs DBSCheck_Formatted, DBSCheck_IsChecked and
    ''' DBSCheck_Visible, which all derive their state from this value.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public Property DBSCheck As Date?
        Get
            Dim ReturnValue As Date?

            If Bootstrapper.IsDesignMode Then
                ReturnValue = CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Both branches hand back the model's nullable value unchanged, so the result is
                ' either the stored date or Nothing.
                If Me.ItemModel.DBSCheck.HasValue Then
                    ReturnValue = Me.ItemModel.DBSCheck
                Else
                    ReturnValue = Nothing
                End If
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Unlike the string setters, Nothing is accepted here and clears the stored date,
            ' which is how DBSCheck_IsChecked unticks the box.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue = Me.ItemModel.DBSCheck
                ' When the date changes, the formatted text and the View-mode visibility both
                ' depend on it, so both are notified alongside DBSCheck itself.
                If ChangePropertyValue(Of Date?)(Me.ItemModel.DBSCheck, Value, "DBSCheck") = True Then
                    RaisePropertyChanged("DBSCheck")
                    RaisePropertyChanged("DBSCheck_Formatted")
                    RaisePropertyChanged("DBSCheck_Visible")
                End If
                ' The model is marked modified even when the value is unchanged, so
                ' DBSCheck_IsChecked, which always assigns, always leaves the row dirty.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                PropertyModified("DBSCheck", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback English caption repeats the key text, so without a translation the label shows
    ''' the raw field name.
    ''' </summary>
    Public ReadOnly Property DBSCheck_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DBSCheck", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of DBSCheck: ticked means a date is stored. It holds no state of its own and
    ''' is derived from the date on every read.
    ''' </summary>
    Public Property DBSCheck_IsChecked As Boolean
        Get
            Return Me.DBSCheck IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old state is captured as a Boolean before the date is touched, because
            ' PropertyModified for this property logs checkbox states rather than dates.
            Dim OrigValue = Me.DBSCheck IsNot Nothing
            If value = True Then
                ' Ticking stores today's local date with the time stripped, and it overwrites any
                ' existing date, even when the box was already ticked.
                Me.DBSCheck = Date.Now.Date
            Else
                ' This goes through the DBSCheck setter, which accepts Nothing and raises
                ' DBSCheck, DBSCheck_Formatted and DBSCheck_Visible when the date actually
                ' changes.
                Me.DBSCheck = Nothing
            End If
            ' Only this setter raises DBSCheck_IsChecked; assigning DBSCheck directly does not, so
            ' a binding on the checkbox refreshes only when the change comes through here.
            RaisePropertyChanged("DBSCheck_IsChecked")
            RaisePropertyChanged("DBSCheck_Visible")
            ' One tick therefore produces two PropertyModified calls: the date setter reports
            ' DBSCheck with the old date, and this line reports DBSCheck_IsChecked with the old
            ' Boolean.
            PropertyModified("DBSCheck_IsChecked", OrigValue)
        End Set
    End Property

    ''' <summary>
    ''' Same two-stage rule as the text fields, except that in View mode the test is whether a date
    ''' exists, not whether text is empty.
    ''' </summary>
    Public ReadOnly Property DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            ' With a nullable date, Is Nothing is true only when no value is
                            ' stored, so any stored date shows the field in View mode.
                            If Me.DBSCheck Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DBSCheck, built with the same user-first, language-fallback lookup as the other
    ''' fields.
    ''' </summary>
    Public ReadOnly Property DBSCheck_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DBSCheck")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DBSCheck_ToolTip", "Enter DBSCheck")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 255 for tblTeacher.DBSCheckNotes; this setter does not
    ''' enforce it.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public Property DBSCheckNotes As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(DBSCheckNotes Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.DBSCheckNotes
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' As with the other string fields, assigning Nothing is ignored, so only an empty
            ' string clears the notes.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.DBSCheckNotes
                    If ChangePropertyValue(Of String)(Me.ItemModel.DBSCheckNotes, Value, "DBSCheckNotes") = True Then
                        RaisePropertyChanged("DBSCheckNotes")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("DBSCheckNotes", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the notes field, drawn from user code first and then the language string.
    ''' </summary>
    Public ReadOnly Property DBSCheckNotes_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DBSCheckNotes", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the notes are Nothing or empty, and always shown in Edit and
    ''' AddNew.
    ''' </summary>
    Public ReadOnly Property DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            ' This read goes through the DBSCheckNotes getter, so in design mode
                            ' it sees the fixed design text and the field shows.
                            If Me.DBSCheckNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the notes field.
    ''' </summary>
    Public ReadOnly Property DBSCheckNotes_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DBSCheckNotes")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DBSCheckNotes_ToolTip", "Enter DBSCheck Notes")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 30 for tblTeacher.DBSCheckRef; nothing here truncates
    ''' or rejects longer input.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public Property DBSCheckRef As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(DBSCheckRef Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.DBSCheckRef
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' A Nothing assignment leaves the reference, the model and all modified flags
            ' unchanged.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.DBSCheckRef
                    If ChangePropertyValue(Of String)(Me.ItemModel.DBSCheckRef, Value, "DBSCheckRef") = True Then
                        RaisePropertyChanged("DBSCheckRef")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("DBSCheckRef", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the reference field.
    ''' </summary>
    Public ReadOnly Property DBSCheckRef_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DBSCheckRef", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' The View-mode rule hides an empty reference, so a read-only screen shows this field only
    ''' once a reference has been entered.
    ''' </summary>
    Public ReadOnly Property DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.DBSCheckRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the reference field.
    ''' </summary>
    Public ReadOnly Property DBSCheckRef_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DBSCheckRef")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DBSCheckRef_ToolTip", "Enter DBSCheck Ref")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DBSCheck_Formatted: a user override first, then dd-MMM-yy in the UI culture,
    ''' and an empty string when no date is stored.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("DBSCheckSubmit", FormattedValue) = False Then
                ' Checks the getter rather than the model, so design mode formats the fixed design
                ' date instead of returning an empty string.
                If Me.DBSCheckSubmit IsNot Nothing Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSCheckSubmit)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column of tblTeacher. Its IsChecked, Formatted and Visible companions follow
    ''' exactly the pattern described for DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public Property DBSCheckSubmit As Date?
        Get
            Dim ReturnValue As Date?

            If Bootstrapper.IsDesignMode Then
                ReturnValue = CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.DBSCheckSubmit.HasValue Then
                    ReturnValue = Me.ItemModel.DBSCheckSubmit
                Else
                    ReturnValue = Nothing
                End If
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Assigning Nothing clears the date. Nothing is notified or marked when there is no
            ' model.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue = Me.ItemModel.DBSCheckSubmit
                ' The three notifications cover every property whose value is computed from
                ' DBSCheckSubmit except DBSCheckSubmit_IsChecked, which only its own setter
                ' raises.
                If ChangePropertyValue(Of Date?)(Me.ItemModel.DBSCheckSubmit, Value, "DBSCheckSubmit") = True Then
                    RaisePropertyChanged("DBSCheckSubmit")
                    RaisePropertyChanged("DBSCheckSubmit_Formatted")
                    RaisePropertyChanged("DBSCheckSubmit_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                PropertyModified("DBSCheckSubmit", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the submission date.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DBSCheckSubmit", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of DBSCheckSubmit: ticked means a date is stored.
    ''' </summary>
    Public Property DBSCheckSubmit_IsChecked As Boolean
        Get
            Return Me.DBSCheckSubmit IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captures the pre-change ticked state for the PropertyModified call below.
            Dim OrigValue = Me.DBSCheckSubmit IsNot Nothing
            If value = True Then
                ' Ticking always replaces the stored submission date with today's date, so
                ' re-ticking a ticked box moves the date forward.
                Me.DBSCheckSubmit = Date.Now.Date
            Else
                Me.DBSCheckSubmit = Nothing
            End If
            ' Raised unconditionally, even when the box state did not change.
            RaisePropertyChanged("DBSCheckSubmit_IsChecked")
            RaisePropertyChanged("DBSCheckSubmit_Visible")
            PropertyModified("DBSCheckSubmit_IsChecked", OrigValue)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the field is shown only when a submission date exists.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.DBSCheckSubmit Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the submission date.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DBSCheckSubmit")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DBSCheckSubmit_ToolTip", "Enter DBSCheck Submit")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSFormReturnedFromContactDate; an empty string when no override exists and
    ''' no date is stored.
    ''' </summary>
    Public ReadOnly Property DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The user-code hook is keyed by the data property name, not by the _Formatted name.
            If Me.UserGetFormattedValue("DBSFormReturnedFromContactDate", FormattedValue) = False Then
                If Me.DBSFormReturnedFromContactDate IsNot Nothing Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSFormReturnedFromContactDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column of tblTeacher, with the same getter and setter pattern as the other
    ''' dates.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public Property DBSFormReturnedFromContactDate As Date?
        Get
            Dim ReturnValue As Date?

            If Bootstrapper.IsDesignMode Then
                ReturnValue = CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.DBSFormReturnedFromContactDate.HasValue Then
                    ReturnValue = Me.ItemModel.DBSFormReturnedFromContactDate
                Else
                    ReturnValue = Nothing
                End If
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' A Nothing value clears the date; the whole assignment is skipped when no model is
            ' present.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue = Me.ItemModel.DBSFormReturnedFromContactDate
                ' The Formatted and Visible names are raised only when ChangePropertyValue returns
                ' True, so an unchanged date produces no UI refresh even though the model is still
                ' marked modified below.
                If ChangePropertyValue(Of Date?)(Me.ItemModel.DBSFormReturnedFromContactDate, Value, "DBSFormReturnedFromContactDate") = True Then
                    RaisePropertyChanged("DBSFormReturnedFromContactDate")
                    RaisePropertyChanged("DBSFormReturnedFromContactDate_Formatted")
                    RaisePropertyChanged("DBSFormReturnedFromContactDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                PropertyModified("DBSFormReturnedFromContactDate", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the form-returned date.
    ''' </summary>
    Public ReadOnly Property DBSFormReturnedFromContactDate_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DBSFormReturnedFromContactDate", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over DBSFormReturnedFromContactDate. It is ticked whenever a date exists, whatever
    ''' that date is.
    ''' </summary>
    Public Property DBSFormReturnedFromContactDate_IsChecked As Boolean
        Get
            Return Me.DBSFormReturnedFromContactDate IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The pre-change state is a Boolean and is passed to PropertyModified under the
            ' IsChecked name.
            Dim OrigValue = Me.DBSFormReturnedFromContactDate IsNot Nothing
            If value = True Then
                ' Stamps today's date, replacing any earlier date, whether or not the box was
                ' already ticked.
                Me.DBSFormReturnedFromContactDate = Date.Now.Date
            Else
                Me.DBSFormReturnedFromContactDate = Nothing
            End If
            ' These notifications are raised even if the date setter changed nothing.
            RaisePropertyChanged("DBSFormReturnedFromContactDate_IsChecked")
            RaisePropertyChanged("DBSFormReturnedFromContactDate_Visible")
            PropertyModified("DBSFormReturnedFromContactDate_IsChecked", OrigValue)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the field hides when no returned date is stored.
    ''' </summary>
    Public ReadOnly Property DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.DBSFormReturnedFromContactDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the form-returned date.
    ''' </summary>
    Public ReadOnly Property DBSFormReturnedFromContactDate_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DBSFormReturnedFromContactDate")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate_ToolTip", "Enter DBSForm Returned From Contact Date")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSFormSentToContactDate, following the same override-then-format order as
    ''' the other date fields.
    ''' </summary>
    Public ReadOnly Property DBSFormSentToContactDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("DBSFormSentToContactDate", FormattedValue) = False Then
                If Me.DBSFormSentToContactDate IsNot Nothing Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DBSFormSentToContactDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column of tblTeacher. Its setter, checkbox and visibility rules match
    ''' DBSFormReturnedFromContactDate.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public Property DBSFormSentToContactDate As Date?
        Get
            Dim ReturnValue As Date?

            If Bootstrapper.IsDesignMode Then
                ReturnValue = CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.DBSFormSentToContactDate.HasValue Then
                    ReturnValue = Me.ItemModel.DBSFormSentToContactDate
                Else
                    ReturnValue = Nothing
                End If
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Without a model the value is discarded and no event or flag is raised.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue = Me.ItemModel.DBSFormSentToContactDate
                ' Notifies the formatted text and visibility together with the date, because both
                ' are computed from it.
                If ChangePropertyValue(Of Date?)(Me.ItemModel.DBSFormSentToContactDate, Value, "DBSFormSentToContactDate") = True Then
                    RaisePropertyChanged("DBSFormSentToContactDate")
                    RaisePropertyChanged("DBSFormSentToContactDate_Formatted")
                    RaisePropertyChanged("DBSFormSentToContactDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                PropertyModified("DBSFormSentToContactDate", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the form-sent date.
    ''' </summary>
    Public ReadOnly Property DBSFormSentToContactDate_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DBSFormSentToContactDate", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over DBSFormSentToContactDate, derived from whether a date exists.
    ''' </summary>
    Public Property DBSFormSentToContactDate_IsChecked As Boolean
        Get
            Return Me.DBSFormSentToContactDate IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old ticked state is saved first so that the log entry reflects the state before
            ' the date setter ran.
            Dim OrigValue = Me.DBSFormSentToContactDate IsNot Nothing
            If value = True Then
                ' Today's date without a time part. Any existing sent date is lost when the box is
                ' ticked again.
                Me.DBSFormSentToContactDate = Date.Now.Date
            Else
                Me.DBSFormSentToContactDate = Nothing
            End If
            ' Notified here rather than in the date setter, so direct writes to the date leave
            ' checkbox bindings stale until they re-read.
            RaisePropertyChanged("DBSFormSentToContactDate_IsChecked")
            RaisePropertyChanged("DBSFormSentToContactDate_Visible")
            PropertyModified("DBSFormSentToContactDate_IsChecked", OrigValue)
        End Set
    End Property

    ''' <summary>
    ''' View mode shows the field only when a sent date exists; Edit and AddNew always show it.
    ''' </summary>
    Public ReadOnly Property DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.DBSFormSentToContactDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the form-sent date.
    ''' </summary>
    Public ReadOnly Property DBSFormSentToContactDate_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DBSFormSentToContactDate")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate_ToolTip", "Enter DBSForm Sent To Contact Date")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 12 for tblTeacher.DfEENo; this setter does not validate
    ''' length or format.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public Property DfEENo As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(DfEENo Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.DfEENo
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Nothing is ignored, so the value can only be blanked by assigning an empty string.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.DfEENo
                    If ChangePropertyValue(Of String)(Me.ItemModel.DfEENo, Value, "DfEENo") = True Then
                        RaisePropertyChanged("DfEENo")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("DfEENo", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback caption is the literal English default text passed to the language lookup.
    ''' </summary>
    Public ReadOnly Property DfEENo_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("DfEENo", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when the value is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.DfEENo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the DfEENo field.
    ''' </summary>
    Public ReadOnly Property DfEENo_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("DfEENo")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("DfEENo_ToolTip", "Enter Df EENo")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 30 for tblContact.FirstName, which lives on the contact
    ''' table rather than the teacher table.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(FirstName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.FirstName
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' A Nothing assignment is dropped before the model is examined.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.FirstName
                    If ChangePropertyValue(Of String)(Me.ItemModel.FirstName, Value, "FirstName") = True Then
                        RaisePropertyChanged("FirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("FirstName", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the first name.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("FirstName", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' View mode hides an empty first name; Edit and AddNew always show it so that it can be
    ''' entered.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the first name.
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("FirstName")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 30 for tblContact.LastName; this setter does not apply
    ''' the limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(LastName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.LastName
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Assigning Nothing leaves the last name and every modified flag untouched.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.LastName
                    If ChangePropertyValue(Of String)(Me.ItemModel.LastName, Value, "LastName") = True Then
                        RaisePropertyChanged("LastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("LastName", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the last name.
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("LastName", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Follows the same visibility rule as FirstName; each field is tested on its own, so one can
    ''' be hidden while the other shows.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the last name.
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("LastName")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 20 for tblContact.Mobile1; the number is stored as free
    ''' text with no format check here.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Mobile1 As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(Mobile1 Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.Mobile1
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Nothing is ignored, so the number can only be cleared by assigning an empty string.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.Mobile1
                    If ChangePropertyValue(Of String)(Me.ItemModel.Mobile1, Value, "Mobile1") = True Then
                        RaisePropertyChanged("Mobile1")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("Mobile1", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the mobile number.
    ''' </summary>
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("Mobile1", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when no number is stored.
    ''' </summary>
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the mobile number.
    ''' </summary>
    Public ReadOnly Property Mobile1_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("Mobile1")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("Mobile1_ToolTip", "Enter Mobile 1")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Display text for SafeguardingTraining, using the same dd-MMM-yy UI-culture format unless
    ''' user code supplies a value.
    ''' </summary>
    Public ReadOnly Property SafeguardingTraining_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("SafeguardingTraining", FormattedValue) = False Then
                If Me.SafeguardingTraining IsNot Nothing Then
                    FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SafeguardingTraining)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column of tblTeacher with the same getter, setter and checkbox pattern as the
    ''' DBS dates.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public Property SafeguardingTraining As Date?
        Get
            Dim ReturnValue As Date?

            If Bootstrapper.IsDesignMode Then
                ReturnValue = CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.SafeguardingTraining.HasValue Then
                    ReturnValue = Me.ItemModel.SafeguardingTraining
                Else
                    ReturnValue = Nothing
                End If
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Assigning Nothing clears the training date; the write is skipped when there is no
            ' model.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue = Me.ItemModel.SafeguardingTraining
                ' When the date changes, its formatted text and View-mode visibility are notified
                ' along with it.
                If ChangePropertyValue(Of Date?)(Me.ItemModel.SafeguardingTraining, Value, "SafeguardingTraining") = True Then
                    RaisePropertyChanged("SafeguardingTraining")
                    RaisePropertyChanged("SafeguardingTraining_Formatted")
                    RaisePropertyChanged("SafeguardingTraining_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                PropertyModified("SafeguardingTraining", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the training date.
    ''' </summary>
    Public ReadOnly Property SafeguardingTraining_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("SafeguardingTraining", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over SafeguardingTraining, ticked whenever a date is stored.
    ''' </summary>
    Public Property SafeguardingTraining_IsChecked As Boolean
        Get
            Return Me.SafeguardingTraining IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Saves the old checkbox state before the date setter runs.
            Dim OrigValue = Me.SafeguardingTraining IsNot Nothing
            If value = True Then
                ' Ticking records today's date and overwrites any earlier training date.
                Me.SafeguardingTraining = Date.Now.Date
            Else
                Me.SafeguardingTraining = Nothing
            End If
            ' Raised even when the date setter made no change.
            RaisePropertyChanged("SafeguardingTraining_IsChecked")
            RaisePropertyChanged("SafeguardingTraining_Visible")
            PropertyModified("SafeguardingTraining_IsChecked", OrigValue)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when no training date exists.
    ''' </summary>
    Public ReadOnly Property SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.SafeguardingTraining Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the training date.
    ''' </summary>
    Public ReadOnly Property SafeguardingTraining_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("SafeguardingTraining")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("SafeguardingTraining_ToolTip", "Enter Safeguarding Training")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column of tblContact. It has IsChecked and Visible companions but no Formatted
    ''' one.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public Property ZendevioContactID As Guid?
        Get
            Dim ReturnValue As Guid?

            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Either branch returns the model's nullable value, so the result is the stored ID
                ' or Nothing.
                If Me.ItemModel.ZendevioContactID.HasValue Then
                    ReturnValue = Me.ItemModel.ZendevioContactID
                Else
                    ReturnValue = Nothing
                End If
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Nothing is accepted and clears the ID; with no model the assignment is dropped.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue = Me.ItemModel.ZendevioContactID
                ' Only the value and its visibility are notified, since no formatted text is
                ' derived from this ID.
                If ChangePropertyValue(Of Guid?)(Me.ItemModel.ZendevioContactID, Value, "ZendevioContactID") = True Then
                    RaisePropertyChanged("ZendevioContactID")
                    RaisePropertyChanged("ZendevioContactID_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                PropertyModified("ZendevioContactID", OrigValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the ID field.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("ZendevioContactID", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date checkboxes, ticking this one never creates a value, so it can only report or
    ''' clear an existing ID.
    ''' </summary>
    Public Property ZendevioContactID_IsChecked As Boolean
        Get
            Return Me.ZendevioContactID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The pre-change state is captured for the PropertyModified call at the end.
            Dim OrigValue = Me.ZendevioContactID IsNot Nothing
            ' Unticking clears the ID through the setter, which notifies only if an ID was
            ' actually stored.
            If value = False Then
                Me.ZendevioContactID = Nothing
            Else
                ' Ticking keeps the stored contact ID; only an empty box stays empty.
                If Not Me.ZendevioContactID.HasValue Then Me.ZendevioContactID = Nothing
            End If
            ' The checkbox binding is refreshed even when ticking left an empty ID unset, so the
            ' box reverts to unticked on the next read.
            RaisePropertyChanged("ZendevioContactID_IsChecked")
            RaisePropertyChanged("ZendevioContactID_Visible")
            ' Logged under the IsChecked name with the old Boolean state, separately from any
            ' ZendevioContactID entry written by the ID setter.
            PropertyModified("ZendevioContactID_IsChecked", OrigValue)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the field shows only when an ID is stored.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the ID field.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ZendevioContactID")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("ZendevioContactID_ToolTip", "Enter Zendevio Contact ID")
            End If
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 100 for tblContact.WorkEmail; this setter does not
    ''' check the length or the address format.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public Property WorkEmail As String
        Get
            Dim ReturnValue As String

            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(WorkEmail Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                ReturnValue = Me.ItemModel.WorkEmail
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set
            ' Nothing is ignored, so the address can only be cleared by assigning an empty string.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue = Me.ItemModel.WorkEmail
                    If ChangePropertyValue(Of String)(Me.ItemModel.WorkEmail, Value, "WorkEmail") = True Then
                        RaisePropertyChanged("WorkEmail")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    MyBase.Modified = True
                    PropertyModified("WorkEmail", OrigValue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the work email.
    ''' </summary>
    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim CaptionText As String = ""
            If Me.UserGetLabelDsc("WorkEmail", CaptionText) = False Then
                CaptionText = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return CaptionText
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when no address is stored.
    ''' </summary>
    Public ReadOnly Property WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.enumViewMode.View
                            If Me.WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.enumViewMode.Edit
                            Return True
                        Case TortenixCoreEnums.enumViewMode.AddNew
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the work email.
    ''' </summary>
    Public ReadOnly Property WorkEmail_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("WorkEmail")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("WorkEmail_ToolTip", "Enter Work Email")
            End If
            Return ToolTipText
        End Get
    End Property


#End Region

#Region "ViewModel SpecificOverrides"

    ''' <summary>
    ''' Delegates to the owning collection's root, so every item in one collection reports the same
    ''' root. An item with no parent, as in design mode, returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Links the item to its collection and initialises it. When Attach is True, ParentCollection
    ''' must not be Nothing, or adding to VmList fails.
    ''' </summary>
    Public Sub New(ParentCollection As Teacher_SelectTeacherDBSInfoViewModelCollection, Attach As Boolean)
        ' In design mode no parent is recorded and nothing is added, so ParentCollection and
        ' RootViewModel both return Nothing for design-time instances.
        If Bootstrapper.IsDesignMode = False Then           'Do NOT attach in DesignMode
            ' This assignment must come first because Me.ParentCollection on the Add line reads
            ' ParentListCollection; reversing the order would dereference Nothing.
            Me.ParentListCollection = ParentCollection
            ' Attached controls later behaviour: the setters push Modified up to the collection
            ' only when this flag is True.
            Me.Attached = Attach
            ' Attached items are added to the collection's VmList; a detached item keeps a parent
            ' reference but is not listed there.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set before InitialiseViewModel so that the item type description is already in place
        ' when initialisation runs.
        Me.ItemTypeDsc = "Teacher_SelectTeacherDBSInfos"
        ' Runs last, after the parent link, the attachment flag and the type description have all
        ' been set, in both design and normal mode.
        Me.InitialiseViewModel()
    End Sub

End Class
