#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports System.Threading


#End Region

''' <summary>
''' This class is the representation in the VIEWMODEL (ViewModelBase) of the MODEL ZendevioMemberRequest_SelectByOwnerModel.
''' <para>
''' This MANUALLY CODED ViewModel derives from ListItemBaseViewModel and is used to wrap the models properties.
''' </para>
''' <para>
''' The code in this ViewModel is divided into four classes.
''' </para>
''' <list type="number">
''' <item>List of ZendevioMemberRequest_SelectByOwnerViewModel properties that reference a single model property.</item>
''' <item>Methods that are purely to do with the data held by the view model.</item>
''' <item>Methods that are purely to do with the view.</item>
''' <item>Methods to return other ViewModels and Models.</item>
''' </list>
''' </summary>
Partial Public Class ZendevioMemberRequest_SelectByOwnerViewModel
    Inherits ListItemBaseViewModel 'This is standard accross all ViewModels and therefore cannot be modified

#Region "ViewModel properties which map directly to a ItemModel property."

    ''' <summary>
    ''' This property maps directly to the ItemModel.
    ''' </summary>
    ''' <value>ZendevioMemberRequest_SelectByOwnerModel</value>
    ''' <returns>ZendevioMemberRequest_SelectByOwnerModel</returns>
    ''' <remarks>Auto-generated property.</remarks>
    Public Shadows Property ItemModel() As Zendevio.Models.ZendevioMemberRequest_SelectByOwnerModel
        Get
            ' ItemModelBase must hold a ZendevioMemberRequest_SelectByOwnerModel or Nothing.
            ' Any other model type fails this conversion with an InvalidCastException on first
            ' read.
            Return MyBase.ItemModelBase
        End Get
        Set(value As Zendevio.Models.ZendevioMemberRequest_SelectByOwnerModel)
            ' Writing through the base property keeps ItemModel and ItemModelBase the same
            ' object. Nothing is marked modified by replacing the model.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) GroupName Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 100</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter GroupName.
    ''' </remarks>
    <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)>
    Public Property GroupName() As String
        Get
            ' No model is loaded in the designer, so placeholder text is returned for layout.
            ' At run time, Nothing is returned when ItemModel is not set.
            If Bootstrapper.IsDesignMode Then
                Return "(GroupName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)

            Dim eOldValue As String

            ' A Nothing value is ignored entirely. The model keeps its value, no notification
            ' is raised and no change is recorded. An empty string passes this check and is
            ' stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The previous value is captured before ChangePropertyValue runs, so
                    ' PropertyModified receives the value the model had before this
                    ' assignment.
                    eOldValue = ItemModel.GroupName
                    If ChangePropertyValue(ItemModel.GroupName, value, "GroupName") Then RaisePropertyChanged("GroupName")
                    ' This runs whether or not ChangePropertyValue reported a change.
                    ' Assigning the current value again still marks the model, this row and an
                    ' attached parent list as modified, and still records a change.
                    ItemModel.MarkAsModified()

                    ' Only an attached row flags its list. A detached row, made with Attach
                    ' False or in design mode, changes only itself, and ParentCollection is
                    ' not read.
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("GroupName", eOldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "GroupName"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property GroupName_Label() As String
        Get
            Dim eControlLabel As String = ""
            ' A True result from UserGetLabelDsc keeps the caption that user code wrote into
            ' eControlLabel. Otherwise the caption comes from ZendevioLanguage, keyed by the
            ' property name, with the English caption passed alongside.
            If UserGetLabelDsc("GroupName", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("GroupName", "Group Name")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the current view mode and the property value.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property GroupName_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("GroupName")

            ' The user code result decides first. Hide and Show are final in every view mode;
            ' only ShowIfNotBlank looks at the value.
            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' Blank values are hidden only in DisplayView. In add, edit and search
                    ' modes the field stays visible even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                        ' In VB string comparison Nothing equals an empty string, so both a
                        ' missing model and an empty name hide the field here.
                        If GroupName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "GroupName" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter GroupName.</remarks>
    Public ReadOnly Property GroupName_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("GroupName")
            ' A Nothing and an empty user tooltip both compare equal to an empty string, so
            ' either one falls back to the default text.
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter GroupName"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) ProcessedByZendevioID Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 1 - Allows Nulls</item>
    ''' <item>DBMaxLength: 16</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter ProcessedByZendevioID.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "ProcessedByZendevioID")>
    Public Property ProcessedByZendevioID() As System.Guid?
        Get
            ' The designer receives a fixed placeholder Guid. The setter still needs a model
            ' and does nothing without one.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return If(ItemModel.ProcessedByZendevioID.HasValue, ItemModel.ProcessedByZendevioID, Nothing)
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid?)

            Dim eOldValue As System.Guid?

            ' With no model, the assignment is dropped silently: no notification and no change
            ' record. Unlike the string setters, Nothing is accepted here and clears the
            ' value.
            If ItemModel IsNot Nothing Then
                eOldValue = ItemModel.ProcessedByZendevioID
                If ChangePropertyValue(ItemModel.ProcessedByZendevioID, value, "ProcessedByZendevioID") Then
                    RaisePropertyChanged("ProcessedByZendevioID")
                    ' ProcessedByZendevioID_Visible reads this value under ShowIfNotBlank, so
                    ' bindings on it must be told to re-read when the value changes.
                    RaisePropertyChanged("ProcessedByZendevioID_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ProcessedByZendevioID", eOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "ProcessedByZendevioID"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ProcessedByZendevioID_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("ProcessedByZendevioID", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("ProcessedByZendevioID", "Processed By Zendevio ID")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This property should be used in the Views to show and hide the user data for the property ProcessedByZendevioID.
    ''' <para>Setting the value, whether True or False, clears the ProcessedByZendevioID property.</para>
    ''' </summary>
    Public Property ProcessedByZendevioID_IsChecked() As Boolean
        Get
            ' Reports only whether an ID is present; with no model loaded this is False.
            Return Me.ProcessedByZendevioID.HasValue
        End Get
        Set(value As Boolean)
            ' The old flag is read before the value is touched, so PropertyModified records
            ' the state the view showed. The value is cleared through the
            ' ProcessedByZendevioID setter, which flags the model, this row and an attached
            ' parent list and raises ProcessedByZendevioID and ProcessedByZendevioID_Visible
            ' when the value actually changes.
            Dim eOldValue As Boolean = Me.ProcessedByZendevioID.HasValue
            If value = False Then
                Me.ProcessedByZendevioID = Nothing
            Else
                Me.ProcessedByZendevioID = Nothing
            End If
            ' The IsChecked and Visible notifications are raised on every assignment, even
            ' when the value did not change.
            RaisePropertyChanged("ProcessedByZendevioID_IsChecked")
            RaisePropertyChanged("ProcessedByZendevioID_Visible")
            PropertyModified("ProcessedByZendevioID_IsChecked", eOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the current view mode and the property value.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property ProcessedByZendevioID_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("ProcessedByZendevioID")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                        ' A null ID hides the field only in DisplayView; in every other mode
                        ' it stays visible.
                        If Me.ProcessedByZendevioID.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "ProcessedByZendevioID" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter ProcessedByZendevioID.</remarks>
    Public ReadOnly Property ProcessedByZendevioID_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("ProcessedByZendevioID")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter ProcessedByZendevioID"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property returns the formatted value for the model property "ProcessedDate"
    ''' <para>
    ''' The formatted value can be customised by using the <see cref="UserOverride_GetFormattedValue(PropertyName As String, ByRef ReturnValue As String)" /> method.
    ''' </para>
    ''' <para>
    ''' The default return value is the property value formatted as "{0:dd-MMM-yy}".
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Formatted() As String
        Get
            Dim eFormattedValue As String = ""
            ' When UserGetFormattedValue returns True, the text it wrote into eFormattedValue
            ' is used as is, even when ProcessedDate is empty.
            If UserGetFormattedValue("ProcessedDate", eFormattedValue) = False Then
                ' A missing date leaves the result as an empty string.
                If ProcessedDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year, joined by hyphens. The month name comes from the current
                    ' UI culture, so the same date gives different text in different
                    ' languages.
                    eFormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
                End If
            End If
            Return eFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) ProcessedDate Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 1 - Allows Nulls</item>
    ''' <item>DBMaxLength: 0</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter ProcessedDate.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "ProcessedDate")>
    Public Property ProcessedDate() As System.Nullable(Of System.DateTime)
        Get
            ' The designer receives a fixed placeholder date so the formatted and visible
            ' properties have a value to work with.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return If(ItemModel.ProcessedDate.HasValue, ItemModel.ProcessedDate, Nothing)
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))

            Dim eOldValue As System.Nullable(Of System.DateTime)

            ' With no model, the assignment is dropped silently. Nothing is accepted and
            ' clears the date.
            If ItemModel IsNot Nothing Then
                eOldValue = ItemModel.ProcessedDate
                If ChangePropertyValue(ItemModel.ProcessedDate, value, "ProcessedDate") Then
                    RaisePropertyChanged("ProcessedDate")
                    ' The formatted text and the visibility are both derived from
                    ' ProcessedDate, so each needs its own notification for bound controls to
                    ' refresh.
                    RaisePropertyChanged("ProcessedDate_Formatted")
                    RaisePropertyChanged("ProcessedDate_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ProcessedDate", eOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "ProcessedDate"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("ProcessedDate", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("ProcessedDate", "Processed Date")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This property should be used in the Views to show and hide the user data for the property ProcessedDate.
    ''' <para>When setting the value to True, the ProcessedDate property will be initialised with the current date. When the value is set to false data, will be stripped from the property.</para>
    ''' </summary>
    Public Property ProcessedDate_IsChecked() As Boolean
        Get
            ' Reports only whether a date is present; with no model loaded this is False.
            Return Me.ProcessedDate.HasValue
        End Get
        Set(value As Boolean)
            ' The old flag is read before the date changes. Setting True stores today's local
            ' date with the time part at midnight (Date.Now.Date), and setting False clears
            ' it. Both go through the ProcessedDate setter, so change tracking and the
            ' Formatted and Visible notifications happen there. This setter then adds its own
            ' IsChecked notification and change record.
            Dim eOldValue As Boolean = Me.ProcessedDate.HasValue
            If value = False Then
                Me.ProcessedDate = Nothing
            Else
                ' Checking the box again while a date is already set replaces that date with
                ' today's date.
                Me.ProcessedDate = Date.Now.Date
            End If
            RaisePropertyChanged("ProcessedDate_IsChecked")
            RaisePropertyChanged("ProcessedDate_Visible")
            PropertyModified("ProcessedDate_IsChecked", eOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the current view mode and the property value.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("ProcessedDate")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                        ' A missing date hides the field only in DisplayView; in every other
                        ' mode it stays visible.
                        If Me.ProcessedDate.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "ProcessedDate" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter ProcessedDate.</remarks>
    Public ReadOnly Property ProcessedDate_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("ProcessedDate")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter ProcessedDate"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property returns the formatted value for the model property "RequestDateTime"
    ''' <para>
    ''' The formatted value can be customised by using the <see cref="UserOverride_GetFormattedValue(PropertyName As String, ByRef ReturnValue As String)" /> method.
    ''' </para>
    ''' <para>
    ''' The default return value is the property value formatted as "{0:dd-MMM-yy}".
    ''' </para>
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Formatted() As String
        Get
            Dim eFormattedValue As String = ""
            If UserGetFormattedValue("RequestDateTime", eFormattedValue) = False Then
                ' RequestDateTime is not nullable, so with no model this formats
                ' DateTime.MinValue rather than returning an empty string.
                ' ProcessedDate_Formatted returns an empty string for a missing date.
                eFormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDateTime)
            End If
            Return eFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) RequestDateTime Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 0</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter RequestDateTime.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "RequestDateTime")>
    Public Property RequestDateTime() As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestDateTime
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.DateTime)

            Dim eOldValue As System.DateTime

            If ItemModel IsNot Nothing Then
                eOldValue = ItemModel.RequestDateTime
                If ChangePropertyValue(ItemModel.RequestDateTime, value, "RequestDateTime") Then
                    RaisePropertyChanged("RequestDateTime")
                    ' RequestDateTime_Formatted is derived from this value and needs its own
                    ' notification.
                    RaisePropertyChanged("RequestDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("RequestDateTime", eOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "RequestDateTime"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("RequestDateTime", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the current view mode and the property value.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("RequestDateTime")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                        ' For a non-nullable DateTime, Nothing means the default value
                        ' DateTime.MinValue. The getter also returns that value when no model
                        ' is loaded, so a missing model counts as blank here.
                        If RequestDateTime = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "RequestDateTime" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter RequestDateTime.</remarks>
    Public ReadOnly Property RequestDateTime_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("RequestDateTime")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter RequestDateTime"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) RequestStatus Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 1</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter RequestStatus.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "RequestStatus", MaxLength:=1)>
    Public Property RequestStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RequestStatus Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestStatus
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)

            Dim eOldValue As String

            ' A Nothing value is ignored entirely and nothing is flagged. An empty string is
            ' stored. Any length limit on the status is not checked here.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    eOldValue = ItemModel.RequestStatus
                    If ChangePropertyValue(ItemModel.RequestStatus, value, "RequestStatus") Then RaisePropertyChanged("RequestStatus")
                    ItemModel.MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("RequestStatus", eOldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "RequestStatus"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property RequestStatus_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("RequestStatus", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("RequestStatus", "Request Status")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the current view mode and the property value.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property RequestStatus_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("RequestStatus")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                        ' Nothing and an empty status both compare equal to an empty string,
                        ' so either hides the field in DisplayView.
                        If RequestStatus = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "RequestStatus" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter RequestStatus.</remarks>
    Public ReadOnly Property RequestStatus_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("RequestStatus")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter RequestStatus"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) ZendevioGroup Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 16</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter ZendevioGroup.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "ZendevioGroup")>
    Public Property ZendevioGroup() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioGroup
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)

            Dim eOldValue As System.Guid

            ' With no model, the assignment is dropped silently and no change is recorded.
            If ItemModel IsNot Nothing Then
                eOldValue = ItemModel.ZendevioGroup
                If ChangePropertyValue(ItemModel.ZendevioGroup, value, "ZendevioGroup") Then
                    RaisePropertyChanged("ZendevioGroup")
                End If
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ZendevioGroup", eOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "ZendevioGroup"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("ZendevioGroup", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the property is always shown.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("ZendevioGroup")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' All the mode branches are empty, so under ShowIfNotBlank this property
                    ' is shown in every view mode; a Guid value is never treated as blank
                    ' here.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddView
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                        Case TortenixCoreEnums.ViewModeEnum.SearchCriteria
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "ZendevioGroup" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter ZendevioGroup.</remarks>
    Public ReadOnly Property ZendevioGroup_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("ZendevioGroup")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter ZendevioGroup"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) ZendevioID Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 16</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter ZendevioID.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "ZendevioID")>
    Public Property ZendevioID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)

            Dim eOldValue As System.Guid

            If ItemModel IsNot Nothing Then
                eOldValue = ItemModel.ZendevioID
                If ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
                    RaisePropertyChanged("ZendevioID")
                End If
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ZendevioID", eOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "ZendevioID"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ZendevioID_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("ZendevioID", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the property is always shown.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("ZendevioID")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' All the mode branches are empty, so under ShowIfNotBlank this ID is
                    ' shown in every view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddView
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                        Case TortenixCoreEnums.ViewModeEnum.SearchCriteria
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "ZendevioID" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter ZendevioID.</remarks>
    Public ReadOnly Property ZendevioID_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("ZendevioID")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter ZendevioID"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) ZendevioMemberRequest Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 16</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter ZendevioMemberRequest.
    ''' </remarks>
    <VSEditor("tblZendevioMemberRequest", "ZendevioMemberRequest")>
    Public Property ZendevioMemberRequest() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioMemberRequest
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)

            Dim eOldValue As System.Guid

            If ItemModel IsNot Nothing Then
                eOldValue = ItemModel.ZendevioMemberRequest
                If ChangePropertyValue(ItemModel.ZendevioMemberRequest, value, "ZendevioMemberRequest") Then
                    RaisePropertyChanged("ZendevioMemberRequest")
                End If
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ZendevioMemberRequest", eOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "ZendevioMemberRequest"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ZendevioMemberRequest_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("ZendevioMemberRequest", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("ZendevioMemberRequest", "Zendevio Member Request")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the property is always shown.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property ZendevioMemberRequest_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("ZendevioMemberRequest")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' All the mode branches are empty, so under ShowIfNotBlank this ID is
                    ' shown in every view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddView
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                        Case TortenixCoreEnums.ViewModeEnum.EditView
                        Case TortenixCoreEnums.ViewModeEnum.SearchCriteria
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "ZendevioMemberRequest" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter ZendevioMemberRequest.</remarks>
    Public ReadOnly Property ZendevioMemberRequest_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("ZendevioMemberRequest")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter ZendevioMemberRequest"
            End If

            Return eToolTipTxt
        End Get
    End Property

    ''' <summary>
    ''' This property links to the Models (ZendevioMemberRequest_SelectByOwnerModel) ZendevioName Property.
    ''' <para>The following attributes were found on the model property.</para>
    ''' <list type="bullet">
    ''' <item>DBNullable: 0 - Mandatory</item>
    ''' <item>DBMaxLength: 50</item>
    ''' <item>DBMaxDecPlaces: 0</item>
    ''' </list>
    ''' </summary>
    ''' <remarks>
    ''' Default ToolTip = Enter ZendevioName.
    ''' </remarks>
    <VSEditor("tblZendevioContact", "ZendevioName", MaxLength:=50)>
    Public Property ZendevioName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)

            Dim eOldValue As String

            ' A Nothing value is ignored entirely and nothing is flagged. An empty string is
            ' stored and then hides the name under ShowIfNotBlank in DisplayView.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    eOldValue = ItemModel.ZendevioName
                    If ChangePropertyValue(ItemModel.ZendevioName, value, "ZendevioName") Then
                        RaisePropertyChanged("ZendevioName")
                        ' ZendevioName_Visible depends on the name under ShowIfNotBlank, so it
                        ' is re-raised together with the value.
                        RaisePropertyChanged("ZendevioName_Visible")
                    End If
                    ItemModel.MarkAsModified()

                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("ZendevioName", eOldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property returns the label/caption for the model property "ZendevioName"
    ''' <para>
    ''' The captions can be customised by using the <see cref="UserOverride_GetLabelDsc" /> method.
    ''' </para>
    ''' </summary>
    Public ReadOnly Property ZendevioName_Label() As String
        Get
            Dim eControlLabel As String = ""
            If UserGetLabelDsc("ZendevioName", eControlLabel) = False Then
                eControlLabel = ZendevioLanguage.GetLanguageString("ZendevioName", "Zendevio Name")
            End If
            Return eControlLabel
        End Get
    End Property

    ''' <summary>
    ''' This Property returns a Boolean value that is determined by a number of Checks run in the User Code and the currently set View Mode.
    ''' <para>
    ''' The following checks are made to determine if the View should display the property.
    ''' </para>
    ''' <list type="number">
    ''' <item>The UserCodeCheckVisibility result: Hide, Show or ShowIfNotBlank.</item>
    ''' <item>For ShowIfNotBlank, the current view mode and the property value.</item>
    ''' </list>
    ''' </summary>
    Public ReadOnly Property ZendevioName_Visible() As Boolean
        Get
            Dim eShowAttribute As TortenixCoreEnums.CheckVisibilityEnum

            eShowAttribute = UserCodeCheckVisibility("ZendevioName")

            Select Case eShowAttribute
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                        If ZendevioName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property returns the tooltip for the model property "ZendevioName" which can then be bound to the tooltip property of the view control.
    ''' <para>In order to override the default Tooltip, you must use the <see cref="UserOverride_UserDefinedToolTip" /> method.</para>
    ''' </summary>
    ''' <remarks>Default ToolTip = Enter ZendevioName.</remarks>
    Public ReadOnly Property ZendevioName_ToolTip() As String
        Get
            Dim eToolTipTxt As String

            eToolTipTxt = UserDefinedToolTip("ZendevioName")
            If eToolTipTxt = "" Then
                eToolTipTxt = "Enter ZendevioName"
            End If

            Return eToolTipTxt
        End Get
    End Property

#End Region 'Properties which are autoCode generated.

#Region " Manual / User Code "

#Region "Constructors"

    Public Sub New(ParentCollection As ZendevioMemberRequest_SelectByOwnerViewModelCollection, Attach As Boolean)

        ' In the designer no parent is set and the row is never attached, so ParentCollection
        ' stays Nothing. Every parent lookup and every setter must tolerate that; the setters
        ' do so by testing Attached first.
        If Bootstrapper.IsDesignMode = False Then
            ' The parent is assigned before attaching because ParentCollection reads
            ' ParentListCollection. Adding to VmList before this line would use a Nothing
            ' parent.
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Each construction with Attach True adds one more entry to the parent's VmList.
            ' Building two view models for the same data gives two rows.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set for every instance, including design-mode ones.
        MyBase.ItemTypeDsc = "ZendevioMemberRequest_SelectByOwners"

        ' This runs last, so the parent, the attachment and ItemTypeDsc are already in place
        ' when it runs. No model has been assigned yet.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Each read builds a new view model, a new collection and an empty model, and nothing is
    ''' cached. Outside design mode, the new row is attached to its own new collection.
    ''' </summary>
    Public ReadOnly Shared Property ZendevioMemberRequest_SelectByOwnerViewModel_DesignMode() As ZendevioMemberRequest_SelectByOwnerViewModel
        Get
            Dim eViewModel As ZendevioMemberRequest_SelectByOwnerViewModel
            Dim eModel As Zendevio.Models.ZendevioMemberRequest_SelectByOwnerModel

            eViewModel = New ZendevioMemberRequest_SelectByOwnerViewModel(New ZendevioMemberRequest_SelectByOwnerViewModelCollection, True)
            eModel = New Zendevio.Models.ZendevioMemberRequest_SelectByOwnerModel
            ' The model is assigned after construction, so InitialiseViewModel ran with no
            ' model loaded. The empty model makes the property getters return the model's
            ' defaults instead of Nothing.
            eViewModel.ItemModelBase = eModel

            Return eViewModel
        End Get
    End Property

#End Region 'Constructors

#Region " Parent Objects"

    ''' <summary>
    ''' This is a typed view of the base ParentListCollection. It is Nothing for design-mode
    ''' rows.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As ZendevioMemberRequest_SelectByOwnerViewModelCollection
        Get
            Return MyBase.ParentListCollection
        End Get
    End Property

    Public Shadows ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' A row with no parent, such as a design-mode row, returns Nothing here instead of
            ' failing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public Shadows ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' A row with no parent returns Nothing here instead of failing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region 'Parent Objects

#End Region 'Manual / User Code

End Class
