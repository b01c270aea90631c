' Wraps one row model of a list as a bindable list item. Each data property reads from and writes
' to ItemModel, and each one gets companion label, tooltip and visibility properties. Dates also
' get formatted text, and the two nullable values get a checkbox switch. Writes go through
' ChangePropertyValue, then mark the model, this item and, when attached, the owning collection as
' modified, and finally report the old value through PropertyModified. Labels, tooltips,
' visibility and formatting first ask user-defined hooks and use built-in defaults only when a
' hook supplies nothing. In design mode, getters return fixed sample values and the constructor
' skips linking to a parent collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' ItemModel must be assigned before the data properties do real work. While it is Nothing, every
''' data getter returns its type's default and every setter does nothing.
''' </summary>
Public Class ConsultationEventSession_SelectManifestByTeacherViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

    'Auto code - do not modify beyond this point using the code editor.
    'Instead, use the Visual Editor and regenerate code if necessary.

    Public ReadOnly Property ParentCollection As ConsultationEventSession_SelectManifestByTeacherViewModelCollection
        Get
            ' Returns the base ParentListCollection typed as this list's collection. It stays
            ' unset in design mode because the constructor skips assigning it there, so code below
            ' guards with Attached or the null-conditional operator.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides the base ItemModel with a typed view. Both the getter and the setter go
    ''' through ItemModelBase, so the two names always refer to the same stored model.
    ''' </summary>
    Public Overloads Property ItemModel As ConsultationEventSession_SelectManifestByTeacherModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ConsultationEventSession_SelectManifestByTeacherModel)
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' The attribute carries a source table, a column and a 100-character limit. Nothing in this
    ''' setter checks the length of the assigned text.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String

        Get

            ' Design mode returns before ItemModel is touched, so a designer sees literal sample
            ' text even though no model exists there.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"

            ' With no model the getter yields Nothing. ActivityPlanDsc_Visible treats that as
            ' empty because VB string equality counts Nothing as equal to "".
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.ActivityPlanDsc

        End Get

        Set(value As String)

            ' A Nothing value is ignored outright, so this property cannot set the description
            ' back to Nothing. Assigning an empty string is the only way to blank it through this
            ' setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified receives what the field held before this write.
                Dim OldVal As String = ItemModel.ActivityPlanDsc

                ' Only a True result from ChangePropertyValue raises the change notification for
                ' bound controls.
                If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then

                    RaisePropertyChanged("ActivityPlanDsc")

                End If

                ' This step and the ones after it run whether or not ChangePropertyValue reported
                ' a change. Writing the same value again therefore still flags the model, this
                ' item and an attached collection as modified.
                ItemModel.MarkAsModified()

                ' Items constructed with Attach False never touch the collection's Modified flag,
                ' so only attached rows can raise it.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("ActivityPlanDsc", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String

        Get

            Dim lbl As String = ""
            ' UserGetLabelDsc returns True when user code supplied a label in lbl. Otherwise the
            ' language lookup, keyed by the property name, provides the text, with the English
            ' default shown as its second argument.
            If UserGetLabelDsc("ActivityPlanDsc", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean

        Get

            ' User code decides first. Hide and Show are final, NoCheck falls through to the
            ' built-in rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    ' Emptiness hides the field only in View mode. In every other mode it is shown
                    ' so the user can fill it in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Example: in View mode with no model, the getter returns Nothing, which
                        ' equals "", so the field is hidden.
                        If ActivityPlanDsc = "" Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("ActivityPlanDsc")
            ' A user tooltip that is empty or Nothing falls back to a generic prompt built from
            ' the property name.
            If s = "" Then s = "Enter ActivityPlanDsc"

            Return s

        End Get

    End Property


    <VSEditor("tblConsultationEvent", "ConsultationEvent")>
    Public Property ConsultationEvent As Guid

        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Guid is a structure, so Return Nothing here gives the default Guid rather than a
            ' null reference. A missing model and an unset key therefore look identical to
            ' callers.
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.ConsultationEvent

        End Get

        Set(value As Guid)

            ' Unlike the string setters, value-type setters have no test on value itself and
            ' always write when a model exists.
            If ItemModel IsNot Nothing Then

                Dim OldVal As Guid = ItemModel.ConsultationEvent

                If ChangePropertyValue(ItemModel.ConsultationEvent, value, "ConsultationEvent") Then

                    RaisePropertyChanged("ConsultationEvent")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Guid)("ConsultationEvent", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property ConsultationEvent_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("ConsultationEvent", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property ConsultationEvent_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("ConsultationEvent")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True  '(set this to False for no display in view mode if empty)

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property ConsultationEvent_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("ConsultationEvent")
            If s = "" Then s = "Enter ConsultationEvent"

            Return s

        End Get

    End Property


    <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
    Public Property ConsultationEventDsc As String

        Get

            ' Same design-mode rule as ActivityPlanDsc: sample text is returned before the model
            ' is read.
            If Bootstrapper.IsDesignMode Then Return "(ConsultationEventDsc Value)"

            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.ConsultationEventDsc

        End Get

        Set(value As String)

            ' Nothing is ignored here too. Every non-Nothing assignment, changed or not, marks all
            ' modified states.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldVal As String = ItemModel.ConsultationEventDsc

                If ChangePropertyValue(ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then

                    RaisePropertyChanged("ConsultationEventDsc")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("ConsultationEventDsc", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property ConsultationEventDsc_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("ConsultationEventDsc", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property ConsultationEventDsc_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("ConsultationEventDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Example: in View mode an empty description returns False. In Edit mode
                        ' the same empty value returns True.
                        If ConsultationEventDsc = "" Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property ConsultationEventDsc_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("ConsultationEventDsc")
            If s = "" Then s = "Enter ConsultationEventDsc"

            Return s

        End Get

    End Property


    <VSEditor("tblConsultationEventBooking", "ConsultationEventSession")>
    Public Property ConsultationEventSession As Guid?

        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a model this returns a Guid? with no value, which
            ' ConsultationEventSession_IsChecked and ConsultationEventSession_Visible both read as
            ' unset.
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.ConsultationEventSession

        End Get

        Set(value As Guid?)

            If ItemModel IsNot Nothing Then

                Dim OldVal As Guid? = ItemModel.ConsultationEventSession

                If ChangePropertyValue(ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then

                    RaisePropertyChanged("ConsultationEventSession")
                    ' Visibility in View mode depends on HasValue, so it is re-raised together
                    ' with the value whenever ChangePropertyValue reports a change.
                    RaisePropertyChanged("ConsultationEventSession_Visible")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Guid?)("ConsultationEventSession", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property ConsultationEventSession_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("ConsultationEventSession", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            Return lbl

        End Get

    End Property

    Public Property ConsultationEventSession_IsChecked As Boolean

        Get

            ' The checkbox state is derived, not stored. It is True exactly when
            ' ConsultationEventSession holds a value.
            Return ConsultationEventSession.HasValue

        End Get

        Set(value As Boolean)

            ' OldVal is read through the getter, so in design mode it is always True because the
            ' getter returns a fixed GUID there.
            Dim OldVal As Boolean = ConsultationEventSession.HasValue

            ' Only unchecking acts. It clears the value through the property setter, which also
            ' handles the modified flags. Checking (True) leaves the value untouched, so the box
            ' reads back False until a GUID is assigned elsewhere.
            If value = False Then

                ConsultationEventSession = Nothing

            End If

            ' These notifications and the PropertyModified call run on every assignment, including
            ' when the state did not change.
            RaisePropertyChanged("ConsultationEventSession_IsChecked")
            RaisePropertyChanged("ConsultationEventSession_Visible")

            PropertyModified(Of Boolean)("ConsultationEventSession_IsChecked", OldVal, True)

        End Set

    End Property

    Public ReadOnly Property ConsultationEventSession_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("ConsultationEventSession")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Example: in View mode with no session GUID, HasValue is False and the
                        ' field is hidden. In any other mode it is shown.
                        If ConsultationEventSession.HasValue = False Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property ConsultationEventSession_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("ConsultationEventSession")
            If s = "" Then s = "Enter ConsultationEventSession"

            Return s

        End Get

    End Property


    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String

        Get

            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"

            ' With no model this returns Nothing, which the View-mode visibility rule treats as an
            ' empty name.
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.ContactName

        End Get

        Set(value As String)

            ' Same rule as the other text setters: Nothing is ignored, and any other value marks
            ' the model and collection as modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldVal As String = ItemModel.ContactName

                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then

                    RaisePropertyChanged("ContactName")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("ContactName", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property ContactName_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("ContactName", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property ContactName_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("ContactName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Nothing and "" both hide the name in View mode, because VB string
                        ' equality treats them alike.
                        If ContactName = "" Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property ContactName_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("ContactName")
            If s = "" Then s = "Enter ContactName"

            Return s

        End Get

    End Property


    Public ReadOnly Property FromDate_Formatted As String

        Get

            Dim formatted As String = ""
            ' If the user hook gives no text, the date is rendered with the current UI culture:
            ' two-digit day, abbreviated month name and two-digit year, with the time of day
            ' dropped. A missing model gives the minimum Date, which is still formatted rather
            ' than left blank.
            If UserGetFormattedValue("FromDate", formatted) = False Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)

            Return formatted

        End Get

    End Property

    <VSEditor("tblConsultationEvent", "FromDate")>
    Public Property FromDate As Date

        Get

            ' CDate parses this literal with the current culture's rules, so the design-time date
            ' depends on the designer's locale settings.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Date is a structure, so Return Nothing yields the minimum Date value.
            ' FromDate_Visible compares against that same value.
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.FromDate

        End Get

        Set(value As Date)

            If ItemModel IsNot Nothing Then

                Dim OldVal As Date = ItemModel.FromDate

                If ChangePropertyValue(ItemModel.FromDate, value, "FromDate") Then

                    RaisePropertyChanged("FromDate")
                    ' FromDate_Formatted is derived from FromDate, so it is notified alongside it.
                    ' Otherwise bound text would keep showing the old date.
                    RaisePropertyChanged("FromDate_Formatted")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Date)("FromDate", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property FromDate_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("FromDate", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property FromDate_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("FromDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' FromDate = Nothing compares against the minimum Date value. Only that
                        ' exact value hides the field in View mode, so any other date, however
                        ' early, is shown.
                        If FromDate = Nothing Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property FromDate_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("FromDate")
            If s = "" Then s = "Enter FromDate"

            Return s

        End Get

    End Property


    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String

        Get

            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"

            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.PupilFirstName

        End Get

        Set(value As String)

            ' Nothing is ignored. The 30-character limit in the attribute above is not checked by
            ' this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldVal As String = ItemModel.PupilFirstName

                If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then

                    RaisePropertyChanged("PupilFirstName")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("PupilFirstName", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property PupilFirstName_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("PupilFirstName", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("PupilFirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Example: a model whose first name is "" hides this field in View mode
                        ' but shows it in Edit mode.
                        If PupilFirstName = "" Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("PupilFirstName")
            If s = "" Then s = "Enter PupilFirstName"

            Return s

        End Get

    End Property


    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String

        Get

            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"

            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.PupilLastName

        End Get

        Set(value As String)

            ' Same guard as PupilFirstName: a Nothing value leaves the model unchanged and raises
            ' no modified flags.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldVal As String = ItemModel.PupilLastName

                If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then

                    RaisePropertyChanged("PupilLastName")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("PupilLastName", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property PupilLastName_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("PupilLastName", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("PupilLastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        If PupilLastName = "" Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("PupilLastName")
            If s = "" Then s = "Enter PupilLastName"

            Return s

        End Get

    End Property


    Public ReadOnly Property StartDateTime_Formatted As String

        Get

            Dim formatted As String = ""
            ' The nested If runs only when the user hook returns False. If StartDateTime also has
            ' no value, formatted keeps its initial "" and an empty string is returned. Formatting
            ' uses the same day, month and two-digit year pattern as FromDate.
            If UserGetFormattedValue("StartDateTime", formatted) = False Then If StartDateTime.HasValue Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)

            Return formatted

        End Get

    End Property

    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As Date?

        Get

            ' In design mode this nullable property still returns a date, so
            ' StartDateTime_IsChecked and StartDateTime_Visible read as set in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.StartDateTime

        End Get

        Set(value As Date?)

            If ItemModel IsNot Nothing Then

                Dim OldVal As Date? = ItemModel.StartDateTime

                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then

                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                    ' Both the formatted text and the View-mode visibility derive from this value,
                    ' so they are refreshed together when ChangePropertyValue reports a change.
                    RaisePropertyChanged("StartDateTime_Visible")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Date?)("StartDateTime", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property StartDateTime_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("StartDateTime", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Return lbl

        End Get

    End Property

    Public Property StartDateTime_IsChecked As Boolean

        Get

            ' Like ConsultationEventSession_IsChecked, this state is computed from HasValue and
            ' never stored separately.
            Return StartDateTime.HasValue

        End Get

        Set(value As Boolean)

            Dim OldVal As Boolean = StartDateTime.HasValue

            If value = False Then

                ' Unchecking clears the date through the setter, which raises the formatted and
                ' visibility notifications when the value actually changes.
                StartDateTime = Nothing

            Else

                ' Checking always assigns today's date at midnight, because Date.Now.Date drops
                ' the time and CDate leaves it as is. Checking a box that already holds a date
                ' overwrites that date with today rather than keeping it.
                StartDateTime = CDate(Date.Now.Date)

            End If

            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")

            ' OldVal is the prior HasValue, so PropertyModified sees the checkbox transition, for
            ' example False to True when a blank date is checked.
            PropertyModified(Of Boolean)("StartDateTime_IsChecked", OldVal, True)

        End Set

    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("StartDateTime")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Example: in View mode with StartDateTime unset, HasValue is False and
                        ' the field is hidden. In Edit mode it stays visible so it can be checked.
                        If StartDateTime.HasValue = False Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("StartDateTime")
            If s = "" Then s = "Enter StartDateTime"

            Return s

        End Get

    End Property


    Public ReadOnly Property ToDate_Formatted As String

        Get

            Dim formatted As String = ""
            ' Same fallback as FromDate_Formatted: without a model, the minimum Date is formatted
            ' rather than an empty string returned.
            If UserGetFormattedValue("ToDate", formatted) = False Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)

            Return formatted

        End Get

    End Property

    <VSEditor("tblConsultationEvent", "ToDate")>
    Public Property ToDate As Date

        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' With no model this returns the minimum Date, which ToDate_Visible treats as empty in
            ' View mode.
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.ToDate

        End Get

        Set(value As Date)

            If ItemModel IsNot Nothing Then

                Dim OldVal As Date = ItemModel.ToDate

                If ChangePropertyValue(ItemModel.ToDate, value, "ToDate") Then

                    RaisePropertyChanged("ToDate")
                    ' ToDate_Formatted depends only on ToDate, so it is notified only when
                    ' ChangePropertyValue reports a change.
                    RaisePropertyChanged("ToDate_Formatted")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Date)("ToDate", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property ToDate_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("ToDate", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property ToDate_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("ToDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' As with FromDate, only the minimum Date value counts as empty here.
                        If ToDate = Nothing Then Return False Else Return True

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property ToDate_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("ToDate")
            If s = "" Then s = "Enter ToDate"

            Return s

        End Get

    End Property


    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid

        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' No model gives the default Guid, exactly as ConsultationEvent does.
            If ItemModel Is Nothing Then Return Nothing Else Return ItemModel.TuitionApplicant

        End Get

        Set(value As Guid)

            ' As with the other value-type setters, this writes whenever a model exists and marks
            ' all modified states even for an unchanged GUID.
            If ItemModel IsNot Nothing Then

                Dim OldVal As Guid = ItemModel.TuitionApplicant

                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then

                    RaisePropertyChanged("TuitionApplicant")

                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Guid)("TuitionApplicant", OldVal, True)

            End If

        End Set

    End Property

    Public ReadOnly Property TuitionApplicant_Label As String

        Get

            Dim lbl As String = ""
            If UserGetLabelDsc("TuitionApplicant", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return lbl

        End Get

    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean

        Get

            Select Case UserCodeCheckVisibility("TuitionApplicant")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NoCheck

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True  '(set this to False for no display in view mode if empty)

                    Else

                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get

    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String

        Get

            Dim s As String = UserDefinedToolTip("TuitionApplicant")
            If s = "" Then s = "Enter TuitionApplicant"

            Return s

        End Get

    End Property


    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel

        Get

            ' The null-conditional access returns Nothing when there is no parent collection, as
            ' in design mode, instead of throwing.
            Return ParentCollection?.ParentUpdateableViewModel

        End Get

    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel

        Get

            ' Uses the same null-conditional guard, so this is Nothing whenever
            ' ParentUpdateableViewModel is Nothing for lack of a collection.
            Return ParentCollection?.ParentContainerViewModel

        End Get

    End Property

    '/Auto code

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Attach decides whether this item joins the collection's VmList immediately. In design mode
    ''' neither the parent link nor Attached is set, yet the type description, initialisation and
    ''' toolbar set-up still run.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventSession_SelectManifestByTeacherViewModelCollection, Attach As Boolean)

        If Bootstrapper.IsDesignMode = False Then

            Me.ParentListCollection = ParentCollection
            Attached = Attach

            ' The add goes through the ParentCollection property, which reads back the
            ' ParentListCollection assigned just above, so that assignment must come first.
            If Attach Then Me.ParentCollection.VmList.Add(Me) 'Needs to be added to Collection.VMList before XVMC sets Attached to True

        End If

        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so the
        ' value is already in place during both calls.
        ItemTypeDsc = "ConsultationEventSession_SelectManifestByTeachers"

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds a sample item for designers from a new empty collection and a new empty model. Attach
    ''' True links the item to that collection only outside design mode, because the constructor
    ''' skips linking in design mode.
    ''' </summary>
    Public Shared ReadOnly Property ConsultationEventSession_SelectManifestByTeacherViewModel_DesignMode As ConsultationEventSession_SelectManifestByTeacherViewModel
        Get

            Dim vm As New ConsultationEventSession_SelectManifestByTeacherViewModel(New ConsultationEventSession_SelectManifestByTeacherViewModelCollection, True)
            Dim XperiosBO As New ConsultationEventSession_SelectManifestByTeacherModel
            ' The model is attached through ItemModelBase only after construction, so
            ' InitialiseViewModel and DefineMenuToolBar run while ItemModel is still Nothing.
            vm.ItemModelBase = XperiosBO

            Return vm

        End Get
    End Property

#End Region


End Class
