' Wraps a ServiceType_SelectChangeRequestTasksModel as one row of a
' ServiceType_SelectChangeRequestTasksViewModelCollection, so that screens can bind to its
' category, service type, activity, change request date and info, first name and last name. Each
' bound field comes with a label, a visibility flag and a tooltip, and each of these first asks
' the user-customisation hooks of the base class before falling back to built-in defaults. Every
' setter writes through to ItemModel, marks the model and this row as modified, and also marks the
' parent collection when the row is attached. In design mode the getters return placeholder values
' and the constructor never touches the parent collection.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class ServiceType_SelectChangeRequestTasksViewModel
    Inherits ListItemBaseViewModel

#Region "Constructor(s)"

    ''' <summary>
    ''' Parent wiring happens only at runtime, so a design-mode instance keeps ParentCollection as
    ''' Nothing and Attached unset. With Attach True, the row adds itself to the parent's vmList.
    ''' Later setters use the Attached flag to decide whether to dirty the collection.
    ''' </summary>
    Public Sub New(ParentCollection As ServiceType_SelectChangeRequestTasksViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ' This runs in both modes so that tab and item-type defaults always exist. It comes after
        ' the parent wiring, which lets any toolbar setup see ParentCollection.
        ViewModelInitialisation()

    End Sub

#End Region

#Region "ViewModelInitialisation"

    ''' <summary>
    ''' Sets per-instance defaults. The menu toolbar is built only outside design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        ' Default Tab
        SelectedTabIndex = 0
        '
        ItemTypeDsc = "ServiceType_SelectChangeRequestTaskss"

        If Bootstrapper.isDesignMode = False Then
            DefineMenuToolBar()
        End If

    End Sub

    ''' <summary>
    ''' Builds a standalone row backed by a fresh collection and an empty model, for designer
    ''' previews. The constructor skips wiring in design mode, so there the collection's vmList
    ''' stays empty even though Attach is True.
    ''' </summary>
    Public Shared ReadOnly Property ServiceType_SelectChangeRequestTasksViewModel_DesignMode() _
                                  As ServiceType_SelectChangeRequestTasksViewModel
        Get
            '
            Dim parentVmList As New ServiceType_SelectChangeRequestTasksViewModelCollection
            Dim vm = New ServiceType_SelectChangeRequestTasksViewModel(parentVmList, True)
            Dim newItem As New ServiceType_SelectChangeRequestTasksModel
            ' Without a model, the runtime getters return their empty fallbacks and the setters
            ' cannot run.
            vm.ItemModel = newItem
            Return vm

        End Get
    End Property

#End Region

#Region "Properties"

#Region "  General "

    Public Property ParentCollection As ServiceType_SelectChangeRequestTasksViewModelCollection

    ''' <summary>
    ''' A typed view over the base class's ItemModelBase. CType throws InvalidCastException if the
    ''' base holds a model of another type.
    ''' </summary>
    Public Property ItemModel As ServiceType_SelectChangeRequestTasksModel
        Get
            Return CType(ItemModelBase, ServiceType_SelectChangeRequestTasksModel)
        End Get
        Set(value As ServiceType_SelectChangeRequestTasksModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Outside design mode an absent model reads as 0. The visibility check below treats 0 as
    ''' empty.
    ''' </summary>
    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceTypeCategory
                Else
                    Return 0
                End If
            End If
        End Get
        Set(value As Integer)
            ' The old value is captured before the change so that PropertyModified receives the
            ' prior value, not the new one.
            Dim oldValue As Integer = ItemModel.ServiceTypeCategory
            ' Change notification is raised only when ChangePropertyValue reports a change. The
            ' dirty flags below are set on every assignment, even one that repeats the current
            ' value.
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                RaisePropertyChanged("ServiceTypeCategory")
            End If
            ' Marks three levels in turn: the model, the parent collection (only when this row is
            ' attached, so detached rows never dirty a collection), and this row.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceTypeCategory", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc fills lbl by reference and returns True when a user-defined label
            ' exists. Otherwise the language table is asked, with the English text as its default.
            If Not UserGetLabelDsc("ServiceTypeCategory", lbl) Then
                lbl = Language.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' The user-customisation result picks the rule. In CheckValue mode the field shows
            ' while editing, but in view-only mode it shows only when it holds a value. Any
            ' unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Category 0, which is also what a missing model yields, is treated as
                        ' empty in view-only mode.
                        If ServiceTypeCategory = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ServiceTypeCategory")
            ' In Visual Basic a Nothing string compares equal to "", so both a missing and a blank
            ' user tooltip fall back to the default text.
            If tip = "" Then tip = "Enter ServiceTypeCategory"
            Return tip
        End Get
    End Property

    <VSEditor("", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ServiceType
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Like every setter here, this reads ItemModel without checking it, so the model must
            ' be assigned before the property is set.
            Dim oldValue As Guid = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType", lbl) Then
                lbl = Language.GetLanguageString("ServiceType", "Service Type")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Unlike the other fields, ServiceType has no emptiness test. In CheckValue mode
                ' it is visible in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ServiceType")
            If tip = "" Then tip = "Enter ServiceType"
            Return tip
        End Get
    End Property

    <VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ActivityDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no change, no dirty flags and no
            ' notification. The text can be blanked only by assigning an empty string.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityDsc
                If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    RaisePropertyChanged("ActivityDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ActivityDsc", lbl) Then
                lbl = Language.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In Visual Basic a Nothing description compares equal to "", so a missing
                        ' model or a null value hides the field in view-only mode.
                        If ActivityDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ActivityDsc")
            If tip = "" Then tip = "Enter ActivityDsc"
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter is consulted first. Otherwise the date is formatted with the current
    ''' thread's UI culture as a two-digit day, an abbreviated month name and a two-digit year
    ''' joined by hyphens. A missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ChangeRequestDate", formatted) Then
                If ChangeRequestDate.HasValue Then
                    ' The nullable value is boxed into String.Format. A non-empty value formats as
                    ' its underlying Date, which is why the HasValue check above is needed to
                    ' produce "" rather than an empty format.
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("", "ChangeRequestDate")>
    Public Property ChangeRequestDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' An unset date on the model and a missing model both come back as Nothing, so
                    ' callers only need to test HasValue.
                    If ItemModel.ChangeRequestDate.HasValue Then
                        Return ItemModel.ChangeRequestDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            Dim oldValue As Date? = ItemModel.ChangeRequestDate
            If ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then
                RaisePropertyChanged("ChangeRequestDate")
                ' The formatted text depends on this value, so it is refreshed together with it,
                ' and only when ChangePropertyValue reports a change.
                RaisePropertyChanged("ChangeRequestDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ChangeRequestDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ChangeRequestDate", lbl) Then
                lbl = Language.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Backs a check box that switches the optional date on and off. Its state is derived entirely
    ''' from ChangeRequestDate, with no separate field.
    ''' </summary>
    Public Property ChangeRequestDate_IsChecked As Boolean
        Get
            Return ChangeRequestDate.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read before ChangeRequestDate is rewritten, so the audit call gets
            ' the prior checked state.
            Dim oldValue As Boolean = ChangeRequestDate.HasValue
            ' Both branches go through the ChangeRequestDate setter, so the model is dirtied and
            ' the formatted text can refresh from there.
            If Not value Then
                ChangeRequestDate = Nothing
            Else
                ' Checking always stamps today's date with the time stripped, replacing any date
                ' already present. For example, checking a box that already shows a past date
                ' changes it to today.
                ChangeRequestDate = Date.Now.Date
            End If
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            ' Visibility is re-queried because, in view-only CheckValue mode, it depends on
            ' whether a date is present.
            RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified("ChangeRequestDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In view-only mode an absent date hides the field, while in edit mode it
                        ' stays visible so a date can be entered.
                        If Not ChangeRequestDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ChangeRequestDate")
            If tip = "" Then tip = "Enter ChangeRequestDate"
            Return tip
        End Get
    End Property

    <VSEditor("", "ChangeRequestInfo", MaxLength:=10000)>
    Public Property ChangeRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ChangeRequestInfo
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is skipped, leaving the stored info and every dirty flag
            ' untouched.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.ChangeRequestInfo
                If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then
                    RaisePropertyChanged("ChangeRequestInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ChangeRequestInfo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ChangeRequestInfo", lbl) Then
                lbl = Language.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Nothing and "" both count as empty here, so a row without a model hides
                        ' this field in view-only mode.
                        If ChangeRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ChangeRequestInfo")
            If tip = "" Then tip = "Enter ChangeRequestInfo"
            Return tip
        End Get
    End Property

    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is a no-op. Only non-null text, including "", reaches the
            ' model.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("FirstName", lbl) Then
                lbl = Language.GetLanguageString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A blank or missing first name hides the field only in view-only
                        ' CheckValue mode.
                        If FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("FirstName")
            If tip = "" Then tip = "Enter FirstName"
            Return tip
        End Get
    End Property

    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Ignoring Nothing keeps a cleared binding from wiping the stored last name or raising
            ' dirty flags.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LastName", lbl) Then
                lbl = Language.GetLanguageString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Same emptiness rule as FirstName: Nothing and "" both hide the field in
                        ' view-only mode.
                        If LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("LastName")
            If tip = "" Then tip = "Enter LastName"
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A user-defined width is used only when it is positive. Zero or negative falls back to 800,
    ''' so a stored width of 0 gives 800.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' The user hook is called twice, once to test and once to return, so both calls must
            ' give the same answer.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' A positive user-defined height wins. Otherwise the form is 300 high, so a stored height of
    ''' -1 gives 300.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the parent collection. Rows built in design mode have no collection and get
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when there is no parent collection, as with design-mode rows. Otherwise it
    ''' returns the collection's container.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#End Region


#Region "  Audit Trail Info"

#End Region

End Class
