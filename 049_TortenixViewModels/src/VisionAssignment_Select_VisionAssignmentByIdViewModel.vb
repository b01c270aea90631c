Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

''' <summary>
''' View model for one row of the VisionAssignment_Select_VisionAssignmentById result. Each column
''' has a value property plus _Label, _Visible and _ToolTip companions. Nullable columns add an
''' _IsChecked switch, and date columns add _Formatted text. Every write through a setter marks
''' the model, this item and, when attached, the parent collection as modified, and logs the old
''' value.
''' </summary>
Public Class VisionAssignment_Select_VisionAssignmentByIdViewModel
  Inherits ListItemBaseViewModel

#Region " Constructor & Initialisation "

#Region " Parent Property "

  ''' <summary>
  ''' Set only by the constructor and only outside design mode. Every setter writes its Modified
  ''' flag when Attached, so it must not be Nothing for an attached item.
  ''' </summary>
  Public Property ParentCollection As VisionAssignment_Select_VisionAssignmentByIdViewModelCollection

#End Region

  ''' <summary>
  ''' Standard constructor - for a child view model where there is a parent ViewModelCollection to which
  ''' this viewmodel will be attached (if Attach = true)
  ''' </summary>
  ''' <param name="ParentCollection"></param>
  ''' <param name="Attach"></param>
  Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByIdViewModelCollection, Attach As Boolean)

    ' In design mode the parent is never stored and nothing is attached. ParentCollection then
    ' stays Nothing, and ParentRecordCardViewModel and ParentContainerViewModel return Nothing.
    If Not Bootstrapper.isDesignMode Then
      Me.ParentCollection = ParentCollection
      Attached = Attach
      ' Setters raise ParentCollection.Modified only when Attached is True. Attached must
      ' therefore agree with whether this item was added to the parent's vmList.
      If Attach Then Me.ParentCollection.vmList.Add(Me)
    End If

    ' Runs in both design and live mode; only the menu step inside it depends on the mode.
    ViewModelInitialisation()

  End Sub

#Region " ItemModel "

  ''' <summary>
  ''' The model is kept in the base class's ItemModelBase, so base-class code and this typed
  ''' property see the same object. Every setter below reads ItemModel without a null check, so a
  ''' model must be assigned before any property is written.
  ''' </summary>
  Public Shadows Property ItemModel As VisionAssignment_Select_VisionAssignmentByIdModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As VisionAssignment_Select_VisionAssignmentByIdModel)
      ' Written through the base slot so that base-class save and change tracking work on this
      ' same model.
      MyBase.ItemModelBase = value
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Sets up state common to every instance: the first tab and the type description. Menus and
  ''' toolbars are built only in live mode.
  ''' </summary>
  Private Sub ViewModelInitialisation()

    'Set the default tab index
    SelectedTabIndex = 0
    ' The item type description that the base class records for this view model.
    ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByIds"

    'If not initialising a design view then redefine the menus and toolbars
    If Not Bootstrapper.isDesignMode Then
      ' Skipped in design mode, so a designer preview never builds menus or toolbars.
      DefineMenuToolBar()
    End If

  End Sub

  ''' <summary>
  ''' Sample instance for the designer: a fresh, empty model on a collection created on the spot.
  ''' Outside design mode the constructor attaches it only to that throwaway list.
  ''' </summary>
  Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByIdViewModel_DesignMode As VisionAssignment_Select_VisionAssignmentByIdViewModel
    Get
      Dim NewVisionAssignment_Select_VisionAssignmentByIdViewModel = New VisionAssignment_Select_VisionAssignmentByIdViewModel(New VisionAssignment_Select_VisionAssignmentByIdViewModelCollection, True)
      Dim NewVisionAssignment_Select_VisionAssignmentByIdModel As New VisionAssignment_Select_VisionAssignmentByIdModel
      NewVisionAssignment_Select_VisionAssignmentByIdViewModel.ItemModel = NewVisionAssignment_Select_VisionAssignmentByIdModel
      Return NewVisionAssignment_Select_VisionAssignmentByIdViewModel
    End Get
  End Property

#End Region

  <VSEditor("tblVisionAssignment", "VisionAssignment")> Public Property VisionAssignment As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionAssignment
        Else
          ' Guid is a value type, so Nothing becomes its default value here rather than a null.
          ' A missing model cannot be told apart from an unset id.
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Guid)

      'Store the changed property's value before the property is updated           
      Dim OldValue As System.Guid = ItemModel.VisionAssignment
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.VisionAssignment, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("VisionAssignment")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' This runs even when ChangePropertyValue reports no change. Assigning the same value
      ' again still marks the model, the parent collection and this item as modified, and still
      ' adds a change-log entry with the old value.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("VisionAssignment", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VisionAssignment_Label As String
    Get

      Dim res = ""
      ' A label supplied by UserGetLabelDsc through res takes precedence. Otherwise the language
      ' table is asked for key VisionAssignment, with Vision Assignment as the fallback text.
      If UserGetLabelDsc("VisionAssignment", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("VisionAssignment", "Vision Assignment")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property VisionAssignment_Visible As Boolean
    Get

      ' Hidden and Visible are fixed overrides that apply in every view mode. Only FormDefined
      ' looks at the view mode.
      Select Case UserCodeCheckVisibility("VisionAssignment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          ' Both branches show the field. An id has no empty text to test, so browse view does
          ' not hide it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            Return True


          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      ' Reached only for a CheckVisibilityEnum value not handled above, and such a value hides
      ' the field. Edit view is covered by the FormDefined branch, which always shows.
      Return False

    End Get
  End Property

  Public ReadOnly Property VisionAssignment_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("VisionAssignment")
      ' UserDefinedToolTip yields "" when there is no override, and a Nothing result also
      ' compares equal to "". Both get the Enter default.
      If ToolTip = "" Then
        ToolTip = "Enter VisionAssignment"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The period id is stored in tblVisionAssignment. Its text is exposed separately as
  ''' VisionPeriodDsc.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "VisionPeriod")> Public Property VisionPeriod As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionPeriod
        Else
          ' Without a model this yields the Guid default, not a null.
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Guid)

      'Store the changed property's value before the property is updated           
      Dim OldValue As System.Guid = ItemModel.VisionPeriod
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.VisionPeriod, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("VisionPeriod")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Like every setter here, this flags and logs even if the period id did not change.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("VisionPeriod", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VisionPeriod_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("VisionPeriod", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("VisionPeriod", "Vision Period")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property VisionPeriod_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VisionPeriod")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          ' An id field is always shown in both browse and edit view.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            Return True


          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property VisionPeriod_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("VisionPeriod")
      If ToolTip = "" Then
        ToolTip = "Enter VisionPeriod"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The workflow id is stored in tblVisionAssignment. Its text comes from tblVisionWorkflow as
  ''' VisionWorkflowDsc.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "VisionWorkflow")> Public Property VisionWorkflow As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionWorkflow
        Else
          ' Without a model this yields the Guid default, not a null.
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Guid)

      'Store the changed property's value before the property is updated           
      Dim OldValue As System.Guid = ItemModel.VisionWorkflow
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.VisionWorkflow, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("VisionWorkflow")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Flagged and logged even for an unchanged workflow id.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("VisionWorkflow", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflow_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("VisionWorkflow", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("VisionWorkflow", "Vision Workflow")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property VisionWorkflow_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VisionWorkflow")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            Return True


          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property VisionWorkflow_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("VisionWorkflow")
      If ToolTip = "" Then
        ToolTip = "Enter VisionWorkflow"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' This text field is limited to 358 characters by its editor attribute.
  ''' </summary>
  <VSEditor("", "VisionPeriodDsc", MaxLength:=358)> Public Property VisionPeriodDsc As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VisionPeriodDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionPeriodDsc
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' A Nothing value is dropped here with no flag, notification or log entry. To clear the
      ' description, a caller must assign an empty string.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.VisionPeriodDsc
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.VisionPeriodDsc, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("VisionPeriodDsc")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        ' Reached only for a non-Nothing value; an equal string still flags and logs.
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("VisionPeriodDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VisionPeriodDsc_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("VisionPeriodDsc", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("VisionPeriodDsc", "Vision Period")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VisionPeriodDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' In Visual Basic a Nothing string compares equal to "". Browse view therefore hides
            ' this field both when the value is missing and when it is empty.
            If VisionPeriodDsc = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property VisionPeriodDsc_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("VisionPeriodDsc")
      If ToolTip = "" Then
        ToolTip = "Enter VisionPeriodDsc"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The editor attribute names tblVisionWorkflow as the source and caps the text at 100
  ''' characters.
  ''' </summary>
  <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)> Public Property VisionWorkflowDsc As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VisionWorkflowDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionWorkflowDsc
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' A Nothing value is ignored without any flag or log entry; assign "" to clear the text.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.VisionWorkflowDsc
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.VisionWorkflowDsc, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("VisionWorkflowDsc")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("VisionWorkflowDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowDsc_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("VisionWorkflowDsc", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty workflow text is hidden in browse view, because a Nothing
            ' string equals "" in Visual Basic.
            If VisionWorkflowDsc = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("VisionWorkflowDsc")
      If ToolTip = "" Then
        ToolTip = "Enter VisionWorkflowDsc"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The teacher id is a non-nullable Guid, so it has no _IsChecked switch. The name parts are
  ''' separate properties.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "TeacherID")> Public Property TeacherID As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.TeacherID
        Else
          ' Without a model this yields the Guid default, not a null.
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Guid)

      'Store the changed property's value before the property is updated           
      Dim OldValue As System.Guid = ItemModel.TeacherID
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.TeacherID, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("TeacherID")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Flagged and logged even for an unchanged teacher id.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("TeacherID", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property TeacherID_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("TeacherID", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("TeacherID", "Teacher ID")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property TeacherID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            Return True


          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property TeacherID_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("TeacherID")
      If ToolTip = "" Then
        ToolTip = "Enter TeacherID"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' A nullable id: Nothing means no partner. Browse view hides the field while it is Nothing.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "Partner")> Public Property Partner As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.Partner Is Nothing Then
            Return Nothing
          Else
            ' Unwraps and rewraps the model's value, so a stored partner id is returned as it
            ' is.
            Return ItemModel.Partner.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.Guid))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.Partner
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.Partner, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("Partner")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Flagged and logged even when the partner id is unchanged, including when Nothing is
      ' assigned over Nothing.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("Partner", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Partner_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("Partner", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("Partner", "Partner")
      End If
      Return res

    End Get
  End Property

  Public Property Partner_IsChecked As Boolean

    Get
      ' Checked means a partner id is present.
      Return Me.Partner IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = Partner IsNot Nothing

      If value = False Then
        Me.Partner = Nothing
      Else
        Me.Partner = Nothing
      End If

      RaisePropertyChanged("Partner_IsChecked")
      RaisePropertyChanged("Partner_Visible")

      MyBase.PropertyModified("Partner_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property Partner_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Partner")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' In browse view the partner is shown only when set; edit view always shows it.
            If Partner Is Nothing Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property Partner_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("Partner")
      If ToolTip = "" Then
        ToolTip = "Enter Partner"
      End If
      Return ToolTip
    End Get
  End Property


  Public ReadOnly Property PartnerRequested_Formatted As String
    Get
      Dim res As String = ""
      If UserGetFormattedValue("PartnerRequested", res) = False Then
        If Me.PartnerRequested IsNot Nothing Then
          ' A format supplied by UserGetFormattedValue takes precedence. Otherwise the pattern
          ' gives a two-digit day, the month abbreviation of the current UI culture and a
          ' two-digit year. A null date leaves the empty string.
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PartnerRequested)
        End If
      End If
      Return res
    End Get
  End Property
  ''' <summary>
  ''' Nullable date: Nothing means not requested. The _IsChecked switch sets and clears it.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "PartnerRequested")> Public Property PartnerRequested As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.PartnerRequested Is Nothing Then
            Return Nothing
          Else
            ' Unwraps the stored date. A design-mode sample is returned above so the designer
            ' has a value to show.
            Return ItemModel.PartnerRequested.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.DateTime))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.PartnerRequested
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.PartnerRequested, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("PartnerRequested")
        ' The formatted text is derived from this value and is refreshed only when
        ' ChangePropertyValue reports an actual change.
        RaisePropertyChanged("PartnerRequested_Formatted")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("PartnerRequested", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PartnerRequested_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("PartnerRequested", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("PartnerRequested", "Partner Requested")
      End If
      Return res

    End Get
  End Property

  Public Property PartnerRequested_IsChecked As Boolean

    Get
      ' Checked means a request date is stored.
      Return Me.PartnerRequested IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = PartnerRequested IsNot Nothing

      If value = False Then
        Me.PartnerRequested = Nothing
      Else
        ' Checking the box stamps today's local date with the time part cut off. The write goes
        ' through the PartnerRequested setter, so the date change is itself notified, flagged
        ' and logged. The box's own change is logged again below under
        ' PartnerRequested_IsChecked.
        Me.PartnerRequested = DateTime.Now.Date
      End If

      RaisePropertyChanged("PartnerRequested_IsChecked")
      ' In browse view this date is shown only when it is not null, so its visibility binding is
      ' refreshed together with the box.
      RaisePropertyChanged("PartnerRequested_Visible")

      MyBase.PropertyModified("PartnerRequested_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property PartnerRequested_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("PartnerRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' While the request date is null, browse view hides it.
            If PartnerRequested Is Nothing Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property PartnerRequested_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("PartnerRequested")
      If ToolTip = "" Then
        ToolTip = "Enter PartnerRequested"
      End If
      Return ToolTip
    End Get
  End Property


  Public ReadOnly Property PartnerResponseDate_Formatted As String
    Get
      Dim res As String = ""
      If UserGetFormattedValue("PartnerResponseDate", res) = False Then
        If Me.PartnerResponseDate IsNot Nothing Then
          ' A format supplied by UserGetFormattedValue takes precedence; otherwise the same
          ' dd-MMM-yy pattern in the current UI culture is used. A null response date gives an
          ' empty string.
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PartnerResponseDate)
        End If
      End If
      Return res
    End Get
  End Property
  ''' <summary>
  ''' Nullable date: Nothing means no response date yet.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "PartnerResponseDate")> Public Property PartnerResponseDate As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.PartnerResponseDate Is Nothing Then
            Return Nothing
          Else
            Return ItemModel.PartnerResponseDate.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.DateTime))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.PartnerResponseDate
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.PartnerResponseDate, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("PartnerResponseDate")
        ' This keeps the bound formatted text in step whenever the stored date really changes.
        RaisePropertyChanged("PartnerResponseDate_Formatted")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("PartnerResponseDate", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PartnerResponseDate_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("PartnerResponseDate", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("PartnerResponseDate", "Partner Response Date")
      End If
      Return res

    End Get
  End Property

  Public Property PartnerResponseDate_IsChecked As Boolean

    Get
      ' Checked means a response date is stored.
      Return Me.PartnerResponseDate IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = PartnerResponseDate IsNot Nothing

      If value = False Then
        Me.PartnerResponseDate = Nothing
      Else
        ' Checking stamps today's local date without a time; unchecking clears it. Both go
        ' through the PartnerResponseDate setter, so the usual flags and log entry follow.
        Me.PartnerResponseDate = DateTime.Now.Date
      End If

      RaisePropertyChanged("PartnerResponseDate_IsChecked")
      ' Browse-view visibility of this date depends on it being non-null, so the visibility
      ' binding is refreshed with the box.
      RaisePropertyChanged("PartnerResponseDate_Visible")

      MyBase.PropertyModified("PartnerResponseDate_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property PartnerResponseDate_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("PartnerResponseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' While the response date is null, browse view hides it.
            If PartnerResponseDate Is Nothing Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property PartnerResponseDate_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("PartnerResponseDate")
      If ToolTip = "" Then
        ToolTip = "Enter PartnerResponseDate"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' A nullable Byte: Nothing means no partner response is recorded. The design sample returns 1.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "PartnerResponse")> Public Property PartnerResponse As System.Nullable(Of System.Byte)
    Get
      If Bootstrapper.isDesignMode Then
        Return CByte(1)
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.PartnerResponse Is Nothing Then
            Return Nothing
          Else
            ' Unwraps the stored Byte. Nothing passes through as Nothing.
            Return ItemModel.PartnerResponse.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.Byte))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.PartnerResponse
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.PartnerResponse, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("PartnerResponse")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Flagged and logged even when the response value is unchanged.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("PartnerResponse", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PartnerResponse_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("PartnerResponse", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("PartnerResponse", "Partner Response")
      End If
      Return res

    End Get
  End Property

  Public Property PartnerResponse_IsChecked As Boolean

    Get
      ' Checked means a partner response value is stored.
      Return Me.PartnerResponse IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = PartnerResponse IsNot Nothing

      If value = False Then
        ' Unchecking clears the response through its setter, which flags and logs the change.
        Me.PartnerResponse = Nothing
      Else
      End If

      RaisePropertyChanged("PartnerResponse_IsChecked")
      RaisePropertyChanged("PartnerResponse_Visible")

      MyBase.PropertyModified("PartnerResponse_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property PartnerResponse_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("PartnerResponse")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then


            ' Shown in browse view even when no response is stored, unlike the response dates,
            ' which hide while null.
            Return True


          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property PartnerResponse_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("PartnerResponse")
      If ToolTip = "" Then
        ToolTip = "Enter PartnerResponse"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The note is capped at 255 characters by the editor attribute. Nothing assignments are
  ''' ignored by the setter.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)> Public Property PartnerResponseNote As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PartnerResponseNote Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.PartnerResponseNote
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' A Nothing value is dropped with no flag or log entry; assign "" to clear the note.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.PartnerResponseNote
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.PartnerResponseNote, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("PartnerResponseNote")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("PartnerResponseNote", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PartnerResponseNote_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("PartnerResponseNote", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("PartnerResponseNote", "Partner Response Note")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property PartnerResponseNote_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("PartnerResponseNote")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty note is hidden in browse view.
            If PartnerResponseNote = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property PartnerResponseNote_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("PartnerResponseNote")
      If ToolTip = "" Then
        ToolTip = "Enter PartnerResponseNote"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' A nullable id: Nothing means no moderator. Browse view hides the field while it is Nothing.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "Moderator")> Public Property Moderator As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.Moderator Is Nothing Then
            Return Nothing
          Else
            Return ItemModel.Moderator.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.Guid))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.Moderator
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.Moderator, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("Moderator")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Flagged and logged even when the moderator id is unchanged.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("Moderator", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Moderator_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("Moderator", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("Moderator", "Moderator")
      End If
      Return res

    End Get
  End Property

  Public Property Moderator_IsChecked As Boolean

    Get
      ' Checked means a moderator id is present.
      Return Me.Moderator IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = Moderator IsNot Nothing

      If value = False Then
        Me.Moderator = Nothing
      Else
        Me.Moderator = Nothing
      End If

      RaisePropertyChanged("Moderator_IsChecked")
      RaisePropertyChanged("Moderator_Visible")

      MyBase.PropertyModified("Moderator_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property Moderator_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Moderator")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            If Moderator Is Nothing Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property Moderator_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("Moderator")
      If ToolTip = "" Then
        ToolTip = "Enter Moderator"
      End If
      Return ToolTip
    End Get
  End Property


  Public ReadOnly Property ModeratorRequested_Formatted As String
    Get
      Dim res As String = ""
      If UserGetFormattedValue("ModeratorRequested", res) = False Then
        If Me.ModeratorRequested IsNot Nothing Then
          ' A user-defined format wins; otherwise dd-MMM-yy in the current UI culture. Nothing
          ' yields "".
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ModeratorRequested)
        End If
      End If
      Return res
    End Get
  End Property
  ''' <summary>
  ''' Nullable date: Nothing means the moderator has not been requested.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "ModeratorRequested")> Public Property ModeratorRequested As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ModeratorRequested Is Nothing Then
            Return Nothing
          Else
            Return ItemModel.ModeratorRequested.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.DateTime))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.ModeratorRequested
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.ModeratorRequested, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("ModeratorRequested")
        ' The formatted text follows the stored date and is refreshed only on a real change.
        RaisePropertyChanged("ModeratorRequested_Formatted")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("ModeratorRequested", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ModeratorRequested_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("ModeratorRequested", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("ModeratorRequested", "Moderator Requested")
      End If
      Return res

    End Get
  End Property

  Public Property ModeratorRequested_IsChecked As Boolean

    Get
      ' Checked means a moderator request date is stored.
      Return Me.ModeratorRequested IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = ModeratorRequested IsNot Nothing

      If value = False Then
        Me.ModeratorRequested = Nothing
      Else
        ' Checking stamps today's local date, with the time cut off, through the
        ' ModeratorRequested setter. Unchecking clears it.
        Me.ModeratorRequested = DateTime.Now.Date
      End If

      RaisePropertyChanged("ModeratorRequested_IsChecked")
      ' The visibility binding is refreshed because browse view hides this date while it is
      ' null.
      RaisePropertyChanged("ModeratorRequested_Visible")

      MyBase.PropertyModified("ModeratorRequested_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property ModeratorRequested_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ModeratorRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            If ModeratorRequested Is Nothing Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property ModeratorRequested_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("ModeratorRequested")
      If ToolTip = "" Then
        ToolTip = "Enter ModeratorRequested"
      End If
      Return ToolTip
    End Get
  End Property


  Public ReadOnly Property ModeratorResponseDate_Formatted As String
    Get
      Dim res As String = ""
      If UserGetFormattedValue("ModeratorResponseDate", res) = False Then
        If Me.ModeratorResponseDate IsNot Nothing Then
          ' A user-defined format wins; otherwise dd-MMM-yy in the current UI culture. A null
          ' date gives "".
          res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ModeratorResponseDate)
        End If
      End If
      Return res
    End Get
  End Property
  ''' <summary>
  ''' Nullable date: Nothing means no moderator response date yet.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "ModeratorResponseDate")> Public Property ModeratorResponseDate As System.Nullable(Of System.DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ModeratorResponseDate Is Nothing Then
            Return Nothing
          Else
            Return ItemModel.ModeratorResponseDate.Value
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Nullable(Of System.DateTime))

      'Store the changed property's value before the property is updated           
      Dim OldValue = ItemModel.ModeratorResponseDate
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.ModeratorResponseDate, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("ModeratorResponseDate")
        ' The formatted text follows the stored date and is refreshed only on a real change.
        RaisePropertyChanged("ModeratorResponseDate_Formatted")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("ModeratorResponseDate", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ModeratorResponseDate_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("ModeratorResponseDate", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
      End If
      Return res

    End Get
  End Property

  Public Property ModeratorResponseDate_IsChecked As Boolean

    Get
      ' Checked means a moderator response date is stored.
      Return Me.ModeratorResponseDate IsNot Nothing
    End Get
    Set(value As Boolean)

      'Store the changed property's value before the property is updated           
      Dim OldValue As Boolean = ModeratorResponseDate IsNot Nothing

      If value = False Then
        Me.ModeratorResponseDate = Nothing
      Else
        ' Checking stamps today's local date through the ModeratorResponseDate setter, which
        ' flags and logs it. Unchecking clears it.
        Me.ModeratorResponseDate = DateTime.Now.Date
      End If

      RaisePropertyChanged("ModeratorResponseDate_IsChecked")
      ' The visibility binding is refreshed because browse view hides the date while it is null.
      RaisePropertyChanged("ModeratorResponseDate_Visible")

      MyBase.PropertyModified("ModeratorResponseDate_IsChecked", OldValue, True)

    End Set

  End Property

  Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ModeratorResponseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            If ModeratorResponseDate Is Nothing Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property ModeratorResponseDate_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("ModeratorResponseDate")
      If ToolTip = "" Then
        ToolTip = "Enter ModeratorResponseDate"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' Non-nullable, unlike PartnerResponse, so there is no _IsChecked switch, and browse view
  ''' always shows it.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "ModeratorResponse")> Public Property ModeratorResponse As System.Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return CByte(1)
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.ModeratorResponse
        Else
          ' Byte is a value type, so without a model this returns 0 rather than a null, unlike
          ' the nullable PartnerResponse.
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.Byte)

      'Store the changed property's value before the property is updated           
      Dim OldValue As System.Byte = ItemModel.ModeratorResponse
      'Assign the new value to the property
      If ChangePropertyValue(ItemModel.ModeratorResponse, value) Then
        'And, if it has changed, notify the view framework that the value has changed
        RaisePropertyChanged("ModeratorResponse")
      End If

      'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
      ItemModel.MarkAsModified()
      'and flag that the object has been modified to notify the user of changes before it can be saved.
      If Attached Then Me.ParentCollection.Modified = True
      ' Flagged and logged even when the moderator response is unchanged.
      MyBase.Modified = True
      'Store the value of the modified property
      Me.PropertyModified("ModeratorResponse", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property ModeratorResponse_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("ModeratorResponse", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("ModeratorResponse", "Moderator Response")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property ModeratorResponse_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ModeratorResponse")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then


            ' Shown in browse view whatever its value, since a Byte cannot be empty.
            Return True


          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property ModeratorResponse_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("ModeratorResponse")
      If ToolTip = "" Then
        ToolTip = "Enter ModeratorResponse"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The note is capped at 255 characters by the editor attribute.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)> Public Property ModeratorResponseNote As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ModeratorResponseNote Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.ModeratorResponseNote
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' A Nothing value is dropped with no flag or log entry; assign "" to clear the note.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.ModeratorResponseNote
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.ModeratorResponseNote, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("ModeratorResponseNote")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("ModeratorResponseNote", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ModeratorResponseNote_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("ModeratorResponseNote", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ModeratorResponseNote")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty moderator note is hidden in browse view.
            If ModeratorResponseNote = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property ModeratorResponseNote_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("ModeratorResponseNote")
      If ToolTip = "" Then
        ToolTip = "Enter ModeratorResponseNote"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The editor attribute names tblContact as the source, with a 30-character cap. The design
  ''' sample shows a placeholder name.
  ''' </summary>
  <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)> Public Property ModeratorFirstName As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.ModeratorFirstName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' Nothing is ignored; an equal string still flags and logs.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.ModeratorFirstName
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.ModeratorFirstName, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("ModeratorFirstName")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("ModeratorFirstName", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ModeratorFirstName_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("ModeratorFirstName", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("ModeratorFirstName", "Moderator First Name")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property ModeratorFirstName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ModeratorFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty first name is hidden in browse view.
            If ModeratorFirstName = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property ModeratorFirstName_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("FirstName")
      ' The tooltip is read under the shared key FirstName, not ModeratorFirstName. One override
      ' therefore applies to the moderator, partner and teacher first-name fields alike.
      If ToolTip = "" Then
        ToolTip = "Enter FirstName"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' Comes from tblContact with a 30-character cap.
  ''' </summary>
  <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)> Public Property ModeratorLastName As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.ModeratorLastName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' Nothing is ignored without a flag; assign "" to clear the name.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.ModeratorLastName
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.ModeratorLastName, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("ModeratorLastName")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("ModeratorLastName", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ModeratorLastName_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("ModeratorLastName", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("ModeratorLastName", "Moderator Last Name")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property ModeratorLastName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ModeratorLastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty last name is hidden in browse view.
            If ModeratorLastName = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property ModeratorLastName_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("LastName")
      ' The tooltip is read under the shared key LastName. The same override text is used for
      ' the moderator, partner and teacher last-name fields.
      If ToolTip = "" Then
        ToolTip = "Enter LastName"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' Comes from tblContact with a 30-character cap.
  ''' </summary>
  <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)> Public Property PartnerFirstName As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.PartnerFirstName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' Nothing is ignored without a flag; assign "" to clear the name.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.PartnerFirstName
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.PartnerFirstName, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("PartnerFirstName")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("PartnerFirstName", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PartnerFirstName_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("PartnerFirstName", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("PartnerFirstName", "Partner First Name")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property PartnerFirstName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("PartnerFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty partner first name is hidden in browse view.
            If PartnerFirstName = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property PartnerFirstName_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("FirstName")
      ' This uses the same shared FirstName tooltip key as the moderator and teacher first
      ' names.
      If ToolTip = "" Then
        ToolTip = "Enter FirstName"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The property and its keys are spelled PartnerLastname, with a lower-case n. Label,
  ''' visibility and change-log lookups use that spelling.
  ''' </summary>
  <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)> Public Property PartnerLastname As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.PartnerLastname
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' Nothing is ignored without a flag; assign "" to clear the name.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.PartnerLastname
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.PartnerLastname, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("PartnerLastname")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("PartnerLastname", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PartnerLastname_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("PartnerLastname", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("PartnerLastname", "Partner Lastname")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property PartnerLastname_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("PartnerLastname")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty partner last name is hidden in browse view.
            If PartnerLastname = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property PartnerLastname_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("LastName")
      ' This uses the same shared LastName tooltip key as the moderator and teacher last names.
      If ToolTip = "" Then
        ToolTip = "Enter LastName"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' Comes from tblContact with a 30-character cap.
  ''' </summary>
  <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)> Public Property TeacherFirstName As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.TeacherFirstName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' Nothing is ignored without a flag; assign "" to clear the name.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.TeacherFirstName
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.TeacherFirstName, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("TeacherFirstName")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("TeacherFirstName", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherFirstName_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("TeacherFirstName", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("TeacherFirstName", "Teacher First Name")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TeacherFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty teacher first name is hidden in browse view.
            If TeacherFirstName = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("FirstName")
      ' This uses the same shared FirstName tooltip key as the moderator and partner first
      ' names.
      If ToolTip = "" Then
        ToolTip = "Enter FirstName"
      End If
      Return ToolTip
    End Get
  End Property


  ''' <summary>
  ''' The property and its keys are spelled TeacherLastname, with a lower-case n. Label,
  ''' visibility and change-log lookups use that spelling.
  ''' </summary>
  <VSEditor("tblContact", "TeacherLastname", MaxLength:=30)> Public Property TeacherLastname As System.String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.TeacherLastname
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As System.String)
      ' Nothing is ignored without a flag; assign "" to clear the name.
      If value IsNot Nothing Then
        'Store the changed property's value before the property is updated           
        Dim OldValue As System.String = ItemModel.TeacherLastname
        'Assign the new value to the property
        If ChangePropertyValue(ItemModel.TeacherLastname, value) Then
          'And, if it has changed, notify the view framework that the value has changed
          RaisePropertyChanged("TeacherLastname")
        End If

        'Flag the model as having been modified - the ItemModel == the Model property in CommonViewModel
        ItemModel.MarkAsModified()
        'and flag that the object has been modified to notify the user of changes before it can be saved.
        If Attached Then Me.ParentCollection.Modified = True
        MyBase.Modified = True
        'Store the value of the modified property
        Me.PropertyModified("TeacherLastname", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherLastname_Label As String
    Get

      Dim res = ""
      If UserGetLabelDsc("TeacherLastname", res) = False Then
        ' and give the label its default value
        res = Language.GetLanguageString("TeacherLastname", "Teacher Lastname")
      End If
      Return res

    End Get
  End Property

  Public ReadOnly Property TeacherLastname_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("TeacherLastname")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.FormDefined

          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then

            ' A Nothing or empty teacher last name is hidden in browse view.
            If TeacherLastname = "" Then
              Return False
            Else
              Return True
            End If

          Else
            ' Always show in Edit mode
            Return True
          End If

      End Select
      Return False

    End Get
  End Property

  Public ReadOnly Property TeacherLastname_ToolTip As String
    Get

      ' Return a tooltip (UserDefinedToolTip = Value from database ' if a developer changed the tooltip in the user table
      '                                        if not, it returns ""
      ' Give the attribute a default tooltip value of Enter <label value here> <unit value here>
      Dim ToolTip As String = Me.UserDefinedToolTip("LastName")
      ' This uses the same shared LastName tooltip key as the moderator and partner last names.
      If ToolTip = "" Then
        ToolTip = "Enter LastName"
      End If
      Return ToolTip
    End Get
  End Property


#Region " Form Appearance "
  Public ReadOnly Property FormWidth As Integer
    Get

      ' Any positive user-defined width wins; zero or less falls back to 800. UserGetFormWidth
      ' is called twice, once to test and once to return.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800

    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get

      ' Any positive user-defined height wins; zero or less falls back to 300.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300

    End Get
  End Property
#End Region


  ''' <summary>
  ''' Get the Parent Record Card ViewModel of this Control ViewModel; 
  ''' by default, return the Record Card of the Collection's Parent
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get

      ' ParentCollection is Nothing in design mode or when the constructor received Nothing, and
      ' then there is no record card to return.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Dim Rcvm = ParentCollection.ParentRecordCardViewModel
        Return Rcvm
      End If

    End Get
  End Property

  ''' <summary>
  ''' Return the ContainerView Model that holds this ViewModel 
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get

      ' Without a parent collection there is no container, so Nothing is returned instead of
      ' failing on the dereference.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Dim Cvm = ParentCollection.ParentContainerViewModel
        Return Cvm
      End If
    End Get
  End Property

End Class
