' Wraps one Activity_SelectByContactIDModel row as a bindable list item held by an
' Activity_SelectByContactIDViewModelCollection. Each model field is exposed as a property, with
' _Label, _Visible and _ToolTip companions, plus _Formatted for dates and _IsChecked for dates and
' nullable values. Every field setter follows the same path: capture the old value, write through
' ChangePropertyValue, and raise PropertyChanged only when that reports a change. It then marks
' the model, this item and, if attached, the parent collection as modified, and reports the change
' through PropertyModified. Companion properties ask the user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) first and fall back to
' built-in defaults. Outside design mode, getters return Nothing and setters exit early until a
' model is assigned through ItemModel or ItemModelBase.
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


Public Class Activity_SelectByContactIDViewModel
Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Shadows the base member with a typed view of ParentListCollection. The CType cast throws
    ''' InvalidCastException if the base holds a collection of another type. It yields Nothing when
    ''' no parent was set, as in design mode, where the constructor skips the assignment.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As Activity_SelectByContactIDViewModelCollection
        Get
            Return CType(ParentListCollection, Activity_SelectByContactIDViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. Every field property reads and writes through it, so
    ''' assigning a model here is what makes the getters and setters act on data. Because it shadows
    ''' rather than overrides, code holding a base-class reference sees only ItemModelBase.
    ''' </summary>
    Public Shadows Property ItemModel() As Tortenix.Xperios.Models.Activity_SelectByContactIDModel
        Get
            Return CType(MyBase.ItemModelBase, Tortenix.Xperios.Models.Activity_SelectByContactIDModel)
        End Get
        Set(ByVal value As Tortenix.Xperios.Models.Activity_SelectByContactIDModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
 
    ''' <summary>
    ''' The MaxLength in the attribute is editor metadata. The setter does not check length, so a
    ''' longer string reaches the model unchanged.
    ''' </summary>
    <VSEditor("", "ActivityDsc" , MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            ' In design mode a fixed literal is returned and ItemModel is never read, so the
            ' getter works on an instance that has no model at all.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ActivityDsc
        End Get
        Set(value As String)
            ' A Nothing value is ignored outright, so this property can never set the model field
            ' to null. An empty string is accepted and stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before the write so PropertyModified receives the value as
            ' it was. For example, changing "Swim" to "Run" reports "Swim", even though the model
            ' already holds "Run" by then.
            Dim oldValue As String = ItemModel.ActivityDsc
            ' PropertyChanged is raised only when ChangePropertyValue reports a change. The
            ' bookkeeping below runs on every call, so reassigning the same text still marks the
            ' model, this item and the parent as modified.
            If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only for attached items. For an attached item,
            ' ParentCollection must be non-null here, because the flag is set through it.
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(ActivityDsc), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim vLabel As String = ""
            ' A label supplied by UserGetLabelDsc wins. Only when that hook returns False is the
            ' language table consulted, with the property name as key and "Activity" as the
            ' default text.
            If Not UserGetLabelDsc("ActivityDsc", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ActivityDsc), "Activity")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            ' Visibility comes from the user-code hook for this field. Any enum value other than
            ' the three handled falls out of the Select and reaches the final Return False, so an
            ' unrecognised setting hides the field.
            Select Case UserCodeCheckVisibility(NameOf(ActivityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    ' HideIfEmpty hides a field only in ReadOnlyView. In every other view mode the
                    ' field stays visible even when blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' VB string equality treats Nothing as equal to "", so a null description
                        ' and an empty one both hide the field here. A description of a single
                        ' space does not, since " " is not equal to "".
                        If Me.ActivityDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            ' The hook's tooltip is used unless it comes back as "" or Nothing. Both compare equal
            ' to "" in VB, so either falls back to the fixed "Enter ActivityDsc" text below.
            Dim vToolTip As String = UserDefinedToolTip("ActivityDsc")
            If vToolTip = "" Then vToolTip = "Enter ActivityDsc"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A non-nullable Guid, so there is no _IsChecked companion and no null value for the setter to
    ''' guard against. Any Guid passed in is written.
    ''' </summary>
    <VSEditor("", "ActivityID")>
    Public Property ActivityID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            ' With no model, Return Nothing in a Guid getter yields Guid's default value rather
            ' than null. Callers cannot tell a missing model apart from a stored default.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ActivityID
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid = ItemModel.ActivityID
            ' This setter raises only ActivityID itself, not ActivityID_Visible, because the
            ' visibility rule below never reads the value.
            If ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then RaisePropertyChanged("ActivityID")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)(NameOf(ActivityID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityID_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ActivityID", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ActivityID), "Activity ID")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    ' For this non-nullable Guid, both branches of HideIfEmpty return True. The
                    ' field is hidden only by an explicit Hidden setting or by an enum value the
                    ' Select does not handle.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityID_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ActivityID")
            If vToolTip = "" Then vToolTip = "Enter ActivityID"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' The status is a string that the attribute limits to one character for the editor. The setter
    ''' neither trims nor checks the length of what it is given.
    ''' </summary>
    <VSEditor("", "ActivityStatus" , MaxLength:=1)>
    Public Property ActivityStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityStatus Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ActivityStatus
        End Get
        Set(value As String)
            ' As with the other string fields, Nothing is dropped. To blank the status, assign ""
            ' instead.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ActivityStatus
            If ChangePropertyValue(ItemModel.ActivityStatus, value, "ActivityStatus") Then RaisePropertyChanged("ActivityStatus")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(ActivityStatus), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityStatus_Label() As String
        Get
            Dim vLabel As String = ""
            ' The fallback text "Activity Status" is used only when UserGetLabelDsc returns False,
            ' whatever that hook put into vLabel.
            If Not UserGetLabelDsc("ActivityStatus", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ActivityStatus), "Activity Status")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' A status of "" or Nothing hides the field in ReadOnlyView under
                        ' HideIfEmpty. Any one-character value, including a space, keeps it
                        ' visible.
                        If Me.ActivityStatus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ActivityStatus")
            If vToolTip = "" Then vToolTip = "Enter ActivityStatus"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' Stored as a plain Integer. The only value the HideIfEmpty rule below treats as empty is 0.
    ''' </summary>
    <VSEditor("", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            
            ' Return Nothing in an Integer getter yields 0. A missing model therefore reads as 0
            ' and, under HideIfEmpty in ReadOnlyView, hides the field.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ApplicantsRequireApproval
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Integer = ItemModel.ApplicantsRequireApproval
            ' Only ApplicantsRequireApproval is notified on a change.
            ' ApplicantsRequireApproval_Visible is not raised, even though it depends on whether
            ' the value is 0.
            If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then RaisePropertyChanged("ApplicantsRequireApproval")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)(NameOf(ApplicantsRequireApproval), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ApplicantsRequireApproval", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ApplicantsRequireApproval), "Applicants Require Approval")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApplicantsRequireApproval))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' For example, 1 shows the field, 0 hides it, and -1 also shows it,
                        ' because only an exact 0 counts as empty.
                        If Me.ApplicantsRequireApproval = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ApplicantsRequireApproval")
            If vToolTip = "" Then vToolTip = "Enter ApplicantsRequireApproval"
            Return vToolTip
        End Get
    End Property    
    
    ''' <summary>
    ''' A user-code formatter takes precedence. Otherwise a set date is rendered with the pattern
    ''' dd-MMM-yy: a two-digit day, the abbreviated month name, and a two-digit year. A null date
    ''' yields "" rather than Nothing, and the time of day is never shown.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted() As String
        Get
            Dim vFormatted As String = ""
            If Not UserGetFormattedValue(NameOf(ApplicationDateTime), vFormatted) Then
                ' The month abbreviation comes from CurrentUICulture, not CurrentCulture, so the
                ' month name follows the user-interface language rather than the regional format
                ' settings.
                If Me.ApplicationDateTime.HasValue Then vFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ApplicationDateTime)
            End If
            Return vFormatted
        End Get
    End Property
        
    ''' <summary>
    ''' A nullable date. Its null state is what ApplicationDateTime_IsChecked toggles and what
    ''' HideIfEmpty treats as empty.
    ''' </summary>
    <VSEditor("", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal using the current culture's rules. It runs only in
                ' design mode.
                Return CDate("01-Jan-2000")
            End If
            
            If ItemModel Is Nothing Then Return Nothing
            ' A null model value maps to Nothing. A set value is returned with its time part
            ' intact, and _Formatted then drops the time when displaying it.
            If ItemModel.ApplicationDateTime Is Nothing Then Return Nothing
            Return ItemModel.ApplicationDateTime
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Date? = ItemModel.ApplicationDateTime
            ' On a real change, three notifications go out, because _Formatted and _Visible are
            ' both computed from this value. Without them, bound text and visibility would keep
            ' their previous state.
            If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                RaisePropertyChanged("ApplicationDateTime")
                RaisePropertyChanged("ApplicationDateTime_Formatted")
                RaisePropertyChanged("ApplicationDateTime_Visible")
            End If
            ' Model, item and parent flags are set even when ChangePropertyValue found no change.
            ' Writing the same date again still counts as a modification.
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Date?)(NameOf(ApplicationDateTime), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ApplicationDateTime", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime), "Application Date Time")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter mirrors whether a date is present, and the setter drives the value. False clears
    ''' the date. True always writes today's date at midnight, replacing any date already stored
    ''' rather than keeping it.
    ''' </summary>
    Public Property ApplicationDateTime_IsChecked() As Boolean
        Get
            Return Me.ApplicationDateTime IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old value records presence before the change, so PropertyModified receives True
            ' whenever a date existed beforehand.
            Dim oldValue As Boolean = Me.ApplicationDateTime.HasValue
            If value = False Then
                Me.ApplicationDateTime = Nothing
            Else
                ' Assigning through ApplicationDateTime runs its full setter. That setter raises
                ' the date, _Formatted and _Visible notifications when the value changes, and
                ' always marks the model, item and parent as modified.
                Me.ApplicationDateTime = Date.Now.Date
            End If
            ' These two notifications are raised on every call, even when the tick state did not
            ' actually change.
            RaisePropertyChanged("ApplicationDateTime_IsChecked")
            RaisePropertyChanged("ApplicationDateTime_Visible")
            PropertyModified(Of Boolean)(NameOf(ApplicationDateTime_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Nothing hides the field in ReadOnlyView under HideIfEmpty, while any
                        ' stored date shows it, whatever its value.
                        If Me.ApplicationDateTime Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ApplicationDateTime")
            If vToolTip = "" Then vToolTip = "Enter ApplicationDateTime"
            Return vToolTip
        End Get
    End Property        
    ''' <summary>
    ''' MaxLength 20 is editor metadata only. This setter stores whatever non-null string it
    ''' receives.
    ''' </summary>
    <VSEditor("", "ApplicationRef" , MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ApplicationRef
        End Get
        Set(value As String)
            ' Nothing is dropped. To blank the reference, assign "" instead: it is stored, and it
            ' then hides the field in ReadOnlyView under HideIfEmpty.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ApplicationRef
            If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(ApplicationRef), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim vLabel As String = ""
            ' The label key passed to the hook is the literal "ApplicationRef", while the language
            ' lookup uses NameOf. Both resolve to the same text as long as the property keeps its
            ' name.
            If Not UserGetLabelDsc("ApplicationRef", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ApplicationRef), "Application Ref")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' An empty or null reference hides the field in ReadOnlyView under
                        ' HideIfEmpty. Any non-empty reference shows it.
                        If Me.ApplicationRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ApplicationRef")
            ' With no user-defined tooltip, the fixed text names the property rather than its
            ' localised label.
            If vToolTip = "" Then vToolTip = "Enter ApplicationRef"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A nullable Guid whose presence is exposed through AssociatedHireID_IsChecked.
    ''' </summary>
    <VSEditor("", "AssociatedHireID")>
    Public Property AssociatedHireID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            ' A missing model and a null stored value both return Nothing here. The non-nullable
            ' ActivityID, by contrast, returns Guid's default.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.AssociatedHireID Is Nothing Then Return Nothing
            Return ItemModel.AssociatedHireID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid? = ItemModel.AssociatedHireID
            ' Raising AssociatedHireID_Visible alongside the value keeps the HideIfEmpty result
            ' current when the ID switches between Nothing and a value.
            If ChangePropertyValue(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
                RaisePropertyChanged("AssociatedHireID")
                RaisePropertyChanged("AssociatedHireID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid?)(NameOf(AssociatedHireID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("AssociatedHireID", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(AssociatedHireID), "Associated Hire ID")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether an associated hire ID is present. Unticking clears the ID;
    ''' ticking keeps it.
    ''' </summary>
    Public Property AssociatedHireID_IsChecked() As Boolean
        Get
            Return Me.AssociatedHireID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Presence before the change is what PropertyModified receives as the old tick state.
            Dim oldValue As Boolean = Me.AssociatedHireID.HasValue
            If value = False Then
                Me.AssociatedHireID = Nothing
            End If
            ' After a tick with no ID stored, the getter still returns False, because only a
            ' stored ID makes it True. Both notifications are raised anyway.
            RaisePropertyChanged("AssociatedHireID_IsChecked")
            RaisePropertyChanged("AssociatedHireID_Visible")
            PropertyModified(Of Boolean)(NameOf(AssociatedHireID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AssociatedHireID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Only a null ID hides the field in ReadOnlyView. Any stored Guid shows
                        ' it.
                        If Me.AssociatedHireID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AssociatedHireID_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("AssociatedHireID")
            If vToolTip = "" Then vToolTip = "Enter AssociatedHireID"
            Return vToolTip
        End Get
    End Property        
    ''' <summary>
    ''' A nullable Guid reference. Its presence drives Booker_IsChecked and the HideIfEmpty rule.
    ''' </summary>
    <VSEditor("", "Booker")>
    Public Property Booker As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            ' A missing model is checked first, so the model's Booker is read only when a model
            ' exists.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Booker Is Nothing Then Return Nothing
            Return ItemModel.Booker
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid? = ItemModel.Booker
            ' Booker_Visible is raised with the value because HideIfEmpty in ReadOnlyView reads
            ' whether Booker is Nothing.
            If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                RaisePropertyChanged("Booker")
                RaisePropertyChanged("Booker_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid?)(NameOf(Booker), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Booker", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(Booker), "Booker")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether a booker is set. Unticking clears Booker; ticking keeps it.
    ''' </summary>
    Public Property Booker_IsChecked() As Boolean
        Get
            Return Me.Booker IsNot Nothing
        End Get
        Set(value As Boolean)
            ' HasValue on the current Booker gives the old tick state that PropertyModified
            ' reports.
            Dim oldValue As Boolean = Me.Booker.HasValue
            If value = False Then
                Me.Booker = Nothing
            End If
            ' Because ticking stores nothing, a tick on an empty Booker still reads back False
            ' from the getter after these notifications.
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified(Of Boolean)(NameOf(Booker_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Nothing hides the field in ReadOnlyView under HideIfEmpty, and any set
                        ' Guid shows it.
                        If Me.Booker Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("Booker")
            If vToolTip = "" Then vToolTip = "Enter Booker"
            Return vToolTip
        End Get
    End Property        
    ''' <summary>
    ''' A nullable Guid, handled exactly like Booker: null means unset, and Debtor_IsChecked only
    ''' reports or clears it.
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property Debtor As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            ' With no model, the getter returns Nothing rather than throwing, so bindings can read
            ' it before a model is assigned.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Debtor Is Nothing Then Return Nothing
            Return ItemModel.Debtor
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid? = ItemModel.Debtor
            ' Debtor_Visible is raised only on a real change. Writing the same Debtor again sends
            ' no notification but still marks the item as modified.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid?)(NameOf(Debtor), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Debtor", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether a debtor is set. Unticking clears Debtor; ticking keeps it.
    ''' </summary>
    Public Property Debtor_IsChecked() As Boolean
        Get
            Return Me.Debtor IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old tick state is derived from Debtor.HasValue, which is the same test the
            ' getter makes with IsNot Nothing.
            Dim oldValue As Boolean = Me.Debtor.HasValue
            If value = False Then
                Me.Debtor = Nothing
            End If
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified(Of Boolean)(NameOf(Debtor_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Under HideIfEmpty in ReadOnlyView, a null Debtor hides the field and a
                        ' stored one shows it.
                        If Me.Debtor Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("Debtor")
            If vToolTip = "" Then vToolTip = "Enter Debtor"
            Return vToolTip
        End Get
    End Property        
    
    ''' <summary>
    ''' A user-code formatter, if it returns True, supplies the text. Otherwise a set end date is
    ''' rendered as dd-MMM-yy in the UI culture, and a null end date gives "".
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim vFormatted As String = ""
            If Not UserGetFormattedValue(NameOf(EndDate), vFormatted) Then
                If Me.EndDate.HasValue Then vFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
            End If
            Return vFormatted
        End Get
    End Property
        
    ''' <summary>
    ''' A nullable date. Null is the unticked state of EndDate_IsChecked and the empty case for
    ''' HideIfEmpty.
    ''' </summary>
    <VSEditor("", "EndDate")>
    Public Property EndDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            
            ' A missing model and a null stored end date both give Nothing.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.EndDate Is Nothing Then Return Nothing
            Return ItemModel.EndDate
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Date? = ItemModel.EndDate
            ' _Formatted is raised alongside the value because its text is derived from EndDate.
            ' Without that notification, a bound label would keep showing the old date.
            If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                RaisePropertyChanged("EndDate")
                RaisePropertyChanged("EndDate_Formatted")
                RaisePropertyChanged("EndDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Date?)(NameOf(EndDate), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("EndDate", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(EndDate), "End Date")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Ticking always stamps today's date, so setting True while a date is already stored moves
    ''' that end date to today. Unticking clears it.
    ''' </summary>
    Public Property EndDate_IsChecked() As Boolean
        Get
            Return Me.EndDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.EndDate.HasValue
            If value = False Then
                Me.EndDate = Nothing
            Else
                ' Date.Now.Date takes the local current date with the time of day set to midnight.
                Me.EndDate = Date.Now.Date
            End If
            RaisePropertyChanged("EndDate_IsChecked")
            RaisePropertyChanged("EndDate_Visible")
            PropertyModified(Of Boolean)(NameOf(EndDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EndDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' In ReadOnlyView under HideIfEmpty, a null end date hides the field and
                        ' any set date shows it.
                        If Me.EndDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("EndDate")
            If vToolTip = "" Then vToolTip = "Enter EndDate"
            Return vToolTip
        End Get
    End Property        
    ''' <summary>
    ''' A nullable integer. The getter returns Nothing when either the model or the stored value is
    ''' missing.
    ''' </summary>
    <VSEditor("", "HireAvailable")>
    Public Property HireAvailable As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value of 1 is non-zero, so HideIfEmpty would not hide it.
                Return 1
            End If
            
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.HireAvailable Is Nothing Then Return Nothing
            Return ItemModel.HireAvailable
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Integer? = ItemModel.HireAvailable
            ' HireAvailable_Visible is raised with the value because visibility depends on it,
            ' both on null and on 0.
            If ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
                RaisePropertyChanged("HireAvailable")
                RaisePropertyChanged("HireAvailable_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer?)(NameOf(HireAvailable), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("HireAvailable", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(HireAvailable), "Hire Available")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether any count is stored, including 0. Setting False clears it.
    ''' Setting True stores nothing, so the tick reads back False until a value is assigned through
    ''' HireAvailable.
    ''' </summary>
    Public Property HireAvailable_IsChecked() As Boolean
        Get
            Return Me.HireAvailable IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.HireAvailable.HasValue
            ' Clearing goes through the HireAvailable setter, so its notifications and modified
            ' flags apply too.
            If value = False Then Me.HireAvailable = Nothing
            RaisePropertyChanged("HireAvailable_IsChecked")
            RaisePropertyChanged("HireAvailable_Visible")
            PropertyModified(Of Boolean)(NameOf(HireAvailable_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireAvailable))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' A null HireAvailable and a stored 0 both count as empty and hide the
                        ' field in ReadOnlyView under HideIfEmpty.
                        If Me.HireAvailable.GetValueOrDefault() = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("HireAvailable")
            If vToolTip = "" Then vToolTip = "Enter HireAvailable"
            Return vToolTip
        End Get
    End Property        
    ''' <summary>
    ''' A nullable Guid. Null is both the unticked state of InvoiceTransID_IsChecked and the empty
    ''' case for HideIfEmpty.
    ''' </summary>
    <VSEditor("", "InvoiceTransID")>
    Public Property InvoiceTransID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            ' With no model, the getter yields Nothing rather than throwing.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.InvoiceTransID Is Nothing Then Return Nothing
            Return ItemModel.InvoiceTransID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid? = ItemModel.InvoiceTransID
            ' InvoiceTransID_Visible is raised only when ChangePropertyValue reports a change,
            ' alongside the value itself.
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
                RaisePropertyChanged("InvoiceTransID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid?)(NameOf(InvoiceTransID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID), "Invoice Trans ID")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether an invoice transaction ID is set. Unticking clears it; ticking
    ''' keeps it.
    ''' </summary>
    Public Property InvoiceTransID_IsChecked() As Boolean
        Get
            Return Me.InvoiceTransID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old tick state is taken from HasValue before any clearing, for PropertyModified.
            Dim oldValue As Boolean = Me.InvoiceTransID.HasValue
            If value = False Then
                Me.InvoiceTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified(Of Boolean)(NameOf(InvoiceTransID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Only a null ID hides the field under HideIfEmpty in ReadOnlyView.
                        If Me.InvoiceTransID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("InvoiceTransID")
            If vToolTip = "" Then vToolTip = "Enter InvoiceTransID"
            Return vToolTip
        End Get
    End Property        
    ''' <summary>
    ''' The longest text field here: MaxLength 1000 is editor metadata, and the setter stores any
    ''' non-null string unchanged.
    ''' </summary>
    <VSEditor("", "LeaveReasonInfo" , MaxLength:=1000)>
    Public Property LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.LeaveReasonInfo
        End Get
        Set(value As String)
            ' A null reason is ignored rather than stored. An empty string clears the text.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.LeaveReasonInfo
            If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then RaisePropertyChanged("LeaveReasonInfo")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(LeaveReasonInfo), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveReasonInfo_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("LeaveReasonInfo", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(LeaveReasonInfo), "Leave Reason Info")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' VB string comparison makes Nothing equal "", so a missing reason and a
                        ' blank one both hide the field in ReadOnlyView.
                        If Me.LeaveReasonInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("LeaveReasonInfo")
            If vToolTip = "" Then vToolTip = "Enter LeaveReasonInfo"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A non-nullable Integer, so there is no _IsChecked companion. A missing model reads as 0.
    ''' </summary>
    <VSEditor("", "ParentArchive")>
    Public Property ParentArchive As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            
            ' Return Nothing in an Integer getter returns 0, which is the value the visibility
            ' check treats as empty.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ParentArchive
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Integer = ItemModel.ParentArchive
            ' Only ParentArchive is notified. ParentArchive_Visible, which depends on it being 0,
            ' is not raised here.
            If ChangePropertyValue(ItemModel.ParentArchive, value, "ParentArchive") Then RaisePropertyChanged("ParentArchive")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)(NameOf(ParentArchive), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ParentArchive_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ParentArchive", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ParentArchive), "Parent Archive")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ParentArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Comparing an Integer with Nothing compares it with 0, so this is the
                        ' same test as ParentArchive = 0. For example, 0 hides the field in
                        ' ReadOnlyView under HideIfEmpty, and 1 shows it.
                        If Me.ParentArchive = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentArchive_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ParentArchive")
            If vToolTip = "" Then vToolTip = "Enter ParentArchive"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A single-character status per the attribute, stored as a string and written unchecked.
    ''' </summary>
    <VSEditor("", "ParentStatus" , MaxLength:=1)>
    Public Property ParentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ParentStatus Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ParentStatus
        End Get
        Set(value As String)
            ' A Nothing value leaves the stored status untouched and raises nothing.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ParentStatus
            If ChangePropertyValue(ItemModel.ParentStatus, value, "ParentStatus") Then RaisePropertyChanged("ParentStatus")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(ParentStatus), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ParentStatus_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ParentStatus", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ParentStatus), "Parent Status")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ParentStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' A blank or null status hides the field in ReadOnlyView. Any other value
                        ' shows it.
                        If Me.ParentStatus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentStatus_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ParentStatus")
            If vToolTip = "" Then vToolTip = "Enter ParentStatus"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' MaxLength 30 is editor metadata. This setter stores any non-null name unchanged, without
    ''' trimming.
    ''' </summary>
    <VSEditor("", "PupilFirstName" , MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilFirstName Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilFirstName
        End Get
        Set(value As String)
            ' Nothing is ignored, so a name can be blanked only by assigning "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.PupilFirstName
            If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then RaisePropertyChanged("PupilFirstName")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(PupilFirstName), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("PupilFirstName", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(PupilFirstName), "Pupil First Name")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' A null or empty first name hides the field under HideIfEmpty in
                        ' ReadOnlyView.
                        If Me.PupilFirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("PupilFirstName")
            If vToolTip = "" Then vToolTip = "Enter PupilFirstName"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A nullable Guid linking to a pupil. Its presence drives PupilID_IsChecked and HideIfEmpty.
    ''' </summary>
    <VSEditor("", "PupilID")>
    Public Property PupilID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            ' A missing model returns Nothing before the model's PupilID is read.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.PupilID Is Nothing Then Return Nothing
            Return ItemModel.PupilID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid? = ItemModel.PupilID
            ' PupilID_Visible is notified with the value so HideIfEmpty in ReadOnlyView follows
            ' the change.
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
                RaisePropertyChanged("PupilID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid?)(NameOf(PupilID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("PupilID", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether a pupil is linked. Unticking clears PupilID; ticking keeps it.
    ''' </summary>
    Public Property PupilID_IsChecked() As Boolean
        Get
            Return Me.PupilID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' HasValue before the change becomes the old tick state passed to PropertyModified.
            Dim oldValue As Boolean = Me.PupilID.HasValue
            If value = False Then
                Me.PupilID = Nothing
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified(Of Boolean)(NameOf(PupilID_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' A null PupilID hides the field in ReadOnlyView under HideIfEmpty, and
                        ' any stored Guid shows it.
                        If Me.PupilID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("PupilID")
            If vToolTip = "" Then vToolTip = "Enter PupilID"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' Handled like PupilFirstName: the MaxLength of 30 is metadata, and the setter ignores
    ''' Nothing.
    ''' </summary>
    <VSEditor("", "PupilLastName" , MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilLastName Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PupilLastName
        End Get
        Set(value As String)
            ' Dropping Nothing means a bound control that pushes Nothing leaves the previous last
            ' name in the model.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.PupilLastName
            If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then RaisePropertyChanged("PupilLastName")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)(NameOf(PupilLastName), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("PupilLastName", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' An empty or null last name hides the field in ReadOnlyView under
                        ' HideIfEmpty.
                        If Me.PupilLastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("PupilLastName")
            If vToolTip = "" Then vToolTip = "Enter PupilLastName"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A non-nullable Guid. A missing model reads as Guid's default, and there is no _IsChecked
    ''' companion.
    ''' </summary>
    <VSEditor("", "ServiceType")>
    Public Property ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ServiceType
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As System.Guid = ItemModel.ServiceType
            ' Only ServiceType is notified, because its visibility rule below never reads the
            ' value.
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)(NameOf(ServiceType), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ServiceType", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' For this non-nullable Guid, HideIfEmpty returns True in both branches.
                        ' Only Hidden or an unhandled enum value hides the field.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ServiceType")
            If vToolTip = "" Then vToolTip = "Enter ServiceType"
            Return vToolTip
        End Get
    End Property    
    ''' <summary>
    ''' A non-nullable Integer. A missing model reads as 0, which the visibility rule treats as
    ''' empty.
    ''' </summary>
    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ServiceTypeCategory
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Integer = ItemModel.ServiceTypeCategory
            ' ServiceTypeCategory_Visible is not raised here, although it depends on whether the
            ' value is 0.
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then RaisePropertyChanged("ServiceTypeCategory")
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)(NameOf(ServiceTypeCategory), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(ServiceTypeCategory), "Service Type Category")
            Return vLabel
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceTypeCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' Comparing an Integer with Nothing means comparing it with 0. A category
                        ' of 0 hides the field in ReadOnlyView under HideIfEmpty, and any other
                        ' value shows it.
                        If Me.ServiceTypeCategory = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
            If vToolTip = "" Then vToolTip = "Enter ServiceTypeCategory"
            Return vToolTip
        End Get
    End Property    
    
    ''' <summary>
    ''' The user-code formatter is asked first. Otherwise a set start date is formatted as dd-MMM-yy
    ''' under the UI culture, and a null one gives "".
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim vFormatted As String = ""
            If Not UserGetFormattedValue(NameOf(StartDate), vFormatted) Then
                If Me.StartDate.HasValue Then vFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
            End If
            Return vFormatted
        End Get
    End Property
        
    ''' <summary>
    ''' A nullable date. Null is the unticked state of StartDate_IsChecked and the empty case for
    ''' HideIfEmpty.
    ''' </summary>
    <VSEditor("", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.StartDate Is Nothing Then Return Nothing
            Return ItemModel.StartDate
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim oldValue As Date? = ItemModel.StartDate
            ' Three notifications go out on a real change, because _Formatted and _Visible are
            ' both derived from StartDate.
            If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                RaisePropertyChanged("StartDate_Formatted")
                RaisePropertyChanged("StartDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Date?)(NameOf(StartDate), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("StartDate", vLabel) Then vLabel = XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
            Return vLabel
        End Get
    End Property

    ''' <summary>
    ''' Ticking always writes today's date, overwriting any start date already stored. Unticking
    ''' clears it to Nothing.
    ''' </summary>
    Public Property StartDate_IsChecked() As Boolean
        Get
            Return Me.StartDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.StartDate.HasValue
            If value = False Then
                Me.StartDate = Nothing
            Else
                ' Writing through StartDate runs its setter, which notifies StartDate, _Formatted
                ' and _Visible on a change and always marks the item and model as modified.
                Me.StartDate = Date.Now.Date
            End If
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified(Of Boolean)(NameOf(StartDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyView Then
                        ' A null start date hides the field in ReadOnlyView under HideIfEmpty, and
                        ' any set date shows it.
                        If Me.StartDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim vToolTip As String = UserDefinedToolTip("StartDate")
            If vToolTip = "" Then vToolTip = "Enter StartDate"
            Return vToolTip
        End Get
    End Property        

    ''' <summary>
    ''' Forwarded from the parent collection. An item with no collection, such as one built in
    ''' design mode, returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' The same forwarding as ParentUpdateableViewModel, for the container view model, with Nothing
    ''' when there is no parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Outside design mode, the collection is always recorded as parent, but the item joins its
    ''' VmList only when Attach is True. Attached also decides whether setters flag the collection
    ''' as modified. With Attach True the collection must be non-null, since VmList is read from it.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Activity_SelectByContactIDViewModelCollection, ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc and the two initialisation calls run in every mode and after the parent link
        ' is set. At this point no model has been assigned yet.
        Me.ItemTypeDsc = "Activity_SelectByContactIDs"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a fresh collection, item and model, and nothing is cached. Outside design
    ''' mode the constructor attaches the new item, so it is added to that new collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property Activity_SelectByContactIDViewModel_DesignMode() As Activity_SelectByContactIDViewModel
        Get
            Dim vViewModel As New Activity_SelectByContactIDViewModel(New Activity_SelectByContactIDViewModelCollection(), True)
            ' The model is assigned through ItemModelBase only after construction. During
            ' InitialiseViewModel and DefineMenuToolBar, ItemModel is still Nothing.
            vViewModel.ItemModelBase = New Activity_SelectByContactIDModel()
            Return vViewModel
        End Get
    End Property

End Class
