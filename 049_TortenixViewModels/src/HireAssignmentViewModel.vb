' Exposes one hire assignment record (its hire and resource IDs, three nullable dates and notes)
' as bindable properties. Field getters read the loaded HireAssignmentModel, fall back to the
' LKHireAssignmentViewModel lookup row when no model is loaded, and return fixed samples in design
' mode. The field setters write the model, raise notifications and flag the model, the item and,
' when attached, the parent collection as modified. The linked hire and resource records are
' cached in lookup view models that are fetched in the background when read while missing or
' stale. GetItem loads the record and resets Modified, and Save runs checks, hooks, the server
' update and then a sync push.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports System.Threading

''' <summary>
''' One instance wraps one assignment record. It belongs to a HireAssignmentViewModelCollection
''' through ParentCollection and keeps its model and lookup row in base-class members, ItemModelBase
''' and LKViewModel, which the typed properties below wrap. Most fields come as a group: a value, a
''' _Label, a _Visible, usually a _ToolTip or _Formatted, and for dates an _IsChecked.
''' </summary>
Public Class HireAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
    ''' <summary>
    ''' Backing store for ParentCollection. In this class it changes only through the
    ''' ParentCollection setter, which keeps the base-class ParentListCollection pointing at the
    ''' same collection.
    ''' </summary>
    Private m_ParentCollection As HireAssignmentViewModelCollection
#End Region

#Region "Constructor"
    '''<summary>
    ''' Creates a new instance of HireAssignmentViewModel
    ''' </summary>
    Public Sub New(ByVal ParentCollection As HireAssignmentViewModelCollection, ByVal Attach As Boolean)

        ' ParentCollection is assigned first so that its setter also sets ParentListCollection in
        ' the base class before Attached is set and the item is listed.
        Me.ParentCollection = ParentCollection
        ' Attached controls whether the field setters raise the collection's Modified flag. When
        ' Attach is True, ParentCollection must not be Nothing, because the next step reaches
        ' vmList through it.
        Me.Attached = Attach
        ' Only attached items are added to vmList. A detached item keeps a reference to its
        ' collection but is not listed in it.
        If Attach = True Then Me.ParentCollection.vmList.Add(Me)
        ' Initialisation runs after the parent and attach state are known.
        ViewModelInitialisation()

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Reassigning the collection does not move the item between lists. This setter never touches
    ''' vmList, and in this class only the constructor adds the item to one.
    ''' </summary>
    Public Property ParentCollection As HireAssignmentViewModelCollection
        Get
            Return Me.m_ParentCollection
        End Get
        Set(value As HireAssignmentViewModelCollection)
            ' ParentListCollection and the notification are updated only when ChangePropertyValue
            ' reports a change.
            If Me.ChangePropertyValue(Of HireAssignmentViewModelCollection)(Me.m_ParentCollection, value, "") Then
                Me.RaisePropertyChanged("ParentCollection")
                ' The base class gets the same reference, so base-class code that works through
                ' ParentListCollection sees the collection this item belongs to. Assigning Nothing
                ' clears both references together.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#End Region

#Region "Model Property Get and Set"

    ''' <summary>
    ''' Shadows the base ItemModel with the typed model. The value itself is stored in
    ''' ItemModelBase.
    ''' </summary>
    Public Shadows Property ItemModel As HireAssignmentModel
        Get
            ' Returns whatever ItemModelBase holds, so a model stored directly in ItemModelBase,
            ' as the design-mode factory does, is seen here too.
            Return Me.ItemModelBase
        End Get
        Set(value As HireAssignmentModel)
            ' Replacing the model here raises no notifications and leaves Modified alone. GetItem
            ' raises a full refresh and clears Modified itself after assigning the new model.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute names table tblHireAssignment and column HireAssignment for this field.
    ''' UpdateLKData also reads this value as the key when it sends a delete to sync.
    ''' </summary>
    <VSEditor("tblHireAssignment", "HireAssignment")>
    Public Property HireAssignment As Guid
        Get
            ' In design mode no model or data service is used, and a fixed sample value is
            ' returned.
            If Bootstrapper.isDesignMode Then
                ' Design mode returns before ItemModel or the lookup row is touched, so a designer
                ' can bind to this property with neither of them present.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A loaded model always takes precedence. Without one, the value is read from the
                ' lookup row by column name, and for this key the column is "ID", not
                ' "HireAssignment".
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.HireAssignment
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        Return Me.LKHireAssignmentViewModel.GetValue(Of Guid)("ID")
                    End If
                    ' For this non-nullable return type, Nothing converts to Guid.Empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' ItemModel must be set before this setter runs. The old value is read before
            ' ChangePropertyValue writes the model, so PropertyModified receives the value from
            ' before the edit.
            Dim oldValue As Guid = Me.ItemModel.HireAssignment
            ' ChangePropertyValue writes the new value back into ItemModel.HireAssignment and
            ' reports whether it differed. Only a real change raises the HireAssignment
            ' notification.
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.HireAssignment, value, "HireAssignment") Then
                RaisePropertyChanged("HireAssignment")
            End If

            ' The model, this item and, when attached, the collection are marked modified on every
            ' assignment, even one that repeats the current value.
            Me.ItemModel.MarkAsModified()

            ' Only an attached item reports to its parent collection. A detached item marks only
            ' itself.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' PropertyModified is called on every assignment, even an unchanged one. For example,
            ' assigning the same key twice calls it twice, and the second time the old value
            ' passed in equals the current one.
            Me.PropertyModified(Of Guid)("HireAssignment", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Each _Label property below has this shape. For the assignment's own fields the user-code key
    ''' and the text-store key are the same name. For linked fields the user-code key keeps the
    ''' HireID_ or ResourceID_ prefix.
    ''' </summary>
    Public ReadOnly Property HireAssignment_Label As String
        Get
            Dim label As String = ""
            ' A label from user code takes precedence. Otherwise the text store is asked for the
            ' key, with the given English text as the default.
            If UserGetLabelDsc("HireAssignment", label) = False Then
                label = EnsembleViewModel.GetTextString("HireAssignment", "Hire Assignment")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireAssignment_Visible As Boolean
        Get
            ' Every _Visible property starts here. The hook can force the field hidden or shown,
            ' and only DefaultVisible lets the view mode and, for many fields, the emptiness of
            ' the value decide.
            Select Case MyBase.UserCodeCheckVisibility("HireAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    ' Both branches return True, so this field is shown in every view mode unless
                    ' user code forces it hidden.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireAssignment_ToolTip As String
        Get
            ' When user code supplies no tooltip, a fixed prompt naming the field is used.
            Dim toolTip As String = Me.UserDefinedToolTip("HireAssignment")
            ' The test uses VB string equality, so a Nothing tooltip from user code gets the fixed
            ' prompt just as an empty one does.
            If toolTip = "" Then toolTip = "Enter HireAssignment"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' HireID drives HireID_HireLK. A non-empty ID that differs from the cached hire lookup makes
    ''' the next read of that property queue a background load of the matching hire.
    ''' </summary>
    <VSEditor("tblHireAssignment", "HireID")>
    Public Property HireID As Guid
        Get
            ' Same early exit as the other getters: design mode returns a constant before any
            ' model or lookup access.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.HireID
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        ' Unlike the record key, the hire ID is read from the lookup row under its
                        ' own column name, HireID.
                        Return Me.LKHireAssignmentViewModel.GetValue(Of Guid)("HireID")
                    End If
                    ' With neither a model nor a lookup row, Nothing becomes the default Guid.
                    ' HireID_HireLK treats that as no hire and starts no load.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' This read needs a loaded ItemModel. A call made before GetItem or a model assignment
            ' fails here, before any notification or flag is touched.
            Dim oldValue As Guid = Me.ItemModel.HireID
            ' Only HireID is raised. HireID_HireLK and HireID_DisplayName refresh only after a
            ' later read of HireID_HireLK queues a load, whose completion raises both.
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.HireID, value, "HireID") Then
                RaisePropertyChanged("HireID")
            End If

            Me.ItemModel.MarkAsModified()

            ' This and the following flags match the HireAssignment setter. The HireID_HireLK
            ' setter assigns HireID through this setter, so choosing a hire in the lookup also
            ' flags the record.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' The previous Guid goes to PropertyModified, so hooks receive both the field name and
            ' the ID from before the edit.
            Me.PropertyModified(Of Guid)("HireID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID", label) = False Then
                ' When the text store has no entry for the key, the default "Hire ID" is shown,
                ' which is the property name with a space added.
                label = EnsembleViewModel.GetTextString("HireID", "Hire ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    ' The view-mode test makes no difference here. An empty hire ID stays visible
                    ' in Normal view, unlike empty dates and notes.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("HireID")
            ' For example, when user code returns no tooltip the prompt reads "Enter HireID",
            ' using the raw property name with no spacing.
            If toolTip = "" Then toolTip = "Enter HireID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' ResourceID plays the same part for ResourceID_ResourceLK as HireID does for the hire lookup.
    ''' A changed, non-empty value makes the next read queue a resource load.
    ''' </summary>
    <VSEditor("tblHireAssignment", "ResourceID")>
    Public Property ResourceID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.ResourceID
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        ' Without a model, the value is requested from the lookup row's ResourceID
                        ' column as a Guid.
                        Return Me.LKHireAssignmentViewModel.GetValue(Of Guid)("ResourceID")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Reading ItemModel.ResourceID first both captures the value from before the edit and
            ' requires the model to be loaded, just as in the other field setters.
            Dim oldValue As Guid = Me.ItemModel.ResourceID
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ResourceID, value, "ResourceID") Then
                RaisePropertyChanged("ResourceID")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Of Guid)("ResourceID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceID", "Resource ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("ResourceID")
            If toolTip = "" Then toolTip = "Enter ResourceID"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property DateProvided_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("DateProvided", formattedValue) = False Then
                ' The date is formatted with the UI culture as a two-digit day, an abbreviated
                ' month name and a two-digit year. A null date gives an empty string. When
                ' UserGetFormattedValue returns True, its text is used instead.
                If Me.DateProvided IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateProvided)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable date. Nothing means no date is set, which unticks DateProvided_IsChecked and
    ''' hides the field in Normal view.
    ''' </summary>
    <VSEditor("tblHireAssignment", "DateProvided")>
    Public Property DateProvided As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode gives a fixed non-null date, so in the designer the check box shows
                ' ticked and the formatted text is filled.
                Return CDate("01-Jan-2000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    ' Both branches give the model's own value. A null date in a loaded model
                    ' stays null and never falls through to the lookup row.
                    If Me.ItemModel.DateProvided IsNot Nothing Then Return Me.ItemModel.DateProvided Else Return Nothing
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        ' Without a model, the date is requested from the lookup row as a nullable
                        ' date, so an empty column can come back as Nothing.
                        Return Me.LKHireAssignmentViewModel.GetValue(Of Date?)("DateProvided")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            ' The captured old value may be Nothing when the date was unset. That is how
            ' PropertyModified learns that a date was entered for the first time.
            Dim oldValue As Date? = Me.ItemModel.DateProvided
            If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.DateProvided, value, "DateProvided") Then
                RaisePropertyChanged("DateProvided")
                ' DateProvided_Formatted is derived from this value, so its change is raised
                ' alongside.
                RaisePropertyChanged("DateProvided_Formatted")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' PropertyModified is typed Date? here, so the old value it receives can be Nothing as
            ' well as a date.
            Me.PropertyModified(Of Date?)("DateProvided", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateProvided_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DateProvided", label) = False Then
                label = EnsembleViewModel.GetTextString("DateProvided", "Date Provided")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' A check-box view of DateProvided, where ticked means a date exists. It stores nothing of its
    ''' own. The DateProvided setter does not raise DateProvided_IsChecked, so only changes made
    ''' through this setter notify bindings of the tick state.
    ''' </summary>
    Public Property DateProvided_IsChecked As Boolean
        Get
            Return Me.DateProvided IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The tick state is captured before DateProvided changes, so PropertyModified reports
            ' the state the user saw before clicking.
            Dim oldValue As Boolean = Me.DateProvided IsNot Nothing
            ' Unticking clears the date. Ticking always sets today's date with the time part
            ' removed, and it replaces any date already held.
            If value = False Then
                ' This goes through the full DateProvided setter: the model is written and marked,
                ' the flags are raised, and the date and formatted notifications fire. Unticking
                ' an already empty date still marks everything modified, because that setter flags
                ' every assignment.
                Me.DateProvided = Nothing
            Else
                ' DateTime.Now.Date is midnight of the current local day, so ticking at any hour
                ' stores the same value for that day.
                Me.DateProvided = System.DateTime.Now.Date
            End If

            RaisePropertyChanged("DateProvided_IsChecked")
            ' In Normal view an empty date field is hidden, so its visibility changes with the
            ' tick and must be raised as well.
            RaisePropertyChanged("DateProvided_Visible")
            ' This is a second PropertyModified call for the tick, made after the one the
            ' DateProvided setter already made for the date itself.
            Me.PropertyModified(Of Boolean)("DateProvided_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateProvided_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view hides an empty date. Every other view mode shows the field.
                        If Me.DateProvided Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' Any visibility value other than the three handled here hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property DateProvided_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("DateProvided")
            If toolTip = "" Then toolTip = "Enter DateProvided"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property DateReturned_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("DateReturned", formattedValue) = False Then
                ' This uses the same pattern as DateProvided_Formatted. The UI culture supplies
                ' the month abbreviation, so the text follows the user's interface language, and
                ' an unset date gives an empty string.
                If Me.DateReturned IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateReturned)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' A second nullable date, with the same getter, setter, tick and visibility rules as
    ''' DateProvided.
    ''' </summary>
    <VSEditor("tblHireAssignment", "DateReturned")>
    Public Property DateReturned As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    If Me.ItemModel.DateReturned IsNot Nothing Then Return Me.ItemModel.DateReturned Else Return Nothing
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        Return Me.LKHireAssignmentViewModel.GetValue(Of Date?)("DateReturned")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            Dim oldValue As Date? = Me.ItemModel.DateReturned
            If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.DateReturned, value, "DateReturned") Then
                RaisePropertyChanged("DateReturned")
                ' The formatted companion is raised together with the date because its text is
                ' worked out from DateReturned on every read.
                RaisePropertyChanged("DateReturned_Formatted")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Of Date?)("DateReturned", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateReturned_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DateReturned", label) = False Then
                label = EnsembleViewModel.GetTextString("DateReturned", "Date Returned")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Ticking stamps today's date at midnight and unticking clears it. Either way the DateReturned
    ''' setter runs, so the record is marked modified even when nothing changed.
    ''' </summary>
    Public Property DateReturned_IsChecked As Boolean
        Get
            Return Me.DateReturned IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.DateReturned IsNot Nothing
            If value = False Then
                Me.DateReturned = Nothing
            Else
                Me.DateReturned = System.DateTime.Now.Date
            End If

            RaisePropertyChanged("DateReturned_IsChecked")
            ' In Normal view, DateReturned_Visible depends on whether a date exists, so it is
            ' raised after every tick change.
            RaisePropertyChanged("DateReturned_Visible")
            Me.PropertyModified(Of Boolean)("DateReturned_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateReturned_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DateReturned")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' For example, after DateReturned_IsChecked is unticked the date is
                        ' Nothing and the field disappears in Normal view. Other view modes keep
                        ' it shown.
                        If Me.DateReturned Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateReturned_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("DateReturned")
            If toolTip = "" Then toolTip = "Enter DateReturned"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("DateReturnDue", formattedValue) = False Then
                ' An unset due date gives an empty string rather than a placeholder, so a grid
                ' cell bound here stays blank.
                If Me.DateReturnDue IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateReturnDue)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' A third nullable date, handled the same way as DateProvided and DateReturned, including its
    ''' tick and formatted companions.
    ''' </summary>
    <VSEditor("tblHireAssignment", "DateReturnDue")>
    Public Property DateReturnDue As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    If Me.ItemModel.DateReturnDue IsNot Nothing Then Return Me.ItemModel.DateReturnDue Else Return Nothing
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        Return Me.LKHireAssignmentViewModel.GetValue(Of Date?)("DateReturnDue")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            Dim oldValue As Date? = Me.ItemModel.DateReturnDue
            If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.DateReturnDue, value, "DateReturnDue") Then
                RaisePropertyChanged("DateReturnDue")
                RaisePropertyChanged("DateReturnDue_Formatted")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Of Date?)("DateReturnDue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateReturnDue_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DateReturnDue", label) = False Then
                label = EnsembleViewModel.GetTextString("DateReturnDue", "Date Return Due")
            End If
            Return label
        End Get
    End Property

    Public Property DateReturnDue_IsChecked As Boolean
        Get
            Return Me.DateReturnDue IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.DateReturnDue IsNot Nothing
            If value = False Then
                Me.DateReturnDue = Nothing
            Else
                ' A tick always replaces any existing due date with today's date. An earlier value
                ' is not restored after an untick followed by a tick.
                Me.DateReturnDue = System.DateTime.Now.Date
            End If

            RaisePropertyChanged("DateReturnDue_IsChecked")
            RaisePropertyChanged("DateReturnDue_Visible")
            Me.PropertyModified(Of Boolean)("DateReturnDue_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DateReturnDue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DateReturnDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.DateReturnDue Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("DateReturnDue")
            If toolTip = "" Then toolTip = "Enter DateReturnDue"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives the editor a MaxLength of 256. The setter itself neither trims nor
    ''' checks the length of the text.
    ''' </summary>
    <VSEditor("tblHireAssignment", "Notes", MaxLength:=256)>
    Public Property Notes As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns placeholder text so that the notes box is not empty in the
                ' designer.
                Return "(Notes Value)"
            Else
                If Not Me.ItemModel Is Nothing Then
                    ' A loaded model's Notes is returned as it is and may be Nothing.
                    ' Notes_Visible treats Nothing the same as an empty string.
                    Return Me.ItemModel.Notes
                Else
                    If Not Me.LKHireAssignmentViewModel Is Nothing Then
                        Return Me.LKHireAssignmentViewModel.GetValue(Of String)("Notes")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, and the stored notes and modified flags stay untouched.
            ' To clear the notes, assign an empty string.
            If value IsNot Nothing Then

                ' This is captured inside the Nothing check, so an ignored Nothing assignment
                ' makes no PropertyModified call and raises nothing.
                Dim oldValue As String = Me.ItemModel.Notes
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.Notes, value, "Notes") Then
                    RaisePropertyChanged("Notes")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                Me.PropertyModified(Of String)("Notes", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Notes", label) = False Then
                ' The key and the default text are both "Notes". ResourceID_Notes_Label asks for
                ' the same key, so the two labels always change together in the text store.
                label = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' VB string equality treats Nothing as equal to "", so in Normal view both
                        ' null and empty notes hide the field.
                        If Notes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Notes")
            If toolTip = "" Then toolTip = "Enter Notes"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive width from user code overrides the default. Zero or less falls back to
            ' 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            ' UserGetFormWidth is called twice when it returns a positive value, once for the test
            ' and once for the result, so it must give the same answer both times. For example, a
            ' hook returning 1024 gives 1024, and one returning 0 or -5 gives 800.
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' A positive height from user code overrides the default. Zero or less falls back to
            ' 410.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            ' The same double call applies to height. For example, a hook returning 600 gives 600,
            ' and one returning 0 gives 410.
            Return 410
        End Get
    End Property

#End Region

#Region "Linked Table Properties"
    Private Property vmLK As ObservableCollection(Of ILKHireAssignmentViewModel)

    ''' <summary>
    ''' A typed view of the base-class LKViewModel, which InitLookupViewModel fills. The field
    ''' getters fall back to it only when ItemModel is Nothing, but HireType_Formatted and the name
    ''' properties in the user section always read it.
    ''' </summary>
    Public ReadOnly Property LKHireAssignmentViewModel As LKHireAssignmentViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property
#End Region

#Region "Interface Property Implementations"
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' An item without a collection has no parent record card or container and returns
            ' Nothing.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            ' The container comes from the collection, just as the record card does. A detached
            ' item that still holds its collection therefore still reports the collection's
            ' container.
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' The tab index starts at 0, and the menu toolbar is built only at run time, not in design
    ''' mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' Each new item starts on the first tab, whatever tab other items of the collection show.
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "HireAssignments" 'User definable
        If Bootstrapper.isDesignMode = False Then
            Me.DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' GetItem calls this after the new model is in place. The body is empty, so loading a record
    ''' fetches no linked data here. Hire and resource details arrive through the lookup properties
    ''' instead.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        'Load Linked Data
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' The lookup view model starts with an empty lookup model. The field getters read from it
        ' when ItemModel is Nothing.
        LKViewModel = New LKHireAssignmentViewModel With {.LKHireAssignmentModel = New LKHireAssignmentModel}
    End Sub

#Region "Lookup_Properties"
    ''' <summary>
    ''' Cache for the hire lookup that belongs to HireID. Each read of HireID_HireLK compares its ID
    ''' with HireID, and it is replaced by EnsureHireID_HireLKLoaded or by the property setter.
    ''' </summary>
    Private m_HireID_HireLK As LKHireViewModel

    Public Property HireID_HireLK As LKHireViewModel
        Get
            ' HireID is a Guid, so comparing it with Nothing tests for Guid.Empty. An empty ID
            ' never starts a load, and the getter returns whatever is cached.
            If Me.HireID <> Nothing Then 'Returns the Item linked as Type Tortenix.Models.LKHire
                ' Starts a background load when there is a hire ID but the cached lookup is
                ' missing or belongs to another hire. The getter does not wait for it. It returns
                ' the cached lookup, or Nothing, straight away, and the load raises HireID_HireLK
                ' and HireID_DisplayName when it finishes.
                If Me.m_HireID_HireLK Is Nothing OrElse Me.m_HireID_HireLK.ID <> Me.HireID Then
                    ' Task.Run moves the load off the caller's thread. The task is neither awaited
                    ' nor kept, so the getter never sees the load's result or any exception it
                    ' throws.
                    Task.Run(Async Function()
                                 Await Me.EnsureHireID_HireLKLoaded()
                             End Function)
                End If
            End If
            Return Me.m_HireID_HireLK
        End Get
        Set(value As LKHireViewModel)
            ' The value is stored before the ID test, so after HireID is brought in line, later
            ' reads of HireID_HireLK find a matching cache and queue no load.
            Me.m_HireID_HireLK = value
            ' Assigning a lookup with a different ID pushes that ID into HireID. Assigning Nothing
            ' only clears the cache and leaves HireID unchanged.
            If Me.m_HireID_HireLK IsNot Nothing AndAlso Me.HireID <> Me.m_HireID_HireLK.ID Then
                ' This runs the full HireID setter, so ItemModel must be loaded, and the model,
                ' this item and, when attached, the collection are marked modified.
                Me.HireID = Me.m_HireID_HireLK.ID
                ' The HireID setter has already raised these flags. This branch sets the
                ' collection flag when the item is attached and the item flag otherwise.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading HireID_HireLK may queue a load. Until it finishes this returns Nothing,
                ' and the load then raises HireID_DisplayName so bindings read it again.
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute points at column ApplicationDate of tblHire, not the assignment table. The
    ''' value is read-only here and comes only from the hire lookup.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDate")>
    Public ReadOnly Property HireID_ApplicationDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Every hire-linked getter starts by reading HireID_HireLK, so any of them can
                ' queue the background load while the cache is missing or holds another hire.
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    ' Nothing for a non-nullable Date is Date.MinValue.
                    ' HireID_ApplicationDate_Visible tests for that value with = Nothing.
                    Return Nothing
                Else
                    Return lookupVM.ApplicationDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("HireID_ApplicationDate", formattedValue) = False Then
                ' This value is a non-nullable Date, so it has no null test, unlike the nullable
                ' dates.
                formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_ApplicationDate)
            End If
            ' With no hire loaded, the Date.MinValue returned by the getter is formatted like any
            ' other date. HireID_ApplicationDate_Visible hides the field in Normal view in that
            ' case.
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ApplicationDate", label) = False Then
                ' The text key drops the HireID_ prefix, but the key passed to user code keeps it.
                label = EnsembleViewModel.GetTextString("ApplicationDate", "Application Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_ApplicationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Comparing a Date with = Nothing compares it with Date.MinValue. The
                        ' field is therefore hidden in Normal view when no hire lookup is loaded.
                        If Me.HireID_ApplicationDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike ApplicationDate, this hire date is nullable. A missing lookup and an unset date both
    ''' give Nothing, so no sentinel test is needed.
    ''' </summary>
    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.AcceptedDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("HireID_AcceptedDate", formattedValue) = False Then
                ' The null test makes an unset accepted date format as an empty string.
                If Me.HireID_AcceptedDate IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_AcceptedDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_AcceptedDate", label) = False Then
                label = EnsembleViewModel.GetTextString("AcceptedDate", "Accepted Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view hides the field both when no hire is loaded and when the
                        ' hire has no accepted date, because both give Nothing.
                        If Me.HireID_AcceptedDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable like AcceptedDate. Design mode still returns a date, so the designer shows this
    ''' field with sample text.
    ''' </summary>
    <VSEditor("tblHire", "CancelledDate")>
    Public ReadOnly Property HireID_CancelledDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.CancelledDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_CancelledDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("HireID_CancelledDate", formattedValue) = False Then
                If Me.HireID_CancelledDate IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_CancelledDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property HireID_CancelledDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_CancelledDate", label) = False Then
                label = EnsembleViewModel.GetTextString("CancelledDate", "Cancelled Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_CancelledDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_CancelledDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_CancelledDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid. With no hire loaded it becomes the default Guid, and its _Visible
    ''' property keeps it shown regardless.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ServiceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ServiceType", label) = False Then
                label = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A one-character code. HireID_HireType_Formatted turns it into text, while HireType_Formatted
    ''' maps the same codes read from the assignment's own lookup row.
    ''' </summary>
    <VSEditor("tblHire", "HireType", MaxLength:=1)>
    Public ReadOnly Property HireID_HireType As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design sample is one of the codes that HireID_HireType_Formatted maps, so
                ' the designer shows formatted text for it.
                Return "C"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.HireType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_HireType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("HireID_HireType", formattedValue) = False Then
                ' A Nothing code, as when no hire is loaded, is caught before the Select Case and
                ' gives an empty string.
                If Me.HireID_HireType Is Nothing Then
                    formattedValue = ""
                Else
                    ' Each known code maps to display text. Any other code, including an empty
                    ' string, shows as blank. HireType_Formatted holds the same table.
                    Select Case Me.HireID_HireType
                        Case "C"
                            formattedValue = "Centre  "
                        Case "G"
                            formattedValue = "Group"
                        Case "O"
                            formattedValue = "Organisation"
                        Case "P"
                            formattedValue = "Pupil"
                        Case "S"
                            formattedValue = "School"
                        Case "T"
                            formattedValue = "Teacher  "
                        Case "X"
                            ' For example, a hire whose code is "X" shows "Pupil via School",
                            ' while an unlisted code such as "Z" shows nothing.
                            formattedValue = "Pupil via School"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property HireID_HireType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_HireType", label) = False Then
                label = EnsembleViewModel.GetTextString("HireType", "Hire Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_HireType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_HireType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The raw code is tested, not the formatted text. Nothing and "" hide the
                        ' field in Normal view, but an unlisted non-empty code keeps it visible
                        ' with a blank formatted value.
                        If Me.HireID_HireType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A read-only copy of the hire's notes. Unlike this assignment's own Notes, it has no setter
    ''' and cannot be edited here.
    ''' </summary>
    <VSEditor("tblHire", "HireNotes", MaxLength:=255)>
    Public ReadOnly Property HireID_HireNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(HireNotes Value)"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.HireNotes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_HireNotes_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_HireNotes", label) = False Then
                label = EnsembleViewModel.GetTextString("HireNotes", "Hire Notes")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_HireNotes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_HireNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_HireNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. It is Nothing both when no hire is loaded and when the hire has no form,
    ''' and either case hides the field in Normal view.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.AdditionalInformationForm
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationForm", label) = False Then
                label = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_AdditionalInformationForm Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000. For display the raw XML goes through
    ''' HireID_AdditionalInformationXML_Formatted, and the field is hidden in Normal view when
    ''' Nothing or empty.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.AdditionalInformationXML
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("HireID_AdditionalInformationXML", formattedValue) = False Then
                ' The raw XML, which is Nothing when no hire is loaded, is passed to
                ' CoreFunctions.FormatXMLContent, and its result is shown unchanged.
                formattedValue = CoreFunctions.FormatXMLContent(Me.HireID_AdditionalInformationXML)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationXML", label) = False Then
                label = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_AdditionalInformationXML = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceGroup
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ResourceGroup", label) = False Then
                ' This label and HireID_ResourceGroupDsc_Label use different text keys but the
                ' same default, "Resource Group", so they read alike until the text store says
                ' otherwise.
                label = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Integer. A missing hire lookup yields 0 through Nothing, which is
    ''' indistinguishable from a stored zero.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return CInt(1)
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Quantity
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_Quantity", label) = False Then
                ' The key "Quantity" is shared with ResourceID_Quantity_Label, so the hire and
                ' resource quantity labels always show the same text.
                label = EnsembleViewModel.GetTextString("Quantity", "Quantity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' For an Integer, = Nothing means zero, so Normal view hides a zero
                        ' quantity as well as a missing lookup.
                        If Me.HireID_Quantity = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid from the hire lookup. A hire without a booker and a hire not yet loaded both
    ''' return Nothing, which hides the field in Normal view.
    ''' </summary>
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Booker
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_Booker", label) = False Then
                label = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_Booker Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid. Its _Visible property keeps it shown even when no hire is loaded and
    ''' the value is the default Guid.
    ''' </summary>
    <VSEditor("tblHire", "HirerID")>
    Public ReadOnly Property HireID_HirerID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.HirerID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_HirerID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_HirerID", label) = False Then
                label = EnsembleViewModel.GetTextString("HirerID", "Hirer ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_HirerID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_HirerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable. Nothing hides it in Normal view, so a hire with no pupil ID shows no field there.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property HireID_PupilID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.PupilID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_PupilID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_PupilID", label) = False Then
                label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_PupilID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_PupilID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nothing converts to False, so a missing hire lookup reads the same as a hire with the flag
    ''' off. The field is shown in every view mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblHire", "ApplyVAT")>
    Public ReadOnly Property HireID_ApplyVAT As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return CBool(False)
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ApplyVAT
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ApplyVAT_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ApplyVAT", label) = False Then
                label = EnsembleViewModel.GetTextString("ApplyVAT", "Apply VAT")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ApplyVAT_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_ApplyVAT")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property HireID_ActivityRate As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ActivityRate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ActivityRate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ActivityRate", label) = False Then
                label = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ActivityRate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_ActivityRate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A one-letter code that HireID_Status_Formatted maps to text. The design sample is one of the
    ''' mapped codes.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property HireID_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "A"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Status
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("HireID_Status", formattedValue) = False Then
                If Me.HireID_Status Is Nothing Then
                    formattedValue = ""
                Else
                    ' For example, "R" gives "Requested". Any code other than A, C, O or R gives
                    ' an empty string.
                    Select Case Me.HireID_Status
                        Case "A"
                            formattedValue = "Accepted"
                        Case "C"
                            formattedValue = "Cancelled"
                        Case "O"
                            formattedValue = "Offered"
                        Case "R"
                            formattedValue = "Requested"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property HireID_Status_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_Status", label) = False Then
                label = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Status_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The raw code decides here: Nothing and "" hide the field in Normal view,
                        ' and any other code keeps it visible.
                        If Me.HireID_Status = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tags are passed through as one string of up to 4000 characters by the attribute. Nothing
    ''' here splits or parses them.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property HireID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Tags
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Tags_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_Tags", label) = False Then
                label = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Tags_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact, so this field and the next two come from a contact reached
    ''' through the hire lookup, not from tblHire itself.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.FirstName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_FirstName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_FirstName", label) = False Then
                label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_FirstName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property HireID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.LastName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_LastName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_LastName", label) = False Then
                label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_LastName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' As with ApplyVAT, Nothing gives False when no hire is loaded, and the field stays visible in
    ''' every view mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property HireID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return CBool(False)
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.BlockAllCommunication
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_BlockAllCommunication", label) = False Then
                label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Taken from tblResourceGroup through the hire lookup. ResourceID_ResourceGroupDsc gives the
    ''' group text through the resource lookup instead.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property HireID_ResourceGroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                Dim lookupVM As LKHireViewModel = Me.HireID_HireLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceGroupDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroupDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ResourceGroupDsc", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceGroupDsc", "Resource Group")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("HireID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.HireID_ResourceGroupDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Cache for the resource lookup. Each read of ResourceID_ResourceLK compares its ID with
    ''' ResourceID, and it is replaced by EnsureResourceID_ResourceLKLoaded or by the setter.
    ''' </summary>
    Private m_ResourceID_ResourceLK As LKResourceViewModel

    Public Property ResourceID_ResourceLK As LKResourceViewModel
        Get
            ' ResourceID is a Guid, so this compares it with the default Guid. A resource ID that
            ' is not set never starts a load.
            If Me.ResourceID <> Nothing Then 'Returns the Item linked as Type Tortenix.Models.LKResource
                ' Works like HireID_HireLK. When the cached resource lookup is missing or has
                ' another ID, a background load is queued and the current cache, possibly Nothing,
                ' is returned at once.
                If Me.m_ResourceID_ResourceLK Is Nothing OrElse Me.m_ResourceID_ResourceLK.ID <> Me.ResourceID Then
                    Task.Run(Async Function()
                                 Await Me.EnsureResourceID_ResourceLKLoaded()
                             End Function)
                End If
            End If
            Return Me.m_ResourceID_ResourceLK
        End Get
        Set(value As LKResourceViewModel)
            ' Stored first, so once ResourceID is brought in line the cache already matches, and
            ' later reads queue no reload.
            Me.m_ResourceID_ResourceLK = value
            ' Assigning a lookup with a different ID pushes that ID into ResourceID. Assigning
            ' Nothing clears the cache only.
            If Me.m_ResourceID_ResourceLK IsNot Nothing AndAlso Me.ResourceID <> Me.m_ResourceID_ResourceLK.ID Then
                ' This runs the full ResourceID setter, so ItemModel must be loaded, and the model
                ' and flags are marked modified.
                Me.ResourceID = Me.m_ResourceID_ResourceLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Same pattern as HireID_DisplayName. It returns Nothing until the resource load
                ' completes and raises ResourceID_DisplayName.
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every resource-linked getter reads ResourceID_ResourceLK first, so each can queue the
    ''' resource load while its cache is missing or holds another resource.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceDsc Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceDsc", label) = False Then
                ' The default label is "Resource", not a spaced form of the key ResourceDsc.
                label = EnsembleViewModel.GetTextString("ResourceDsc", "Resource")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public ReadOnly Property ResourceID_RefID As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RefID Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.RefID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_RefID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_RefID", label) = False Then
                label = EnsembleViewModel.GetTextString("RefID", "Ref ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_RefID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_RefID = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "PurchaseDate")>
    Public ReadOnly Property ResourceID_PurchaseDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.PurchaseDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_PurchaseDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_PurchaseDate", formattedValue) = False Then
                ' This uses the same UI-culture day, abbreviated month and two-digit year pattern
                ' as the assignment's own dates. Nothing gives an empty string.
                If Me.ResourceID_PurchaseDate IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_PurchaseDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_PurchaseDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_PurchaseDate", label) = False Then
                label = EnsembleViewModel.GetTextString("PurchaseDate", "Purchase Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_PurchaseDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_PurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_PurchaseDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Model As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Model Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Model
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Model_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Model", label) = False Then
                label = EnsembleViewModel.GetTextString("Model", "Model")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Model_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Model")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Model = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Make As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Make Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Make
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Make_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Make", label) = False Then
                label = EnsembleViewModel.GetTextString("Make", "Make")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Make_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Make = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Decimal. With no resource loaded, Nothing becomes zero, and the currency text
    ''' then shows a zero amount.
    ''' </summary>
    <VSEditor("tblResource", "CurrentValue")>
    Public ReadOnly Property ResourceID_CurrentValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return CDec(1)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.CurrentValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_CurrentValue", formattedValue) = False Then
                ' "c" formats as currency using the current culture, not the UI culture used for
                ' the dates. For example, 1234.5 under en-GB gives "£1,234.50".
                formattedValue = String.Format("{0:c}", Me.ResourceID_CurrentValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_CurrentValue", label) = False Then
                label = EnsembleViewModel.GetTextString("CurrentValue", "Current Value")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_CurrentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A Decimal Nothing is zero, so Normal view hides a zero value as well as
                        ' a missing lookup.
                        If Me.ResourceID_CurrentValue = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A one-letter disposal code that ResourceID_DisposedOfReason_Formatted maps to text. The
    ''' design sample is one of the mapped codes.
    ''' </summary>
    <VSEditor("tblResource", "DisposedOfReason", MaxLength:=1)>
    Public ReadOnly Property ResourceID_DisposedOfReason As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "E"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.DisposedOfReason
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfReason_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_DisposedOfReason", formattedValue) = False Then
                If Me.ResourceID_DisposedOfReason Is Nothing Then
                    formattedValue = ""
                Else
                    ' Codes not listed give an empty string.
                    Select Case Me.ResourceID_DisposedOfReason
                        Case "E"
                            formattedValue = "Exchanged"
                        Case "L"
                            formattedValue = "Lost"
                        Case "S"
                            formattedValue = "Sold"
                        Case "T"
                            formattedValue = "Stolen"
                        Case "U"
                            ' For example, "U" gives "Held" and "T" gives "Stolen", so the code
                            ' letters do not always match the first letter of the text.
                            formattedValue = "Held"
                        Case "W"
                            formattedValue = "Written Off"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfReason_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_DisposedOfReason", label) = False Then
                label = EnsembleViewModel.GetTextString("DisposedOfReason", "Disposed Of Reason")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfReason_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_DisposedOfReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_DisposedOfReason = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "DisposedOfDate")>
    Public ReadOnly Property ResourceID_DisposedOfDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.DisposedOfDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_DisposedOfDate", formattedValue) = False Then
                If Me.ResourceID_DisposedOfDate IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_DisposedOfDate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_DisposedOfDate", label) = False Then
                label = EnsembleViewModel.GetTextString("DisposedOfDate", "Disposed Of Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_DisposedOfDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_DisposedOfDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The resource's own notes, separate from this assignment's editable Notes. Its label shares
    ''' the text key "Notes" with Notes_Label.
    ''' </summary>
    <VSEditor("tblResource", "Notes", MaxLength:=255)>
    Public ReadOnly Property ResourceID_Notes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Notes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Notes_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Notes", label) = False Then
                label = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Notes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Notes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Held as an Integer and compared with ResourceStatusEnum members in
    ''' ResourceID_ResourceStatus_Formatted. A missing resource gives 0 through Nothing.
    ''' </summary>
    <VSEditor("tblResource", "ResourceStatus")>
    Public ReadOnly Property ResourceID_ResourceStatus As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns 0, which ResourceID_ResourceStatus_Visible treats as empty
                ' in Normal view.
                Return CInt(0)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceStatus
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_ResourceStatus", formattedValue) = False Then
                ' Status values not listed here give an empty string.
                Select Case Me.ResourceID_ResourceStatus
                    Case ResourceStatusEnum.Available
                        formattedValue = "Available"
                    Case ResourceStatusEnum.InRepair
                        formattedValue = "InRepair"
                    Case ResourceStatusEnum.Disposed
                        formattedValue = "Disposed"
                    Case ResourceStatusEnum.PupilHire
                        ' For example, a status equal to ResourceStatusEnum.PupilHire shows "Pupil
                        ' Hire". These texts are fixed and do not pass through the text store.
                        formattedValue = "Pupil Hire"
                    Case ResourceStatusEnum.PupilHireThruSchool
                        formattedValue = "Pupil Hire Via School"
                    Case ResourceStatusEnum.SchoolIssue
                        formattedValue = "School Hire/Loan"
                    Case ResourceStatusEnum.CentreLoan
                        formattedValue = "Centre Loan"
                    Case ResourceStatusEnum.GroupLoan
                        formattedValue = "Group Loan"
                    Case ResourceStatusEnum.TeacherLoan
                        formattedValue = "Teacher Loan"

                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceStatus_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceStatus", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceStatus", "Resource Status")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceStatus_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An Integer Nothing is 0, so Normal view hides a status stored as 0 as
                        ' well as a missing lookup.
                        If Me.ResourceID_ResourceStatus = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "OriginalValue")>
    Public ReadOnly Property ResourceID_OriginalValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return CDec(1)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.OriginalValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_OriginalValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_OriginalValue", formattedValue) = False Then
                ' This uses the same current-culture currency format as CurrentValue. A missing
                ' resource gives zero, shown as a zero amount.
                formattedValue = String.Format("{0:c}", Me.ResourceID_OriginalValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_OriginalValue_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_OriginalValue", label) = False Then
                label = EnsembleViewModel.GetTextString("OriginalValue", "Original Value")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_OriginalValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_OriginalValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A zero original value hides the field in Normal view, just as a missing
                        ' lookup does.
                        If Me.ResourceID_OriginalValue = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Supplier", MaxLength:=100)>
    Public ReadOnly Property ResourceID_Supplier As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Supplier Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Supplier
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Supplier_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Supplier", label) = False Then
                label = EnsembleViewModel.GetTextString("Supplier", "Supplier")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Supplier_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Supplier")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Supplier = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "OrderNo", MaxLength:=100)>
    Public ReadOnly Property ResourceID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.OrderNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_OrderNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_OrderNo", label) = False Then
                label = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_OrderNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_OrderNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "SuppliersInvoiceNo", MaxLength:=20)>
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SuppliersInvoiceNo Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.SuppliersInvoiceNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_SuppliersInvoiceNo", label) = False Then
                label = EnsembleViewModel.GetTextString("SuppliersInvoiceNo", "Suppliers Invoice No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_SuppliersInvoiceNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_SuppliersInvoiceNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "ResourceFunction", MaxLength:=1)>
    Public ReadOnly Property ResourceID_ResourceFunction As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "H"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceFunction
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceFunction_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_ResourceFunction", formattedValue) = False Then
                If Me.ResourceID_ResourceFunction Is Nothing Then
                    formattedValue = ""
                Else
                    ' Only "H" and "S" have text. Other codes show as blank.
                    Select Case Me.ResourceID_ResourceFunction
                        Case "H"
                            ' For example, "H", which is also the design sample, gives "For Hire".
                            formattedValue = "For Hire"
                        Case "S"
                            formattedValue = "For Sale"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceFunction_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceFunction", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceFunction", "Resource Function")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceFunction_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceFunction")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceFunction = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "InsuranceValue")>
    Public ReadOnly Property ResourceID_InsuranceValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return CDec(1)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.InsuranceValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_InsuranceValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_InsuranceValue", formattedValue) = False Then
                ' Zero, including the value for a missing resource, is formatted as a zero
                ' currency amount. The _Visible property hides it in Normal view.
                formattedValue = String.Format("{0:c}", Me.ResourceID_InsuranceValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_InsuranceValue_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_InsuranceValue", label) = False Then
                label = EnsembleViewModel.GetTextString("InsuranceValue", "Insurance Value")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_InsuranceValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_InsuranceValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_InsuranceValue = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "InsuranceRef", MaxLength:=30)>
    Public ReadOnly Property ResourceID_InsuranceRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(InsuranceRef Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.InsuranceRef
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_InsuranceRef_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_InsuranceRef", label) = False Then
                label = EnsembleViewModel.GetTextString("InsuranceRef", "Insurance Ref")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_InsuranceRef_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_InsuranceRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_InsuranceRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Owner", MaxLength:=30)>
    Public ReadOnly Property ResourceID_Owner As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Owner Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Owner
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Owner_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Owner", label) = False Then
                label = EnsembleViewModel.GetTextString("Owner", "Owner")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Owner_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Owner = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Variation", MaxLength:=30)>
    Public ReadOnly Property ResourceID_Variation As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Variation Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Variation
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Variation_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Variation", label) = False Then
                label = EnsembleViewModel.GetTextString("Variation", "Variation")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Variation_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Variation")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Variation = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LocationSection As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LocationSection Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.LocationSection
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_LocationSection_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_LocationSection", label) = False Then
                label = EnsembleViewModel.GetTextString("LocationSection", "Location Section")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_LocationSection_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_LocationSection = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like the other resource dates, it appears in day, abbreviated month and two-digit year form
    ''' through its _Formatted property, or blank when Nothing.
    ''' </summary>
    <VSEditor("tblResource", "DateLastTested")>
    Public ReadOnly Property ResourceID_DateLastTested As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.DateLastTested
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_DateLastTested_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_DateLastTested", formattedValue) = False Then
                If Me.ResourceID_DateLastTested IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_DateLastTested)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_DateLastTested_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_DateLastTested", label) = False Then
                label = EnsembleViewModel.GetTextString("DateLastTested", "Date Last Tested")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_DateLastTested_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_DateLastTested")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_DateLastTested Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "DateLastStockTake")>
    Public ReadOnly Property ResourceID_DateLastStockTake As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.DateLastStockTake
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_DateLastStockTake_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("ResourceID_DateLastStockTake", formattedValue) = False Then
                If Me.ResourceID_DateLastStockTake IsNot Nothing Then formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_DateLastStockTake)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_DateLastStockTake_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_DateLastStockTake", label) = False Then
                label = EnsembleViewModel.GetTextString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_DateLastStockTake_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_DateLastStockTake")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_DateLastStockTake Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The resource type ID only. Its text comes separately through ResourceID_ResourceTypeDsc.
    ''' </summary>
    <VSEditor("tblResource", "ResourceType")>
    Public ReadOnly Property ResourceID_ResourceType As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceType", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceType", "Resource Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceType Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable location ID. Nothing hides the field in Normal view, both for a resource with no
    ''' location and while the resource lookup is not yet loaded.
    ''' </summary>
    <VSEditor("tblResource", "ResourceLocation")>
    Public ReadOnly Property ResourceID_ResourceLocation As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceLocation
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceLocation_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceLocation", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceLocation", "Resource Location")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceLocation_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceLocation Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Barcode", MaxLength:=20)>
    Public ReadOnly Property ResourceID_Barcode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Barcode Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Barcode
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Barcode_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Barcode", label) = False Then
                label = EnsembleViewModel.GetTextString("Barcode", "Barcode")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Barcode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Barcode")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Barcode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Accessories", MaxLength:=256)>
    Public ReadOnly Property ResourceID_Accessories As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Accessories Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Accessories
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Accessories_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Accessories", label) = False Then
                label = EnsembleViewModel.GetTextString("Accessories", "Accessories")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Accessories_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Accessories")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Accessories = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResource", "Quantity")>
    Public ReadOnly Property ResourceID_Quantity As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return CInt(1)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Quantity
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Quantity_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Quantity", label) = False Then
                label = EnsembleViewModel.GetTextString("Quantity", "Quantity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Quantity_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_Quantity = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A read-only count from the resource lookup. This view model has no setter for it and does
    ''' not change it when an assignment is saved.
    ''' </summary>
    <VSEditor("tblResource", "QuantityOut")>
    Public ReadOnly Property ResourceID_QuantityOut As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return CInt(1)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.QuantityOut
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_QuantityOut_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_QuantityOut", label) = False Then
                label = EnsembleViewModel.GetTextString("QuantityOut", "Quantity Out")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_QuantityOut_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_QuantityOut")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_QuantityOut = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A missing resource reads as False through Nothing. The field is shown in every view mode
    ''' unless user code hides it.
    ''' </summary>
    <VSEditor("tblResource", "Archive")>
    Public ReadOnly Property ResourceID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return CBool(False)
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_Archive", label) = False Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceTypeDsc Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceTypeDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceTypeDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceTypeDsc", label) = False Then
                ' The default "Resource Type" matches ResourceID_ResourceType_Label's default,
                ' although the two text keys differ.
                label = EnsembleViewModel.GetTextString("ResourceTypeDsc", "Resource Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceTypeDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceTypeDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceGroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceGroupDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceGroupDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceGroupDsc", label) = False Then
                ' Same key and default as HireID_ResourceGroupDsc_Label, so both group labels
                ' share one text-store entry.
                label = EnsembleViewModel.GetTextString("ResourceGroupDsc", "Resource Group")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceGroupDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceCategoryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceCategoryDsc Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceCategoryDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceCategoryDsc", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceCategoryDsc", "Resource Category")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceCategoryDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceID_ResourceCategoryType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceCategoryType Value)"
            Else
                Dim lookupVM As LKResourceViewModel = Me.ResourceID_ResourceLK
                If lookupVM Is Nothing Then
                    Return Nothing
                Else
                    Return lookupVM.ResourceCategoryType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ResourceID_ResourceCategoryType", label) = False Then
                label = EnsembleViewModel.GetTextString("ResourceCategoryType", "Resource Category Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceCategoryType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ResourceID_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.ResourceID_ResourceCategoryType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "DesignMode"
    ''' <summary>
    ''' Builds an attached item with an empty model for design-time data binding.
    ''' </summary>
    Public Shared ReadOnly Property HireAssignmentViewModel_DesignMode As HireAssignmentViewModel
        Get
            ' Each read builds a new collection and item. Passing True lists the item in that
            ' collection's vmList through the constructor.
            Dim newVM As New HireAssignmentViewModel(New HireAssignmentViewModelCollection, True)
            ' The model is stored through ItemModelBase, the same store that ItemModel wraps, so
            ' the design item has a non-Nothing model for the setters to write into.
            newVM.ItemModelBase = New HireAssignmentModel
            Return newVM
        End Get
    End Property

#End Region

#Region "User Properties"
    Public ReadOnly Property HireType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' With no lookup row the text is empty. A lookup row whose code is Nothing matches no
            ' case and also gives empty text.
            If Me.LKHireAssignmentViewModel Is Nothing Then
                formattedValue = ""
            Else
                ' The hire type comes from the assignment's own lookup row, not from
                ' HireID_HireLK, so no separate hire load is needed. Keep the codes in step with
                ' HireID_HireType_Formatted.
                Select Case Me.LKHireAssignmentViewModel.HireType
                    Case "C"
                        formattedValue = "Centre  "
                    Case "G"
                        formattedValue = "Group"
                    Case "O"
                        formattedValue = "Organisation"
                    Case "P"
                        formattedValue = "Pupil"
                    Case "S"
                        formattedValue = "School"
                    Case "T"
                        formattedValue = "Teacher  "
                    Case "X"
                        formattedValue = "Pupil via School"
                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property PupilHire_Label As String
        Get
            ' The user-section labels use Language.GetLanguageString and skip the UserGetLabelDsc
            ' hook that the field _Label properties ask first.
            Return Language.GetLanguageString("PupilHire_Label", "Pupil Hire")
        End Get
    End Property

    Public ReadOnly Property Provided_ColLabel As String
        Get
            ' This column label is fixed text and does not pass through Language.GetLanguageString
            ' as the _Label properties do.
            Return "Provided"
        End Get
    End Property

    Public ReadOnly Property ReturnDue_ColLabel As String
        Get
            Return "Return Due"
        End Get
    End Property
    Public ReadOnly Property Returned_ColLabel As String
        Get
            Return "Returned"
        End Get
    End Property
    Public ReadOnly Property Type_ColLabel As String
        Get
            Return "Type"
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ColLabel As String
        Get
            Return "Pupil First Name"
        End Get
    End Property
    Public ReadOnly Property PupilLastName_ColLabel As String
        Get
            Return "Pupil Last Name"
        End Get
    End Property
    Public ReadOnly Property HirerFirstName_ColLabel As String
        Get
            Return "Hirer First Name"
        End Get
    End Property
    Public ReadOnly Property HirerLastNmame_ColLabel As String
        Get
            Return "Hirer Last Name"
        End Get
    End Property

    Public ReadOnly Property PupilFirstName As String
        Get
            ' With no lookup row this returns an empty string, not Nothing, unlike the
            ' linked-record properties.
            If Me.LKHireAssignmentViewModel Is Nothing Then
                Return ""
            Else
                Return Me.LKHireAssignmentViewModel.PupilFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilLastName As String
        Get
            If Me.LKHireAssignmentViewModel Is Nothing Then
                Return ""
            Else
                Return Me.LKHireAssignmentViewModel.PupilLastName
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName As String
        Get
            If Me.LKHireAssignmentViewModel Is Nothing Then
                Return ""
            Else
                ' Unlike HireID_FirstName, this reads the assignment's own lookup row, so it needs
                ' no background hire load.
                Return Me.LKHireAssignmentViewModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName As String
        Get
            If Me.LKHireAssignmentViewModel Is Nothing Then
                Return ""
            Else
                ' ContactName is taken as one value from the lookup row. No first and last names
                ' are joined here.
                Return Me.LKHireAssignmentViewModel.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property Pupil_Label As String
        Get
            Return Language.GetLanguageString("Pupil_Label", "Pupil")
        End Get
    End Property

    Public ReadOnly Property InitialDiscount_Label As String
        Get
            Return Language.GetLanguageString("InitialDiscount_Label", "Initial Discount")
        End Get
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Return Language.GetLanguageString("Remission_Label", "Remission")
        End Get
    End Property

#End Region

#Region "Server Methods"
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is set first because the other overload loads by Me.ID.
        Me.ID = ID
        ' Awaiting the other overload passes its reply back unchanged, including the not-found and
        ' no-reload replies.
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before UpdateRequired is asked, so it changes even when no reload
        ' follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports that no reload is needed, this returns a new reply without
        ' calling the data service.
        If Not Me.UpdateRequired() Then Return New ServerReplyContext

        ' Lookups are loaded here only for a standalone item with no parent collection.
        If Me.ParentCollection Is Nothing Then
            ' LoadLookups in this class sets LookupsLoaded itself and returns True, so this
            ' assignment leaves the flag True.
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        ' BeforeGetItem runs after the lookups and before the server call, and it runs even when
        ' the reply later fails.
        Me.BeforeGetItem()
        Dim proxy As New HireAssignmentProxy
        ' A fresh proxy is made on each call. The record is requested by Me.ID, so ID must be set
        ' first, as the other overload does.
        Dim reply As ServerModelReplyContext(Of HireAssignmentModel) = Await proxy.GetHireAssignmentAsync(Me.ID, False)
        If reply.Success Then
            ' A successful reply without a model is turned into a failure with a not-found
            ' message. The current model is kept.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                ' For example, a server reply with no model for the requested ID yields Success
                ' False and the message "HireAssignment with ID" followed by that ID and "not
                ' found".
                reply.ErrorContext = New ErrorContext(String.Format("HireAssignment with ID {0} not found", Me.ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ' The model is set before LoadLinkedTables and AfterGetItem so both work on the new
            ' record. On a failed reply the previous model stays in place.
            Me.ItemModel = reply.Model
            Me.LoadLinkedTables()
            ' AfterGetItem runs with the new model in place but before the refresh and before
            ' Modified is cleared, so an item Modified flag that it raises through the field
            ' setters is reset afterwards.
            Me.AfterGetItem()
            ' An empty property name refreshes every binding at once.
            Me.RaisePropertyChanged("")
            ' Modified is cleared last, after the hooks and the refresh, so the loaded record
            ' starts out unmodified.
            Me.Modified = False
        End If
        ' A failed reply from the proxy passes through here and leaves the previous model, the
        ' bindings and the Modified state untouched.
        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage stops at the first failed reply and returns it, so later stages, including
        ' the server update, do not run.
        Dim reply As ServerReplyContext = Me.OKToSave()
        ' OKToSave is a synchronous check, and a failure returns before any hook or server call.
        If Not reply.Success Then Return reply

        reply = Await Me.BeforeUpdateUserCode()
        If Not reply.Success Then Return reply

        Dim proxy As New HireAssignmentProxy
        ' The model is sent as it is held. The field setters have already written every edit into
        ' ItemModel, so nothing is copied across here.
        reply = Await proxy.UpdateHireAssignmentAsync(Me.ItemModel, False)
        ' A failed server update leaves Modified set, so the record still counts as changed, and
        ' AfterUpdateUserCode does not run.
        If Not reply.Success Then Return reply

        reply = Await Me.AfterUpdateUserCode()
        If Not reply.Success Then Return reply

        ' Modified is cleared only after the server update and the after-update hook have both
        ' succeeded.
        Me.Modified = False
        ' The sync push runs after the flag is cleared, and its outcome is not part of the reply
        ' returned.
        Await Me.UpdateLKData(proxy)
        ' The reply returned is the one from AfterUpdateUserCode, not the server update's own
        ' reply.
        Return reply
    End Function

    ''' <summary>
    ''' ItemModel must be set, because both tests call methods on it before anything else. Save
    ''' passes in the proxy it has just used for the update.
    ''' </summary>
    Public Async Function UpdateLKData(HireAssignmentProxy As HireAssignmentProxy) As Task
        ' An added or modified record is sent to sync in full, and a deleted one is removed by its
        ' HireAssignment key. Otherwise nothing is sent. The added-or-modified test is made first.
        If Me.ItemModel.WasAddedOrModified() Then
            ' The values come through the view-model getters, which read ItemModel when it is set.
            Dim syncModel As New syncHireAssignmentModel With {
                .HireAssignment = Me.HireAssignment,
                .HireID = Me.HireID,
                .ResourceID = Me.ResourceID,
                .DateProvided = Me.DateProvided,
                .DateReturned = Me.DateReturned,
                .DateReturnDue = Me.DateReturnDue,
                .Notes = Me.Notes
            }
            ' The sync call is awaited, but its reply is not examined here, so a failed sync push
            ' does not change what the caller sees.
            Await HireAssignmentProxy.UpdateHireAssignmentToSyncAsync(True, syncModel, False)
        ElseIf Me.ItemModel.WasDeleted() Then
            ' A delete sends only the key, read through the HireAssignment getter, which returns
            ' ItemModel.HireAssignment because the model is loaded.
            Await HireAssignmentProxy.DeleteHireAssignmentToSyncAsync(True, Me.HireAssignment, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This item has no lookups to fetch, so it reports them as loaded at once.
        Me.LookupsLoaded = True
        ' Task.FromResult gives an already completed task, so the Await returns True at once
        ' without yielding.
        Return Await Task.FromResult(True)
    End Function

    Public Async Function EnsureHireID_HireLKLoaded() As Task
        ' The test is repeated here because the getter can queue this call several times before
        ' the first load completes. No fetch is made when the cached lookup already matches
        ' HireID.
        If Me.m_HireID_HireLK Is Nothing OrElse Me.m_HireID_HireLK.ID <> Me.HireID Then
            ' HireProxy fetches one lookup record by hire ID. A new proxy is created for each
            ' load.
            Dim proxy As New HireProxy
            ' HireID is read when the task runs, not when it was queued, so a load queued for an
            ' earlier ID fetches the current hire.
            Dim reply As ServerLKModelReplyContext(Of LKHireModel) = Await proxy.HireLookupItemAsync(Me.HireID, False)
            ' On failure the error is shown and the cached lookup stays as it was, so the next
            ' read of HireID_HireLK queues another load.
            If Not reply.Success Then
                DisplayErrorMessage("Lookup Hire", reply.ErrorContext, Nothing)
            Else
                ' The cache is replaced before the notifications are raised, so handlers that read
                ' HireID_HireLK or HireID_DisplayName see the new record.
                Me.m_HireID_HireLK = New LKHireViewModel With {.LKHireModel = reply.Model}
                Me.RaisePropertyChanged("HireID_HireLK")
                Me.RaisePropertyChanged("HireID_DisplayName")
                ' LookupPopulated is told the property name after both notifications, as the last
                ' step of a successful load.
                Me.LookupPopulated("HireID_HireLK")
            End If
        End If
    End Function

    Public Async Function EnsureResourceID_ResourceLKLoaded() As Task
        ' The test is repeated because every read of ResourceID_ResourceLK can queue this call. No
        ' fetch is made once the cache matches ResourceID.
        If Me.m_ResourceID_ResourceLK Is Nothing OrElse Me.m_ResourceID_ResourceLK.ID <> Me.ResourceID Then
            ' ResourceID is read when the task runs, so the fetch follows the current resource
            ' rather than the one that queued the load.
            Dim proxy As New ResourceProxy
            Dim reply As ServerLKModelReplyContext(Of LKResourceModel) = Await proxy.ResourceLookupItemAsync(Me.ResourceID, False)
            ' On failure the error is shown and the cache is left unchanged, so a later read of
            ' ResourceID_ResourceLK tries again.
            If Not reply.Success Then
                DisplayErrorMessage("Lookup Resource", reply.ErrorContext, Nothing)
            Else
                ' The cache is replaced before the notifications, so bound readers of
                ' ResourceID_ResourceLK and ResourceID_DisplayName get the new record.
                Me.m_ResourceID_ResourceLK = New LKResourceViewModel With {.LKResourceModel = reply.Model}
                Me.RaisePropertyChanged("ResourceID_ResourceLK")
                Me.RaisePropertyChanged("ResourceID_DisplayName")
                ' LookupPopulated receives the property name as the last step of a successful
                ' resource load, in the same order as the hire load.
                Me.LookupPopulated("ResourceID_ResourceLK")
            End If
        End If
    End Function
#End Region
End Class
