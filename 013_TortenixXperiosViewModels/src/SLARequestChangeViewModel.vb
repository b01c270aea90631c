' Exposes one change-request record as bindable properties for a data-bound UI. Each column gets a
' value property, a label, a tooltip and a visibility rule, and optional columns also get a
' checkbox toggle and formatted text. Reads come from the typed item model when one is set,
' otherwise from the LKSLARequestChangeViewModel lookup by column name, with fixed sample values
' in design mode. Writes go only to the item model: each setter pushes the value through
' ChangePropertyValue, raises notifications for the value and its dependent companions, flags the
' model, this row and, when attached, the parent collection as modified, and records the old value
' with PropertyModified. User hooks from the base class get the first say on labels, tooltips,
' formatting and visibility, with language-table strings as fallback.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.TortenixCoreEnums
Imports Tortenix.Xperios.Xperios_Enums

Partial Public Class SLARequestChangeViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ActivityLK As List(Of LKActivityViewModel)
    Private m_Activity_ActivityLK As LKActivityViewModel
    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_SchoolID_SchoolLK As LKSchoolViewModel

    Public ReadOnly Property ParentCollection() As SLARequestChangeViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if the base parent list is some other
            ' collection type, and gives Nothing when no parent is set. The setters below read
            ' this only when Attached is True.
            Return DirectCast(ParentListCollection, SLARequestChangeViewModelCollection)
        End Get
    End Property

    Public Property ItemModel() As Global.Tortenix.Xperios.Models.SLARequestChangeModel
        Get
            ' Typed view over ItemModelBase. When it is Nothing, every setter in this class does
            ' nothing and every getter falls back to the lookup row.
            Return DirectCast(ItemModelBase, Global.Tortenix.Xperios.Models.SLARequestChangeModel)
        End Get
        Set(ByVal value As Global.Tortenix.Xperios.Models.SLARequestChangeModel)
            ' Stores through the base property, so ItemModel and ItemModelBase always refer to the
            ' same object.
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property Actioned_Formatted() As String
        Get
            Dim rValue As String = ""
            ' A user formatting hook that returns True supplies the text through rValue and skips
            ' the default format entirely.
            If UserGetFormattedValue("Actioned", rValue) = False Then
                ' The default writes a two-digit day, the UI culture's abbreviated month name and
                ' a two-digit year, so any time of day is dropped. An empty date leaves the result
                ' as an empty string.
                If Actioned.HasValue Then rValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Actioned)
            End If
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "Actioned")>
    Public Property Actioned() As Date?
        Get
            ' Design mode returns a fixed sample so designers can render the field without a model
            ' or data source.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The item model wins. The lookup view model is read by column name only when no item
            ' model is attached, and with neither source the getter returns Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.Actioned.HasValue Then
                    Return ItemModel.Actioned
                Else
                    Return Nothing
                End If
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Date?)("Actioned")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            ' Writes need an item model; on a lookup-only row the assignment is dropped with no
            ' notification or flag.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue so PropertyModified can
                ' report it afterwards.
                Dim OldValue As Date? = ItemModel.Actioned
                ' Notifications fire only when ChangePropertyValue reports a change. The formatted
                ' text and the visibility are raised as well because both are computed from this
                ' value.
                If ChangePropertyValue(Of Date?)(ItemModel.Actioned, value, "Actioned") Then
                    RaisePropertyChanged("Actioned") : RaisePropertyChanged("Actioned_Formatted") : RaisePropertyChanged("Actioned_Visible")
                End If
                ' The modified flags and PropertyModified run even when the value did not change,
                ' so assigning the same date still marks the row dirty. The collection flag is
                ' skipped for detached rows, so a detached row never reads ParentCollection.
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Actioned", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Actioned_Label() As String
        Get
            Dim rValue As String = ""
            ' A user label hook returning True wins. Otherwise the language table is looked up
            ' with the column name as key, and the English text is the fallback.
            If UserGetLabelDsc("Actioned", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("Actioned", "Actioned")
            Return rValue
        End Get
    End Property

    Public Property Actioned_IsChecked() As Boolean
        Get
            ' The checkbox is derived from the date and has no stored state of its own: a set date
            ' means checked.
            Return Me.Actioned.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The previous checked state is taken before the date changes so PropertyModified can
            ' record it.
            Dim OldValue As Boolean = Me.Actioned.HasValue
            ' Checking always stamps today's date at midnight, even when a date was already set,
            ' so re-checking overwrites an earlier date. Unchecking clears it. Both paths go
            ' through the Actioned setter, which raises its own notifications and modified flags.
            If value = True Then
                'Enable the item
                Me.Actioned = Date.Now.Date
            Else
                'Disable the item
                Me.Actioned = Nothing
            End If
            ' The Actioned setter does not raise Actioned_IsChecked, so it is raised here in both
            ' branches.
            RaisePropertyChanged("Actioned_IsChecked") : RaisePropertyChanged("Actioned_Visible")
            Me.PropertyModified("Actioned_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Actioned_Visible() As Boolean
        Get
            ' User code can force Hide or Show. With no user choice, the grid editor hides an
            ' empty date and every other view mode shows the field; any other enum value hides it.
            ' For example, Notspecified in GridEditor with Actioned = Nothing returns False, while
            ' the same value in another view mode returns True.
            Select Case UserCodeCheckVisibility("Actioned")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                        If Me.Actioned.HasValue = False Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Actioned_ToolTip() As String
        Get
            ' An empty tooltip counts as none. Because VB string = treats Nothing as equal to "",
            ' a Nothing result also falls back to the language string keyed with the _ToolTip
            ' suffix.
            Dim rValue As String = UserDefinedToolTip("Actioned")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("Actioned_ToolTip", "Enter Actioned")
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "Activity")>
    Public Property Activity() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same read order as Actioned: item model first, then the lookup row by column name,
            ' then Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.Activity.HasValue Then
                    Return ItemModel.Activity
                Else
                    Return Nothing
                End If
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Guid?)("Activity")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Activity
                If ChangePropertyValue(Of Guid?)(ItemModel.Activity, value, "Activity") Then
                    ' Activity_ActivityLK is raised with the key so bindings to the selected
                    ' lookup item re-read it after the key changes.
                    RaisePropertyChanged("Activity") : RaisePropertyChanged("Activity_Visible") : RaisePropertyChanged("Activity_ActivityLK")
                End If
                ' As with the other columns, the flags are set even when ChangePropertyValue
                ' reports no change.
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Activity", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("Activity", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("Activity", "Activity")
            Return rValue
        End Get
    End Property

    Public Property Activity_IsChecked() As Boolean
        Get
            Return Me.Activity.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.Activity.HasValue
            ' Checking cannot make up a key. With no available activities it only shows a message
            ' and leaves Activity empty, so the getter still reports unchecked. Otherwise the
            ' first available item is assigned through Activity_ActivityLK.
            If value = True Then
                'Enable the item
                If Me.AvailableActivityLK.Count = 0 Then
                    ' The caption is built from Activity_Label, so a label renamed by the user
                    ' hook also appears in the message caption.
                    BaseViewModel.DisplayMessage("Select " & Me.Activity_Label, "No 'Activitys' found. Please close this form and define at least one 'Activity' in order to select this option")
                Else
                    'Select the 1st item
                    Me.Activity_ActivityLK = Me.AvailableActivityLK(0)
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
            Else
                'Disable the item
                Me.Activity = Nothing
            End If
            ' Raised in both branches, including the empty-list case, so a ticked checkbox
            ' re-reads the getter and drops back to unchecked when no key was set.
            RaisePropertyChanged("Activity_IsChecked") : RaisePropertyChanged("Activity_Visible")
            Me.PropertyModified("Activity_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            ' Same rule as Actioned_Visible: in the grid editor, an unset key hides the cell
            ' unless user code decides otherwise.
            Select Case UserCodeCheckVisibility("Activity")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                        If Me.Activity.HasValue = False Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Activity_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("Activity")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "ActivityPlan")>
    Public Property ActivityPlan() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads follow the same order as the other columns; only an attached item model can be
            ' written.
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlan.HasValue Then
                    Return ItemModel.ActivityPlan
                Else
                    Return Nothing
                End If
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Guid?)("ActivityPlan")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ActivityPlan
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    ' The ActivityPlan_ActivityPlanLK selection is notified together with the key,
                    ' mirroring Activity.
                    RaisePropertyChanged("ActivityPlan") : RaisePropertyChanged("ActivityPlan_Visible") : RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                End If
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ActivityPlan", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("ActivityPlan", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return rValue
        End Get
    End Property

    Public Property ActivityPlan_IsChecked() As Boolean
        Get
            Return Me.ActivityPlan.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.ActivityPlan.HasValue
            ' Checking changes no value here, so ActivityPlan stays empty until something else
            ' assigns it and the getter keeps returning False. Only unchecking acts, by clearing
            ' the key through the ActivityPlan setter.
            If value = True Then
                'Enable the item
            Else
                'Disable the item
                Me.ActivityPlan = Nothing
            End If
            ' Raised regardless of the branch, so a checkbox ticked while ActivityPlan is empty
            ' re-reads False.
            RaisePropertyChanged("ActivityPlan_IsChecked") : RaisePropertyChanged("ActivityPlan_Visible")
            Me.PropertyModified("ActivityPlan_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' An unset plan hides the cell in the grid editor; other modes show it when
                    ' user code has no opinion.
                    If Me.ViewMode = ViewModes.GridEditor Then
                        If Me.ActivityPlan.HasValue = False Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("ActivityPlan")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' ContactID is a non-nullable Guid, so there is no HasValue step. With no source,
                ' Nothing converts to the default Guid.
                Return ItemModel.ContactID
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Guid)("ContactID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ContactID
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
                    ' Visibility is not raised here because ContactID_Visible does not depend on
                    ' the value.
                    RaisePropertyChanged("ContactID") : RaisePropertyChanged("ContactID_ContactLK")
                End If
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("ContactID", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' With no user choice the field is always shown. The grid-editor branch tests
                ' nothing, because a non-nullable Guid has no unset state for it to hide.
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("ContactID")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Return rValue
        End Get
    End Property

    ''' <summary>
    ''' The setter does not enforce the 4000 MaxLength given to the editor attribute; it stores the
    ''' string as passed.
    ''' </summary>
    <VSEditor("tblSLARequestChange", "Notes", MaxLength:=4000)>
    Public Property Notes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of String)("Notes")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely, with no flags or notifications, so Notes
            ' can only be emptied by assigning an empty string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Notes
                    ' The Notes setter raises only Notes; it does not raise Notes_Visible,
                    ' although that property is computed from the text.
                    If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
                        RaisePropertyChanged("Notes")
                    End If
                    ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("Notes", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("Notes", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                        ' VB's string = treats Nothing as "", so both a missing note and an empty
                        ' note hide the cell in the grid editor.
                        If Me.Notes = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("Notes")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property RequestDate_Formatted() As String
        Get
            Dim rValue As String = ""
            If UserGetFormattedValue("RequestDate", rValue) = False Then
                ' Same default format as Actioned_Formatted: day, abbreviated month and two-digit
                ' year in the current UI culture, or an empty string when the date is empty.
                If RequestDate.HasValue Then rValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
            End If
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "RequestDate")>
    Public Property RequestDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Item model first, then the lookup row, then Nothing, as for every column in this
            ' class.
            If ItemModel IsNot Nothing Then
                If ItemModel.RequestDate.HasValue Then
                    Return ItemModel.RequestDate
                Else
                    Return Nothing
                End If
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Date?)("RequestDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.RequestDate
                If ChangePropertyValue(Of Date?)(ItemModel.RequestDate, value, "RequestDate") Then
                    ' The formatted text and visibility depend on RequestDate, so they are raised
                    ' with it.
                    RaisePropertyChanged("RequestDate") : RaisePropertyChanged("RequestDate_Formatted") : RaisePropertyChanged("RequestDate_Visible")
                End If
                ' Flags and the PropertyModified record are written even if the date was
                ' unchanged.
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("RequestDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestDate_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("RequestDate", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            Return rValue
        End Get
    End Property

    Public Property RequestDate_IsChecked() As Boolean
        Get
            Return Me.RequestDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.RequestDate.HasValue
            ' As with Actioned, checking stamps today's date at midnight and overwrites any
            ' existing date, and unchecking clears it through the RequestDate setter.
            If value = True Then
                'Enable the item
                Me.RequestDate = Date.Now.Date
            Else
                'Disable the item
                Me.RequestDate = Nothing
            End If
            ' Raised here because the RequestDate setter does not raise RequestDate_IsChecked.
            RaisePropertyChanged("RequestDate_IsChecked") : RaisePropertyChanged("RequestDate_Visible")
            Me.PropertyModified("RequestDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                        ' An empty request date hides the grid cell unless user code forces Show.
                        If Me.RequestDate.HasValue = False Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestDate_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("RequestDate")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("RequestDate_ToolTip", "Enter Request Date")
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "RequiredDayNo")>
    Public Property RequiredDayNo() As Byte
        Get
            ' Design mode returns 1 as a sample day number.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequiredDayNo
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Byte)("RequiredDayNo")
                Else
                    ' Nothing converts to 0 for a Byte, so a row with neither source reads as day
                    ' 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Byte = ItemModel.RequiredDayNo
                ' The Byte type limits the stored value to 0 through 255. Only RequiredDayNo is
                ' raised, since no companion property here is computed from it.
                If ChangePropertyValue(Of Byte)(ItemModel.RequiredDayNo, value, "RequiredDayNo") Then
                    RaisePropertyChanged("RequiredDayNo")
                End If
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("RequiredDayNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequiredDayNo_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("RequiredDayNo", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("RequiredDayNo", "Required Day No")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property RequiredDayNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredDayNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no user choice the field is always shown. The grid-editor branch tests
                    ' nothing, so a day number of 0 stays visible, unlike RequiredDuration.
                    If Me.ViewMode = ViewModes.GridEditor Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequiredDayNo_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("RequiredDayNo")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("RequiredDayNo_ToolTip", "Enter Required Day No")
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "RequiredDuration")>
    Public Property RequiredDuration() As Integer
        Get
            ' Design mode returns 1 as a sample duration.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequiredDuration
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Integer)("RequiredDuration")
                Else
                    ' Nothing converts to 0 for an Integer, so a row with neither source reads as
                    ' duration 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.RequiredDuration
                If ChangePropertyValue(Of Integer)(ItemModel.RequiredDuration, value, "RequiredDuration") Then
                    RaisePropertyChanged("RequiredDuration")
                End If
                ' The row and collection are flagged even when the duration was unchanged.
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("RequiredDuration", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequiredDuration_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("RequiredDuration", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("RequiredDuration", "Required Duration")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property RequiredDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredDuration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                        ' Comparing an Integer with Nothing tests against 0. In the grid editor a
                        ' duration of 0 hides the cell, while 1 or any negative value shows it.
                        If Me.RequiredDuration = Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequiredDuration_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("RequiredDuration")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("RequiredDuration_ToolTip", "Enter Required Duration")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property RequiredTime_Formatted() As String
        Get
            Dim rValue As String = ""
            If UserGetFormattedValue("RequiredTime", rValue) = False Then
                ' Uses the same day-month-year pattern as the date columns, so the text carries
                ' only the date part of RequiredTime and no time of day.
                If RequiredTime.HasValue Then rValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequiredTime)
            End If
            Return rValue
        End Get
    End Property

    <VSEditor("tblSLARequestChange", "RequiredTime")>
    Public Property RequiredTime() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' Read order matches the other nullable columns: a model without a value gives
                ' Nothing even when the lookup row would have one.
                If ItemModel.RequiredTime.HasValue Then
                    Return ItemModel.RequiredTime
                Else
                    Return Nothing
                End If
            Else
                If LKSLARequestChangeViewModel IsNot Nothing Then
                    Return LKSLARequestChangeViewModel.GetValue(Of Date?)("RequiredTime")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.RequiredTime
                If ChangePropertyValue(Of Date?)(ItemModel.RequiredTime, value, "RequiredTime") Then
                    ' The formatted text and visibility are recomputed from RequiredTime, so they
                    ' are raised alongside it.
                    RaisePropertyChanged("RequiredTime") : RaisePropertyChanged("RequiredTime_Formatted") : RaisePropertyChanged("RequiredTime_Visible")
                End If
                ItemModel.MarkAsModified() : If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("RequiredTime", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequiredTime_Label() As String
        Get
            Dim rValue As String = ""
            If UserGetLabelDsc("RequiredTime", rValue) = False Then rValue = XperiosLanguage.GetLanguageString("RequiredTime", "Required Time")
            Return rValue
        End Get
    End Property

    Public Property RequiredTime_IsChecked() As Boolean
        Get
            Return Me.RequiredTime.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Me.RequiredTime.HasValue
            If value = True Then
                'Enable the item
                Me.RequiredTime = Date.Now.Date
            Else
                'Disable the item
                Me.RequiredTime = Nothing
            End If
            ' Raised here because the RequiredTime setter does not raise RequiredTime_IsChecked.
            RaisePropertyChanged("RequiredTime_IsChecked") : RaisePropertyChanged("RequiredTime_Visible")
            Me.PropertyModified("RequiredTime_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property RequiredTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiredTime")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.GridEditor Then
                        ' An empty RequiredTime hides the grid cell unless user code forces Show.
                        If Me.RequiredTime.HasValue = False Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequiredTime_ToolTip() As String
        Get
            Dim rValue As String = UserDefinedToolTip("RequiredTime")
            If rValue = "" Then rValue = XperiosLanguage.GetLanguageString("RequiredTime_ToolTip", "Enter Required Time")
            Return rValue
        End Get
    End Property

    Public ReadOnly Property RequiredWeekStart_Formatted() As String
        Get
            Dim rValue As String = ""
            If UserGetFormattedValue("RequiredWeekStart", rValue) = False Then
                ' No HasValue test guards this call, so whenever no user hook supplies text,
                ' RequiredWeekStart is formatted directly with the same dd-MMM-yy pattern in the
                ' current UI culture.
                rValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequiredWeekStart)
            End If
            Return rValue
        End Get
    End Property

End Class
