' Exposes the fields of a tuition applicant record to a bound UI as properties, with a label,
' tooltip and, for some fields, a visibility flag, formatted text or check-box switch. Getters
' read from ItemModel when one is loaded, otherwise from LKTuitionApplicantViewModel by property
' name, and return placeholders in design mode. Setters write to ItemModel through
' ChangePropertyValue, raise change notifications for the property and the helper properties that
' depend on it, then flag the item, its parent collection and this view model as modified before
' reporting the old value to PropertyModified. Labels and tooltips try user overrides first, then
' localized strings with English defaults. Some members override PupilActivityViewModel; the
' others are declared here.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.Threading
Imports VelneNor.SDK

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The label comes from user configuration when UserGetLabelDsc finds one; otherwise it comes
    ''' from the language table under the bare field name, with the English text as fallback.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get

            'Label 'Leave Request Info'copied from base class 

            Dim lblDsc As String = ""

            ' UserGetLabelDsc fills lblDsc through its second argument only when it returns True,
            ' so lblDsc starts as "" and is replaced only on the False path.
            If UserGetLabelDsc("LeaveRequestInfo", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")

            Return lblDsc

        End Get
    End Property

    ''' <summary>
    ''' The tooltip takes the user-defined text when there is one; an empty result falls through to
    ''' the localized "_ToolTip" key.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get

            'ToolTip 'Leave Request Info'copied from base class 

            Dim ttip As String = UserDefinedToolTip("LeaveRequestInfo")

            ' In VB a Nothing string compares equal to "", so a missing user tooltip and an empty
            ' one both take the localized text.
            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' Reads follow a fixed order: a design-mode placeholder, then the loaded ItemModel, then the
    ''' lookup view model, then Nothing. Writes take effect only when an ItemModel is loaded.
    ''' </summary>
    Public Overrides Property LeaveRequestNotificationDate As Date?
        Get
            ' The string placeholder becomes a Date? through VB's implicit string-to-Date
            ' conversion, so how it is parsed depends on the culture in effect.
            If IsDesignMode Then Return "01-Jan-2000"
            ' Once an ItemModel exists it is the only source: a null date here returns Nothing and
            ' does not fall back to LKTuitionApplicantViewModel.
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.LeaveRequestNotificationDate.HasValue Then
                    Return Me.ItemModel.LeaveRequestNotificationDate
                End If
                Return Nothing
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                ' The lookup view model is read by property name, so this string must match the
                ' field name it exposes.
                Return LKTuitionApplicantViewModel.GetValue(Of Date?)("LeaveRequestNotificationDate")
            End If
            Return CType(Nothing, Date?)
        End Get
        Set(value As Date?)
            ' Without a loaded ItemModel the assignment is dropped silently. Nothing raises an
            ' event and no modified flag changes.
            If Me.ItemModel IsNot Nothing Then

                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified receives the value as it was before the write.
                Dim oldValue As Date? = Me.ItemModel.LeaveRequestNotificationDate

                ' Notifications are raised only when ChangePropertyValue returns True. The name
                ' argument is passed as a string and must match the property name.
                If Me.ChangePropertyValue(Me.ItemModel.LeaveRequestNotificationDate, value, "LeaveRequestNotificationDate") = True Then
                    RaisePropertyChanged("LeaveRequestNotificationDate")
                    ' The formatted and visibility helpers read this date, so bound controls must
                    ' be told to read them again along with the raw value.
                    RaisePropertyChanged("LeaveRequestNotificationDate_Formatted")
                    RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
                End If

                ' These modified flags are set even when ChangePropertyValue reported no change,
                ' so assigning the same value still marks the item, the parent collection (when
                ' attached) and this view model as modified.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True; a detached view model
                ' changes only its own flags.
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                ' PropertyModified runs after all flags are set, so any handler it reaches already
                ' sees the item as modified.
                Me.PropertyModified("LeaveRequestNotificationDate", oldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get

            'Label 'Date the leave request was made'copied from base class 

            Dim lblDsc As String = ""

            ' The language key is the field name, but the English fallback is the shorter
            ' "Notification", not the tooltip wording.
            If UserGetLabelDsc("LeaveRequestNotificationDate", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")

            Return lblDsc

        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get

            'ToolTip 'Date the leave request was made'copied from base class 

            Dim ttip As String = UserDefinedToolTip("LeaveRequestNotificationDate")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "Date the leave request was made")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' Narrative follows the same source order as the dates, but a string read from ItemModel is
    ''' returned as is, Nothing included.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            If IsDesignMode Then Return "(Narrative Value)"

            If ItemModel IsNot Nothing Then
                Return Me.ItemModel.Narrative
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("Narrative")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely for this string field, while "" is written
            ' through. Binding a cleared text box that yields Nothing therefore leaves the old
            ' text in place.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then

                    Dim oldValue As String = Me.ItemModel.Narrative

                    If Me.ChangePropertyValue(Me.ItemModel.Narrative, value, "Narrative") = True Then
                        RaisePropertyChanged("Narrative")
                    End If

                    ' As with the dates, the item is marked modified whether or not the text
                    ' changed.
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then ParentCollection.Modified = True
                    Modified = True

                    Me.PropertyModified("Narrative", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get

            'Label 'Narrative'copied from base class 

            Dim lblDsc As String = ""

            If UserGetLabelDsc("Narrative", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")

            Return lblDsc

        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get

            'ToolTip 'Narrative'copied from base class 

            Dim ttip As String = UserDefinedToolTip("Narrative")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' Notes uses the same read order as Narrative, and its value comes straight from
    ''' ItemModel.Notes when a model is loaded.
    ''' </summary>
    Public Overrides Property Notes As String
        Get
            If IsDesignMode Then Return "(Notes Value)"

            If ItemModel IsNot Nothing Then
                Return Me.ItemModel.Notes
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("Notes")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is discarded before ItemModel is checked, so Notes cannot be set
            ' back to Nothing through this property.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then

                    Dim oldValue As String = Me.ItemModel.Notes

                    If Me.ChangePropertyValue(Me.ItemModel.Notes, value, "Notes") = True Then
                        RaisePropertyChanged("Notes")
                    End If

                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then ParentCollection.Modified = True
                    Modified = True

                    Me.PropertyModified("Notes", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get

            'Label 'Notes'copied from base class 

            Dim lblDsc As String = ""

            If UserGetLabelDsc("Notes", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")

            Return lblDsc

        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get

            'ToolTip 'Notes'copied from base class 

            Dim ttip As String = UserDefinedToolTip("Notes")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' OfferDate accepts Nothing on write, unlike the string fields, so the date can be cleared.
    ''' </summary>
    Public Overrides Property OfferDate As Date?
        Get
            ' The design-mode placeholder goes through the same implicit string-to-date conversion
            ' as the other date fields.
            If IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.OfferDate.HasValue Then
                    Return Me.ItemModel.OfferDate
                End If
                Return Nothing
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Date?)("OfferDate")
            End If
            Return CType(Nothing, Date?)
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then

                Dim oldValue As Date? = Me.ItemModel.OfferDate

                If Me.ChangePropertyValue(Me.ItemModel.OfferDate, value, "OfferDate") = True Then
                    RaisePropertyChanged("OfferDate")
                    ' Both helpers depend on OfferDate and are refreshed only when
                    ' ChangePropertyValue reports a change.
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_Visible")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                Me.PropertyModified("OfferDate", oldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Label As String
        Get

            'Label 'Offer Date'copied from base class 

            Dim lblDsc As String = ""

            If UserGetLabelDsc("OfferDate", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")

            Return lblDsc

        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get

            'ToolTip 'Offer Date'copied from base class 

            Dim ttip As String = UserDefinedToolTip("OfferDate")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("OfferDate_ToolTip", "Enter Offer Date")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the OfferDetails column of tblTuitionApplicant with a
    ''' declared maximum length of 1000; the setter itself does no length check.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDetails", MaxLength:=1000)>
    Public Property OfferDetails As String
        Get
            If IsDesignMode Then Return "(OfferDetails Value)"

            If ItemModel IsNot Nothing Then
                Return Me.ItemModel.OfferDetails
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("OfferDetails")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Only non-Nothing text reaches ItemModel, the same rule as for Narrative and Notes.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldValue As String = Me.ItemModel.OfferDetails
                    If Me.ChangePropertyValue(Me.ItemModel.OfferDetails, value, "OfferDetails") = True Then
                        RaisePropertyChanged("OfferDetails")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("OfferDetails", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property OfferDetails_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc("OfferDetails", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("OfferDetails", "Offer Details")

            Return lblDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided first by user code; only when that returns Notspecified does the view
    ''' mode and the field's content decide.
    ''' </summary>
    Public ReadOnly Property OfferDetails_Visible As Boolean
        Get


            ' Hide and Show override everything else, including edit mode and the field's value.
            Select Case UserCodeCheckVisibility("OfferDetails")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Any mode other than View shows the field, so an empty value can still be
                    ' entered.
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If

                    ' In View mode an empty field is hidden. If OfferDetails is Nothing, Nothing =
                    ' "" is True in VB, so the result is False; if it holds "Conditional", the
                    ' result is True.
                    If Me.OfferDetails = "" Then

                        Return False
                    End If
                    Return True
                ' Any other enum value returned by UserCodeCheckVisibility hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property OfferDetails_ToolTip As String
        Get
            Dim ttip As String = UserDefinedToolTip("OfferDetails")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("OfferDetails_ToolTip", "Enter Offer Details")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' Bound to the ParentGuardianEmail column with a declared maximum length of 200. The setter
    ''' applies no format check of its own.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ParentGuardianEmail", MaxLength:=200)>
    Public Property ParentGuardianEmail As String
        Get
            If IsDesignMode Then Return "(ParentGuardianEmail Value)"

            If ItemModel IsNot Nothing Then
                Return Me.ItemModel.ParentGuardianEmail
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("ParentGuardianEmail")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, assigning Nothing leaves the stored email
            ' unchanged.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldValue As String = Me.ItemModel.ParentGuardianEmail
                    If Me.ChangePropertyValue(Me.ItemModel.ParentGuardianEmail, value, "ParentGuardianEmail") = True Then
                        RaisePropertyChanged("ParentGuardianEmail")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified("ParentGuardianEmail", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ParentGuardianEmail_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc("ParentGuardianEmail", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("ParentGuardianEmail", "Parent Guardian Email")

            Return lblDsc

        End Get
    End Property

    ''' <summary>
    ''' Same decision order as OfferDetails_Visible: user code first, then edit mode, then whether
    ''' the email text is empty.
    ''' </summary>
    Public ReadOnly Property ParentGuardianEmail_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ParentGuardianEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If

                    ' Both Nothing and "" count as empty here, so in View mode either one hides
                    ' the field.
                    If Me.ParentGuardianEmail = "" Then

                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ParentGuardianEmail_ToolTip As String
        Get
            Dim ttip As String = UserDefinedToolTip("ParentGuardianEmail")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("ParentGuardianEmail_ToolTip", "Enter Parent Guardian Email")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom holds a Guid? reference. Reads and writes follow the same ItemModel-first
    ''' rule as the date fields, and Nothing clears the reference.
    ''' </summary>
    Public Overrides Property ProgressedFrom As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.ProgressedFrom.HasValue Then
                    Return Me.ItemModel.ProgressedFrom
                End If
                Return Nothing
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("ProgressedFrom")
            End If
            Return CType(Nothing, Guid?)
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then

                Dim oldValue As Guid? = Me.ItemModel.ProgressedFrom

                If Me.ChangePropertyValue(Me.ItemModel.ProgressedFrom, value, "ProgressedFrom") = True Then
                    RaisePropertyChanged("ProgressedFrom")
                    RaisePropertyChanged("ProgressedFrom_Visible")
                    ' The lookup-style ProgressedFrom_ProgressedFromLK property is notified along
                    ' with the Guid so that a selector bound to it reads it again after the
                    ' reference changes.
                    RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                Me.PropertyModified("ProgressedFrom", oldValue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Label As String
        Get

            'Label 'Progressed From'copied from base class 

            Dim lblDsc As String = ""

            If UserGetLabelDsc("ProgressedFrom", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")

            Return lblDsc

        End Get
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_ToolTip As String
        Get

            'ToolTip 'Progressed From'copied from base class 

            Dim ttip As String = UserDefinedToolTip("ProgressedFrom")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("ProgressedFrom_ToolTip", "Enter Progressed From")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' Formatted text is an empty string when no date is set, so a bound label shows nothing
    ''' instead of a default date.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim formattedStr As String = ""
            ' A user-supplied format wins. UserGetFormattedValue fills formattedStr only when it
            ' returns True.
            If UserGetFormattedValue("ProgressedNotification", formattedStr) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name in the current UI
                ' culture, and a two-digit year, separated by hyphens.
                If Me.ProgressedNotification.HasValue Then formattedStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedNotification)
            End If
            Return formattedStr
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ProgressedNotification column of tblTuitionApplicant; the column holds a
    ''' nullable date.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public Property ProgressedNotification As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.ProgressedNotification.HasValue Then
                    Return Me.ItemModel.ProgressedNotification
                End If
                Return Nothing
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Date?)("ProgressedNotification")
            End If
            Return CType(Nothing, Date?)
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then

                Dim oldValue As Date? = Me.ItemModel.ProgressedNotification

                If Me.ChangePropertyValue(Me.ItemModel.ProgressedNotification, value, "ProgressedNotification") = True Then
                    ' The formatted, visibility and IsChecked helpers all read this date. The
                    ' setter refreshes the first two itself, and the IsChecked setter refreshes
                    ' its own notification.
                    RaisePropertyChanged("ProgressedNotification")
                    RaisePropertyChanged("ProgressedNotification_Formatted")
                    RaisePropertyChanged("ProgressedNotification_Visible")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                Me.PropertyModified("ProgressedNotification", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ProgressedNotification_Label As String
        Get

            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProgressedNotification", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Return lblDsc

        End Get
    End Property

    ''' <summary>
    ''' Check-box view of ProgressedNotification: checked means a date is present. Its setter works
    ''' only through the ProgressedNotification property, so that setter's notifications and
    ''' modified flags run as well.
    ''' </summary>
    Public Property ProgressedNotification_IsChecked As Boolean
        Get
            Return Me.ProgressedNotification.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.ProgressedNotification.HasValue
            ' Checking stamps today's date with the time stripped by .Date, even when a date was
            ' already present, so re-checking replaces an earlier date. Unchecking clears the
            ' date.
            If value = True Then Me.ProgressedNotification = Date.Now.Date Else Me.ProgressedNotification = Nothing
            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            ' oldValue is the earlier HasValue flag, not a date, so PropertyModified sees a
            ' Boolean for this name.
            PropertyModified("ProgressedNotification_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same decision order as the text fields, but in View mode emptiness means the nullable date
    ''' has no value.
    ''' </summary>
    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If

                    ' In View mode a missing notification date hides the field; any stored date
                    ' shows it.
                    If Me.ProgressedNotification.HasValue = False Then

                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_ToolTip As String
        Get
            Dim ttip As String = UserDefinedToolTip("ProgressedNotification")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("ProgressedNotification_ToolTip", "Enter Progressed Notification")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' ProspectusItem is a nullable Guid reference to a prospectus item, bound to the column of the
    ''' same name.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProspectusItem")>
    Public Property ProspectusItem As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.ProspectusItem.HasValue Then
                    Return Me.ItemModel.ProspectusItem
                End If
                Return Nothing
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("ProspectusItem")
            End If
            Return CType(Nothing, Guid?)
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then

                Dim oldValue As Guid? = Me.ItemModel.ProspectusItem

                ' ChangePropertyValue gates the notifications; the ProspectusItem_ProspectusItemLK
                ' notification lets a selector bound to the lookup read it again.
                If Me.ChangePropertyValue(Me.ItemModel.ProspectusItem, value, "ProspectusItem") = True Then
                    RaisePropertyChanged("ProspectusItem")
                    RaisePropertyChanged("ProspectusItem_Visible")
                    RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                Me.PropertyModified("ProspectusItem", oldValue, True)


            End If

        End Set
    End Property

    Public ReadOnly Property ProspectusItem_Label As String
        Get

            Dim lblDsc As String = ""
            If UserGetLabelDsc("ProspectusItem", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            Return lblDsc

        End Get
    End Property

    ''' <summary>
    ''' Check-box view of ProspectusItem: checked means a reference is set. Checking does not create
    ''' a value; it picks one from the available lookup list.
    ''' </summary>
    Public Property ProspectusItem_IsChecked As Boolean
        Get
            Return Me.ProspectusItem.HasValue
        End Get
        Set(value As Boolean)

            Dim oldValue As Boolean = Me.ProspectusItem.HasValue

            ' Unchecking clears the reference through the ProspectusItem setter, which raises its
            ' own notifications and modified flags.
            If value = False Then
                Me.ProspectusItem = Nothing
            Else
                'If value is true
                If Me.AvailableProspectusItemLK.Count = 0 Then
                    ' With an empty lookup list a message is shown and ProspectusItem is left
                    ' unchanged. The IsChecked notification below then makes the check box read
                    ' HasValue again, which unchecks it if no item was set.
                    DisplayMessage("Select " + Me.ProspectusItem_Label, "No 'Prospectus Items' found. Please close this form and define at least one 'Prospectus Item' in order to select this option")
                Else
                    ' The first entry of AvailableProspectusItemLK is chosen by default. Checking
                    ' again while a value is set also reassigns this first entry.
                    Me.ProspectusItem_ProspectusItemLK = AvailableProspectusItemLK(0)
                    RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If
            End If

            ' These notifications and PropertyModified run on every path, including the empty-list
            ' path where nothing changed, and oldValue is the earlier HasValue flag.
            RaisePropertyChanged("ProspectusItem_IsChecked")
            RaisePropertyChanged("ProspectusItem_Visible")
            PropertyModified("ProspectusItem_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the prospectus item field is shown only when a reference is set; in any other
    ''' mode it is always shown unless user code decides otherwise.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If

                    If Me.ProspectusItem.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim ttip As String = UserDefinedToolTip("ProspectusItem")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("ProspectusItem_ToolTip", "Enter Prospectus Item")
            End If

            Return ttip

        End Get
    End Property

    ''' <summary>
    ''' Same formatting rule as ProgressedNotification_Formatted: a user-supplied format first, then
    ''' the dd-MMM-yy pattern in the UI culture, and "" when no date is set.
    ''' </summary>
    Public ReadOnly Property PupilDOB_Formatted As String
        Get
            Dim formattedStr As String = ""
            If UserGetFormattedValue("PupilDOB", formattedStr) = False Then
                ' String.Format receives the nullable date boxed; the HasValue check beforehand
                ' keeps an empty date from reaching the pattern.
                If Me.PupilDOB.HasValue Then formattedStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilDOB)
            End If
            Return formattedStr
        End Get
    End Property

    ''' <summary>
    ''' Bound to the PupilDOB column of tblTuitionApplicant. Nothing is accepted on write and clears
    ''' the date.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public Property PupilDOB As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If Me.ItemModel.PupilDOB.HasValue Then
                    Return Me.ItemModel.PupilDOB
                End If
                Return Nothing
            End If
            If LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Date?)("PupilDOB")
            End If
            Return CType(Nothing, Date?)
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then

                Dim oldValue As Date? = Me.ItemModel.PupilDOB

                If Me.ChangePropertyValue(Me.ItemModel.PupilDOB, value, "PupilDOB") = True Then
                    RaisePropertyChanged("PupilDOB")
                    RaisePropertyChanged("PupilDOB_Formatted")
                    RaisePropertyChanged("PupilDOB_Visible")
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                Me.PropertyModified("PupilDOB", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PupilDOB_Label As String
        Get

            Dim lblDsc As String = ""
            If UserGetLabelDsc("PupilDOB", lblDsc) = False Then lblDsc = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Return lblDsc

        End Get
    End Property

    ''' <summary>
    ''' Check-box view of PupilDOB, with the same mechanics as ProgressedNotification_IsChecked.
    ''' </summary>
    Public Property PupilDOB_IsChecked As Boolean
        Get
            Return Me.PupilDOB.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.PupilDOB.HasValue
            ' Checking fills in today's date as the date of birth, replacing any earlier value,
            ' and unchecking clears it. Both go through the PupilDOB setter and its modified
            ' flags.
            If value = True Then Me.PupilDOB = Date.Now.Date Else Me.PupilDOB = Nothing
            RaisePropertyChanged("PupilDOB_IsChecked")
            RaisePropertyChanged("PupilDOB_Visible")
            PropertyModified("PupilDOB_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the date of birth is hidden when unset; in any other mode it is always shown
    ''' unless user code decides otherwise.
    ''' </summary>
    Public ReadOnly Property PupilDOB_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilDOB")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then
                        Return True
                    End If

                    If Me.PupilDOB.HasValue = False Then

                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to the localized PupilDOB_ToolTip key when no user-defined text
    ''' exists, with the English text as the default.
    ''' </summary>
    Public ReadOnly Property PupilDOB_ToolTip As String
        Get
            Dim ttip As String = UserDefinedToolTip("PupilDOB")

            If ttip = "" Then
                ttip = XperiosLanguage.GetLanguageString("PupilDOB_ToolTip", "Enter Pupil DOB")
            End If

            Return ttip

        End Get
    End Property


End Class
