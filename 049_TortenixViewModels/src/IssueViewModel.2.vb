Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models



Partial Public Class IssueViewModel

    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Builds one issue row. When Attach is True the item joins the parent's vmList at once, and
    ''' every field setter later flags ParentCollection as modified, so ParentCollection must not be
    ''' Nothing in that case. With Attach False it may be Nothing, and the parent-based properties
    ''' then return Nothing.
    ''' </summary>
    Sub New(ByVal ParentCollection As IssueViewModelCollection, ByVal Attach As Boolean)

        'Inherited NEW processing
        MyBase.New()
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach

        If Attach Then
            'Add reference to list
            Me.ParentCollection.vmList.Add(Me)
        End If

        ViewModelInitialisation()

    End Sub

    Private Sub ViewModelInitialisation()

        'Initialise Labels, Lookup and Code Table arrays. Start with tab page #0

        'Set base properties
        Me.SelectedTabIndex = 0 ' Default Tab View
        Me.ItemTypeDsc = "Issues"

        'Initialise Menu Bar and Toolbar collections
        If Bootstrapper.isDesignMode = False Then
            ' Menu and toolbar are built only at run time. In the designer the item has none.
            Call DefineMenuToolBar()
        End If

    End Sub


#Region "Linked tables"

    Protected Overrides Sub LoadLinkedTables()

    End Sub

#End Region

#Region "Lookup values"

    ''' <summary>
    ''' Each item gets its own lookup view model with a new LKIssueModel. The field getters read
    ''' from it only when ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Create and assign LookupViewModel
        Me.LKViewModel = New LKIssueViewModel With {.LKIssueModel = New LKIssueModel()}
    End Sub

#End Region

#Region "Public Fields"

    ''' <summary>
    ''' When the item belongs to a collection, the collection's list is returned, so all its items
    ''' share one severity lookup. The private field is read only for an item without a parent. The
    ''' setter always writes the private field.
    ''' </summary>
    Public Property IssueSeverityLK As List(Of LKIssueSeverityViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.IssueSeverityLK
            End If
            Return m_IssueSeverityLK
        End Get
        Set(value As List(Of LKIssueSeverityViewModel))
            If Me.ChangePropertyValue(m_IssueSeverityLK, value, "") Then
                Me.RaisePropertyChanged(NameOf(IssueSeverityLK))
                Me.RaisePropertyChanged(NameOf(IssueSeverity))
            End If
        End Set
    End Property

#End Region


#Region "Parent Container/Collection/RecordCard"

    ''' <summary>
    ''' Nothing for an item created without a collection. Otherwise the collection supplies the
    ''' record card, and this item keeps no reference of its own.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing for an item created without a collection. Otherwise the collection supplies the
    ''' container.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region "Fields From Current Model"


#Region "Field/Property - IssueStatus"

    ''' <summary>
    ''' Under VisibleWhenSet the field is hidden only in view mode, and only when IssueStatus is an
    ''' empty string. In every other mode it stays visible so a value can be entered. Any
    ''' unrecognised check result hides it.
    ''' </summary>
    Public ReadOnly Property IssueStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueStatus))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        If Me.IssueStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueStatus_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(IssueStatus))

            ' Unlike the other fields, the fallback here is fixed descriptive text rather than
            ' "Enter " plus the name.
            If tTip = "" Then tTip = "Current Status of the Issue"

            Return tTip
        End Get
    End Property

#End Region

#Region "Structure - tblIssue"

#Region "Field/Property - IssueSeverity"

    ''' <summary>
    ''' The getter checks in this order: designer placeholder, then the loaded ItemModel, then the
    ''' lookup view model, then Nothing. For a non-nullable Guid, Nothing gives the default Guid
    ''' rather than a null. The setter reads ItemModel without a check and never falls back to the
    ''' lookup view model, so it must only be assigned once a model is loaded.
    ''' </summary>
    <VSEditor("tblIssue", NameOf(IssueSeverity))>
    Public Property IssueSeverity As Guid
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.IssueSeverity
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid)(NameOf(IssueSeverity))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.IssueSeverity
            ' currentValue was read above, before this call, so PropertyModified below receives
            ' the value from before the assignment. Swapping the two would record the new value as
            ' the old one.
            If Me.ChangePropertyValue(Me.ItemModel.IssueSeverity, value, NameOf(IssueSeverity)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(IssueSeverity))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            ' Reached whether or not ChangePropertyValue reported a change. Every assignment,
            ' including one with the same value, marks the row, the collection (when attached) and
            ' this item as modified, and is recorded with its prior value.
            Me.PropertyModified(NameOf(IssueSeverity), currentValue, True)

        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to fill tDsc. Only when it returns False is the text
    ''' looked up by property name, with the English default as fallback, e.g. "Issue Severity".
    ''' </summary>
    Public ReadOnly Property IssueSeverity_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(IssueSeverity), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(IssueSeverity), "Issue Severity")
            End If

            Return tDsc
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_Visible As Boolean
        Get
            ' IssueSeverity is a non-nullable Guid with no unset state, so VisibleWhenSet shows it
            ' in every mode, the same as Visible.
            Select Case UserCodeCheckVisibility(NameOf(IssueSeverity))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(IssueSeverity))

            ' The fallback uses the raw property name, not the label text, e.g. "Enter
            ' IssueSeverity".
            If tTip = "" Then tTip = "Enter " & NameOf(IssueSeverity)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - IssueClassification"

    ''' <summary>
    ''' Nullable: Nothing means no classification is assigned, and IssueClassification_IsChecked
    ''' reads that as unchecked. The designer placeholder has a value, so the checkbox shows as
    ''' checked at design time.
    ''' </summary>
    <VSEditor("tblIssue", NameOf(IssueClassification))>
    Public Property IssueClassification As Guid?
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.IssueClassification.HasValue Then
                    Return Me.ItemModel.IssueClassification
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid?)(NameOf(IssueClassification))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.IssueClassification
            If Me.ChangePropertyValue(Me.ItemModel.IssueClassification, value, NameOf(IssueClassification)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(IssueClassification))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(IssueClassification), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property IssueClassification_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(IssueClassification), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(IssueClassification), "Issue Classification")
            End If

            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' There is no stored flag: the checkbox state is derived from IssueClassification.HasValue.
    ''' Unchecking clears the value through the IssueClassification setter, so the usual modified
    ''' flags and change record run. Checking picks the first available classification. When none
    ''' exist, only a message is shown and the value stays Nothing, so the getter still reads False.
    ''' </summary>
    Public Property IssueClassification_IsChecked As Boolean
        Get
            Return Me.IssueClassification.HasValue
        End Get
        Set(value As Boolean)

            ' Read before any change so the recorded change holds the old checked state, not the
            ' new one.
            Dim currentValue As Boolean = Me.IssueClassification.HasValue

            If value = False Then
                'Make sure assigned Issue Classification is removed from Model 
                Me.IssueClassification = Nothing
            Else
                If Me.AvailableIssueClassificationLK.Count = 0 Then
                    DisplayMessage("Select " & Me.IssueClassification_Label, "No 'Issue Classifications' found. Please close this form and define at least one 'Issue Classification' in order to select this option")
                Else
                    ' Count is above zero on this branch, so index 0 exists. The first available
                    ' entry becomes the default selection.
                    Me.IssueClassification_IssueClassificationLK = Me.AvailableIssueClassificationLK(0)
                    RaisePropertyChanged(NameOf(Me.IssueClassification_IssueClassificationLK))
                End If
            End If

            'Refresh the following items
            RaisePropertyChanged(NameOf(Me.IssueClassification_IsChecked))
            ' In view mode IssueClassification_Visible depends on HasValue, so it is re-raised
            ' together with the checkbox. Raising IsChecked also resets a checkbox the user ticked
            ' when no classification could be picked.
            RaisePropertyChanged(NameOf(Me.IssueClassification_Visible))

            'Record change
            Me.PropertyModified(NameOf(IssueClassification_IsChecked), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property IssueClassification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueClassification))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    ' Hidden in view mode only when no classification is assigned. In edit modes
                    ' it stays visible so one can be chosen.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        If Me.IssueClassification.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueClassification_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(IssueClassification))

            If tTip = "" Then tTip = "Enter " & NameOf(IssueClassification)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - IssueTeam"

    ''' <summary>
    ''' Nullable like IssueClassification. Nothing means no team is assigned, and
    ''' IssueTeam_IsChecked and IssueTeam_Visible both key off HasValue.
    ''' </summary>
    <VSEditor("tblIssue", NameOf(IssueTeam))>
    Public Property IssueTeam As Guid?
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.IssueTeam.HasValue Then
                    Return Me.ItemModel.IssueTeam
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid?)(NameOf(IssueTeam))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.IssueTeam
            If Me.ChangePropertyValue(Me.ItemModel.IssueTeam, value, NameOf(IssueTeam)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(IssueTeam))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(IssueTeam), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(IssueTeam), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(IssueTeam), "Issue Team")
            End If

            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Same rules as IssueClassification_IsChecked, applied to IssueTeam and AvailableIssueTeamLK:
    ''' derived from HasValue, cleared on uncheck, first available team on check, and only a message
    ''' when the list is empty.
    ''' </summary>
    Public Property IssueTeam_IsChecked As Boolean
        Get
            Return Me.IssueTeam.HasValue
        End Get
        Set(value As Boolean)

            Dim currentValue As Boolean = Me.IssueTeam.HasValue

            If value = False Then
                'Make sure assigned Issue IssueTeam is removed from Model 
                Me.IssueTeam = Nothing
            Else
                If Me.AvailableIssueTeamLK.Count = 0 Then
                    DisplayMessage("Select " & Me.IssueTeam_Label, "No 'Issue Teams' found. Please close this form and define at least one 'Issue Team' in order to select this option")
                Else
                    ' Count is above zero on this branch, so index 0 exists.
                    Me.IssueTeam_IssueTeamLK = Me.AvailableIssueTeamLK(0)
                    RaisePropertyChanged(NameOf(Me.IssueTeam_IssueTeamLK))
                End If
            End If

            'Refresh the following items
            RaisePropertyChanged(NameOf(Me.IssueTeam_IsChecked))
            RaisePropertyChanged(NameOf(Me.IssueTeam_Visible))

            'Record change
            Me.PropertyModified(NameOf(IssueTeam_IsChecked), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property IssueTeam_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueTeam))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        If Me.IssueTeam.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueTeam_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(IssueTeam))

            If tTip = "" Then tTip = "Enter " & NameOf(IssueTeam)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - IssueArea"

    <VSEditor("tblIssue", NameOf(IssueArea))>
    Public Property IssueArea As Guid
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.IssueArea
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid)(NameOf(IssueArea))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.IssueArea
            If Me.ChangePropertyValue(Me.ItemModel.IssueArea, value, NameOf(IssueArea)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(IssueArea))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(IssueArea), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property IssueArea_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(IssueArea), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(IssueArea), "Issue Area")
            End If

            Return tDsc
        End Get
    End Property

    Public ReadOnly Property IssueArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueArea))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    ' IssueArea has no unset state, so VisibleWhenSet shows it in every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueArea_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(IssueArea))

            If tTip = "" Then tTip = "Enter " & NameOf(IssueArea)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - ResolvedDate"

    ''' <summary>
    ''' A user-supplied format wins when UserGetFormattedValue returns True. Otherwise the text is
    ''' empty for no date, or dd-MMM-yy in the current UI culture.
    ''' </summary>
    Public ReadOnly Property ResolvedDate_Formatted As String
        Get
            Dim rtnValue As String = ""

            If Me.UserGetFormattedValue(NameOf(ResolvedDate), rtnValue) = False Then
                ' The month abbreviation follows the UI language. Day 7 of March under an English
                ' UI shows as "07-Mar-" followed by the two-digit year.
                If Me.ResolvedDate.HasValue Then rtnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResolvedDate)
            End If

            Return rtnValue
        End Get
    End Property

    <VSEditor("tblIssue", NameOf(ResolvedDate))> _
    Public Property ResolvedDate As Date?
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ResolvedDate.HasValue Then
                    Return Me.ItemModel.ResolvedDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Date?)(NameOf(ResolvedDate))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.ResolvedDate
            If Me.ChangePropertyValue(Me.ItemModel.ResolvedDate, value, NameOf(ResolvedDate)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(ResolvedDate))
                ' ResolvedDate_Formatted is computed from ResolvedDate, so it has to be re-raised
                ' whenever the date changes or the displayed text goes stale.
                Me.RaisePropertyChanged(NameOf(ResolvedDate_Formatted))
            End If

            'Flag the actual model/base datarow as modified   
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(ResolvedDate), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property ResolvedDate_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(ResolvedDate), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(ResolvedDate), "Resolved Date")
            End If

            Return tDsc
        End Get
    End Property

    ''' <summary>
    ''' Derived from ResolvedDate.HasValue. Checking sets the date through the ResolvedDate setter
    ''' to today with the time removed by Date.Now.Date, so a check made at 14:35 stores the same
    ''' day at 00:00. Unchecking clears it to Nothing.
    ''' </summary>
    Public Property ResolvedDate_IsChecked As Boolean
        Get
            Return Me.ResolvedDate.HasValue
        End Get
        Set(value As Boolean)

            Dim currentValue As Boolean = Me.ResolvedDate.HasValue

            If value = False Then
                'Make sure assigned ResolvedDate is removed from Model 
                Me.ResolvedDate = Nothing
            Else
                'Set default value to today
                Me.ResolvedDate = Date.Now.Date
            End If

            'Refresh the following items
            RaisePropertyChanged(NameOf(Me.ResolvedDate_IsChecked))
            RaisePropertyChanged(NameOf(Me.ResolvedDate_Visible))

            'Record change
            Me.PropertyModified(NameOf(ResolvedDate_IsChecked), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property ResolvedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResolvedDate))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        If Me.ResolvedDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResolvedDate_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(ResolvedDate))

            If tTip = "" Then tTip = "Enter " & NameOf(ResolvedDate)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - AllocatedToZendevioID"

    <VSEditor("tblIssue", NameOf(AllocatedToZendevioID))>
    Public Property AllocatedToZendevioID As Guid?
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.AllocatedToZendevioID.HasValue Then
                    Return Me.ItemModel.AllocatedToZendevioID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid?)(NameOf(AllocatedToZendevioID))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.AllocatedToZendevioID
            If Me.ChangePropertyValue(Me.ItemModel.AllocatedToZendevioID, value, NameOf(AllocatedToZendevioID)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(AllocatedToZendevioID))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(AllocatedToZendevioID), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property AllocatedToZendevioID_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(AllocatedToZendevioID), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(AllocatedToZendevioID), "Allocated To Zendevio ID")
            End If

            Return tDsc
        End Get
    End Property

    Public Property AllocatedToZendevioID_IsChecked As Boolean
        Get
            Return Me.AllocatedToZendevioID.HasValue
        End Get
        Set(value As Boolean)

            Dim currentValue As Boolean = Me.AllocatedToZendevioID.HasValue

            If value = False Then
                'Make sure assigned AllocatedToZendevioID is removed from Model 
                Me.AllocatedToZendevioID = Nothing
            Else
                Me.AllocatedToZendevioID = Nothing
            End If

            'Refresh the following items
            RaisePropertyChanged(NameOf(Me.AllocatedToZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(Me.AllocatedToZendevioID_Visible))

            'Record change
            Me.PropertyModified(NameOf(AllocatedToZendevioID_IsChecked), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property AllocatedToZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AllocatedToZendevioID))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        If Me.AllocatedToZendevioID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AllocatedToZendevioID_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(AllocatedToZendevioID))

            If tTip = "" Then tTip = "Enter " & NameOf(AllocatedToZendevioID)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - Rating"

    <VSEditor("tblIssue", NameOf(Rating))>
    Public Property Rating As Byte
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                ' Design-time placeholder so the designer shows a non-zero rating.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Rating
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Byte)(NameOf(Rating))
            Else
                ' Nothing in a Byte property yields 0, so with neither model nor lookup the rating
                ' reads as 0.
                Return Nothing
            End If

        End Get
        Set(value As Byte)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.Rating
            If Me.ChangePropertyValue(Me.ItemModel.Rating, value, NameOf(Rating)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(Rating))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(Rating), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property Rating_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(Rating), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(Rating), "Rating")
            End If

            Return tDsc
        End Get
    End Property

    Public ReadOnly Property Rating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Rating))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    ' Rating is a Byte with no unset state, so VisibleWhenSet shows it in every
                    ' mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Rating_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(Rating))

            If tTip = "" Then tTip = "Enter " & NameOf(Rating)

            Return tTip
        End Get
    End Property

#End Region

#Region "Field/Property - Archive"

    <VSEditor("tblIssue", NameOf(Archive))>
    Public Property Archive As Boolean
        Get
            'Return value either from Model, relate ViewModel or set default value
            If Bootstrapper.isDesignMode Then
                ' Nothing in a Boolean property yields False, so the designer and the no-model
                ' case both read as not archived.
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Archive
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Boolean)(NameOf(Archive))
            Else
                Return Nothing
            End If

        End Get
        Set(value As Boolean)

            'Set value or Nothing to actual Model (ItemModel)
            'Use CHANGE method in order to detect if change in value (old vs new)
            Dim currentValue = Me.ItemModel.Archive
            If Me.ChangePropertyValue(Me.ItemModel.Archive, value, NameOf(Archive)) Then
                'Value has been modified
                'Trigger INotifyPropertyChanged event for property
                Me.RaisePropertyChanged(NameOf(Archive))
            End If

            'Flag the actual model/base datarow as modified    
            Me.ItemModel.MarkAsModified()

            'Relate field VM to the overall ListModify Collection state (VM)
            If Me.Attached Then
                'Make collection as modified
                Me.ParentCollection.Modified = True
            End If

            'Modified property inherited from CommonViewModel class
            Me.Modified = True

            Me.PropertyModified(NameOf(Archive), currentValue, True)

        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim tDsc As String = ""

            'First check if the block/container visibility can be overridden
            If Me.UserGetLabelDsc(NameOf(Archive), tDsc) = False Then
                'Not Overridden.. use default value from constant file
                tDsc = EnsembleViewModel.GetTextString(NameOf(Archive), "Archive")
            End If

            Return tDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    'Field not visible on screen
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    'Field visible on screen
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenSet
                    ' Archive is a Boolean with no unset state, so VisibleWhenSet shows it in
                    ' every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.view Then
                        'Check for actual value OR is user changing mode
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim tTip As String = UserDefinedToolTip(NameOf(Archive))

            If tTip = "" Then tTip = "Enter " & NameOf(Archive)

            Return tTip
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Other Access Properties and variables"

    Private m_IssueDetailOpacity As Double = 1

    ''' <summary>
    ''' A user width is used only when it is positive. Zero or a negative value falls back to 800.
    ''' UserGetFormWidth is called twice, so it must return the same value on both calls.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user height is used only when it is positive. Zero or a negative value falls back to 710.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 710
            End If
        End Get
    End Property

#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Typed access to LKViewModel, which InitLookupViewModel sets to an LKIssueViewModel. The
    ''' field getters fall back to it when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKIssueViewModel As LKIssueViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region


End Class
