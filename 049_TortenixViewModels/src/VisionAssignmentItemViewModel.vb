' Wraps one VisionAssignmentItemModel for data binding. Each column gets a property that reads
' from the model, or from the lookup view model when no model is held, along with label,
' visibility, tool tip and sometimes formatted companions that user-code overrides can replace.
' Columns of the linked workflow item are read-only projections of a lookup row, found by the
' VisionWorkflowItem key and cached in a field. TortenixFormXML is fetched from the server on
' first read. GetItem loads lookups (standalone only) and then the model; Save runs a check, user
' hooks, the update and a sync call, each only after the previous step succeeds.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.DataProxy
Partial Public Class VisionAssignmentItemViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection. While it is Nothing the item is standalone, and then the
    ''' lookup lists, ParentRecordCardViewModel and ParentContainerViewModel all come from this item
    ''' rather than from a collection.
    ''' </summary>
    Private m_ParentCollection As VisionAssignmentItemViewModelCollection

    ''' <summary>
    ''' The setter acts only when ChangePropertyValue reports a real change. Assigning the same
    ''' collection twice raises no notification and does not touch the base class.
    ''' </summary>
    Public Property ParentCollection As VisionAssignmentItemViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As VisionAssignmentItemViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                ' The base class's ParentListCollection is written only here and only on a change,
                ' so the two references stay the same object after every assignment through this
                ' property.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base property with a typed view of ItemModelBase, which is the single store for
    ''' the model. The getter does a direct CType cast, so ItemModelBase must hold a
    ''' VisionAssignmentItemModel or Nothing when this is read.
    ''' </summary>
    Public Shadows Property ItemModel As VisionAssignmentItemModel
        Get
            Return CType(ItemModelBase, VisionAssignmentItemModel)
        End Get
        Set(value As Tortenix.Models.VisionAssignmentItemModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Record key. The getter tries, in order, the design-mode placeholder, the held model, and the
    ''' lookup view model's "ID" column (not a column named after the property); with none
    ''' available, Nothing yields the Guid default. ReadTortenixFormXML and the delete sync in
    ''' UpdateLKData both send this value to the server.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionAssignmentItem")>
    Public Property VisionAssignmentItem() As System.Guid
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.VisionAssignmentItem
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of System.Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' The old value is captured before ChangePropertyValue overwrites the model field, so
            ' PropertyModified receives what the field held before this assignment.
            Dim Original As System.Guid = ItemModel.VisionAssignmentItem
            ' Only the PropertyChanged notification depends on the value actually changing. The
            ' lines below run on every call, so assigning the current value again still marks the
            ' model, the item and an attached parent collection as modified.
            If ChangePropertyValue(ItemModel.VisionAssignmentItem, value, "VisionAssignmentItem") Then
                RaisePropertyChanged("VisionAssignmentItem")
            End If
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only when this item was added to its vmList in the
            ' constructor. A detached item that still has a ParentCollection does not dirty that
            ' collection.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VisionAssignmentItem", Original)
        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, the user-code override's text in s is used. Otherwise the
    ''' text comes from EnsembleViewModel under the key "VisionAssignmentItem", with the English
    ''' caption as its fallback.
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionAssignmentItem", s) Then
                s = EnsembleViewModel.GetTextString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided first by UserCodeCheckVisibility. Hide gives False, Show gives True,
    ''' and Standard gives True in Form view and in any other view. Any other enum value gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An override that returns Nothing counts as empty too, since VB string equality treats
    ''' Nothing and "" alike, so the default "Enter …" prompt is used in both cases.
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("VisionAssignmentItem")
            If s = "" Then
                s = "Enter VisionAssignmentItem"
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same read order as VisionAssignmentItem, but the lookup view model fallback reads its
    ''' "VisionAssignment" column. The VisionAssignmentLK setter raises this property's name, so
    ''' bindings re-read the value when the assignment list is replaced.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionAssignment")>
    Public Property VisionAssignment() As System.Guid
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.VisionAssignment
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of System.Guid)("VisionAssignment")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' As with the other key setters, this does not check that the new value exists in
            ' VisionAssignmentLK. Any Guid is stored and marks the record modified.
            Dim Original As System.Guid = ItemModel.VisionAssignment
            If ChangePropertyValue(ItemModel.VisionAssignment, value, "VisionAssignment") Then
                RaisePropertyChanged("VisionAssignment")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VisionAssignment", Original)
        End Set
    End Property
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionAssignment", s) Then
                s = EnsembleViewModel.GetTextString("VisionAssignment", "Vision Assignment")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionAssignment_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("VisionAssignment")
            If s = "" Then
                s = "Enter VisionAssignment"
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Foreign key used by VisionWorkflowItem_VisionWorkflowItemLK to choose the lookup row. After
    ''' this changes, the cached row's ID no longer matches, so the next read of any
    ''' VisionWorkflowItem_* projection rescans the lookup list.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "VisionWorkflowItem")>
    Public Property VisionWorkflowItem() As System.Guid
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.VisionWorkflowItem
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of System.Guid)("VisionWorkflowItem")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' Writing this key does not raise notifications for VisionWorkflowItem_DisplayName or
            ' the other projections. Bindings to them refresh only when they are re-read for
            ' another reason.
            Dim Original As System.Guid = ItemModel.VisionWorkflowItem
            If ChangePropertyValue(ItemModel.VisionWorkflowItem, value, "VisionWorkflowItem") Then
                RaisePropertyChanged("VisionWorkflowItem")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VisionWorkflowItem", Original)
        End Set
    End Property
    Public ReadOnly Property VisionWorkflowItem_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem", s) Then
                s = EnsembleViewModel.GetTextString("VisionWorkflowItem", "Vision Workflow Item")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("VisionWorkflowItem")
            If s = "" Then
                s = "Enter VisionWorkflowItem"
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Reads TortenixFormXML through its getter, so asking for the formatted text can start the
    ''' server fetch. Until the reply arrives, the text is formatted from whatever the model holds.
    ''' It is refreshed when ReadTortenixFormXML raises this property's name.
    ''' </summary>
    Public ReadOnly Property TortenixFormXML_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("TortenixFormXML", s) Then
                s = CoreFunctions.FormatXMLContent(TortenixFormXML)
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Loaded on demand. A record in the Added state has nothing stored on the server, so it is
    ''' never fetched. Other records fetch once: the first read calls ReadTortenixFormXML, and the
    ''' current model value is returned immediately without waiting for the reply.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "TortenixFormXML", MaxLength:=10000)>
    Public Property TortenixFormXML() As String
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return "(TortenixFormXML Value)"
            End If
            If Not ItemModel Is Nothing Then
                ' Example: an existing record is opened and the field is shown. The first read
                ' finds Read and Reading both False and starts the fetch, which sets Reading.
                ' Reads during the round trip skip the fetch. After a successful reply, Read is
                ' True and later reads use the model only.
                If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.TortenixFormXML_Read AndAlso Not ItemModel.TortenixFormXML_Reading Then
                    ReadTortenixFormXML()
                End If
                Return ItemModel.TortenixFormXML
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of String)("TortenixFormXML")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment returns before anything is captured or flagged, so neither the
            ' model nor the Modified flags change. An empty string is still accepted and stored.
            If value Is Nothing Then
                Exit Property
            End If
            Dim Original As String = ItemModel.TortenixFormXML
            If ChangePropertyValue(ItemModel.TortenixFormXML, value, "TortenixFormXML") Then
                RaisePropertyChanged("TortenixFormXML")
                ' The formatted text is derived from the raw XML, so both names are raised
                ' together whenever the stored value changes.
                RaisePropertyChanged("TortenixFormXML_Formatted")

            End If
            ' This column has its own modified flag besides MarkAsModified. It is set on every
            ' non-Nothing assignment, including one that leaves the value unchanged.
            ItemModel.TortenixFormXML_Modified = True
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TortenixFormXML", Original)
        End Set
    End Property
    Public ReadOnly Property TortenixFormXML_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TortenixFormXML", s) Then
                s = EnsembleViewModel.GetTextString("TortenixFormXML", "Tortenix Form XML")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Only this field and the others with an emptiness check can be hidden by Standard. In Form
    ''' view an empty or Nothing value hides the field; other views always show it.
    ''' </summary>
    Public ReadOnly Property TortenixFormXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Reading TortenixFormXML here can start the server fetch, so evaluating
                        ' visibility in Form view has the same side effect as displaying the
                        ' value.
                        If TortenixFormXML = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TortenixFormXML_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("TortenixFormXML")
            If s = "" Then
                s = "Enter TortenixFormXML"
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Plain text column limited to 100 characters by its editor attribute. Unlike TortenixFormXML,
    ''' it arrives with the model and has no lazy load.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "Venue", MaxLength:=100)>
    Public Property Venue() As String
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return "(Venue Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.Venue
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of String)("Venue")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A null Venue is ignored, as for TortenixFormXML, so bindings cannot clear the field
            ' to Nothing.
            If value Is Nothing Then
                Exit Property
            End If
            ' From here the setter follows the same order as the key setters: capture the old
            ' value, change and notify, mark the model, flag an attached collection, flag this
            ' item, then report the old value.
            Dim Original As String = ItemModel.Venue
            If ChangePropertyValue(ItemModel.Venue, value, "Venue") Then
                RaisePropertyChanged("Venue")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Venue", Original)
        End Set
    End Property
    Public ReadOnly Property Venue_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Venue", s) Then
                s = EnsembleViewModel.GetTextString("Venue", "Venue")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' With Standard visibility in Form view, an empty or Nothing Venue hides the field. Other view
    ''' modes show it whether or not it has a value.
    ''' </summary>
    Public ReadOnly Property Venue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Venue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Venue = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Venue_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Venue")
            If s = "" Then
                s = "Enter Venue"
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' With no model and no lookup view model, Return Nothing gives the Boolean default, so an
    ''' unloaded item reads as not complete.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "Complete")>
    Public Property Complete() As Boolean
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return False
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.Complete
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of Boolean)("Complete")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Every assignment marks the record modified, even re-asserting the current value.
            ' Tying a check box to this setter therefore dirties the record whenever the binding
            ' pushes a value.
            Dim Original As Boolean = ItemModel.Complete
            If ChangePropertyValue(ItemModel.Complete, value, "Complete") Then
                RaisePropertyChanged("Complete")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Complete", Original)
        End Set
    End Property
    Public ReadOnly Property Complete_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Complete", s) Then
                s = EnsembleViewModel.GetTextString("Complete", "Complete")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Complete_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Complete")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Complete_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Complete")
            If s = "" Then
                s = "Enter Complete"
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' The date is formatted with the current UI culture as a two-digit day, abbreviated month name
    ''' and two-digit year, separated by hyphens. A date with no value gives "", unless a user-code
    ''' override supplies its own text.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("AssignmentDate", s) Then
                If AssignmentDate.HasValue Then
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignmentDate)
                End If
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. The design-mode value is parsed with CDate, so it depends on the current
    ''' culture accepting that text. With a model present, a missing value is returned as Nothing
    ''' rather than a default date.
    ''' </summary>
    <VSEditor("tblVisionAssignmentItem", "AssignmentDate")>
    Public Property AssignmentDate() As System.Nullable(Of Date)
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            If Not ItemModel Is Nothing Then
                If ItemModel.AssignmentDate.HasValue Then
                    Return ItemModel.AssignmentDate
                Else
                    Return Nothing
                End If
            Else
                If Not (LKVisionAssignmentItemViewModel Is Nothing) Then
                    Return LKVisionAssignmentItemViewModel.GetValue(Of System.Nullable(Of System.DateTime))("AssignmentDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As System.Nullable(Of Date))
            ' Nothing is accepted here, unlike the string setters, so assigning Nothing clears the
            ' date. AssignmentDate_IsChecked uses exactly that to untick.
            Dim Original As System.Nullable(Of Date) = ItemModel.AssignmentDate
            If ChangePropertyValue(ItemModel.AssignmentDate, value, "AssignmentDate") Then
                RaisePropertyChanged("AssignmentDate")
                RaisePropertyChanged("AssignmentDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AssignmentDate", Original)
        End Set
    End Property
    Public ReadOnly Property AssignmentDate_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignmentDate", s) Then
                s = EnsembleViewModel.GetTextString("AssignmentDate", "Assignment Date")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of whether a date is set. Setting True assigns today's date with the time
    ''' removed, replacing any date already held; setting False clears it. Both paths go through the
    ''' AssignmentDate setter, so the record is marked modified either way.
    ''' </summary>
    Public Property AssignmentDate_IsChecked As Boolean
        Get
            Return AssignmentDate.HasValue
        End Get
        Set(value As Boolean)
            ' Whether a date was present is captured before the change, so PropertyModified
            ' reports the previous checked state and not the new one.
            Dim Original As Boolean = AssignmentDate.HasValue

            If value = False Then
                AssignmentDate = Nothing
            Else
                AssignmentDate = Date.Now.Date
            End If
            RaisePropertyChanged("AssignmentDate_IsChecked")
            ' AssignmentDate_Visible depends on HasValue in Form view, so toggling the check box
            ' can show or hide the date field there.
            RaisePropertyChanged("AssignmentDate_Visible")
            PropertyModified("AssignmentDate_IsChecked", Original)
        End Set
    End Property
    ''' <summary>
    ''' With Standard visibility in Form view, the date field is hidden while no date is set.
    ''' Ticking AssignmentDate_IsChecked brings it back through the notification raised there.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignmentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Not AssignmentDate.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AssignmentDate_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("AssignmentDate")
            If s = "" Then
                s = "Enter AssignmentDate"
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' A positive override from UserGetFormWidth wins. Zero or a negative value falls back to 800.
    ''' The override is called twice when it is positive.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property
    ''' <summary>
    ''' Same rule as FormWidth with a fallback of 410. An override of 0 cannot request a zero-height
    ''' form, because it counts as "no override".
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 410
        End Get
    End Property
    Private Property vmLK As ObservableCollection(Of ILKVisionAssignmentItemViewModel)

#Region "Construction and Initialisation"
    ''' <summary>
    ''' Typed view of the base LKViewModel, which InitLookupViewModel fills. The column getters fall
    ''' back to this object's values when no ItemModel is held.
    ''' </summary>
    Public ReadOnly Property LKVisionAssignmentItemViewModel As LKVisionAssignmentItemViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Both parent accessors go through the collection and return Nothing for a standalone item.
    ''' VisionWorkflowItem_VisionWorkflowItemLK inspects the record card's exact type to pick its
    ''' lookup source.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
    ''' <summary>
    ''' The order matters. ParentCollection is assigned first so the base class gets it through the
    ''' property setter, Attached is set next, and only then is the item added to the collection's
    ''' vmList. The setters check Attached to decide whether to dirty the collection.
    ''' </summary>
    Public Sub New(ParentCollection As VisionAssignmentItemViewModelCollection, Attach As Boolean)
        'Default View Model intialisation
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub
    ''' <summary>
    ''' The tab index is reset and the item type description set. Menu and toolbar commands are
    ''' defined only outside design mode, so design-time instances carry no command objects.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        ItemTypeDsc = "VisionAssignmentItems"
        'Command instance initialisation
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

    End Sub
    ''' <summary>
    ''' GetItem calls this after each successful load and before AfterGetItem. This type loads
    ''' nothing extra here.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub
    ''' <summary>
    ''' Builds a new lookup view model around an empty LKVisionAssignmentItemModel and stores it as
    ''' LKViewModel. This is the object the column getters read when ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim VM As New LKVisionAssignmentItemViewModel
        VM.LKVisionAssignmentItemModel = New LKVisionAssignmentItemModel()
        LKViewModel = VM
    End Sub
#End Region

    ''' <summary>
    ''' Meant for standalone items only. Reading it while a ParentCollection is set throws. The
    ''' setter raises "VisionAssignment" instead of its own name, so controls bound to the key
    ''' re-read their choices.
    ''' </summary>
    Public Property VisionAssignmentLK As List(Of LKVisionAssignmentViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Throw New Exception("You cannot refer to VisionAssignmentLK When using this model with a parent collection")
            End If
            Return m_VisionAssignmentLK
        End Get
        Set(ByVal value As List(Of LKVisionAssignmentViewModel))
            If ChangePropertyValue(m_VisionAssignmentLK, value) Then
                RaisePropertyChanged("VisionAssignment")
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetAvailableLK takes priority. Only when it returns Nothing is the own list filtered to
    ''' non-archived entries. For example, a list of three with one archived yields two. With
    ''' neither source, the result is Nothing rather than an empty list.
    ''' </summary>
    Public ReadOnly Property AvailableVisionAssignmentLK As List(Of LKVisionAssignmentViewModel)
        Get
            Dim Available As IEnumerable(Of LKVisionAssignmentViewModel) = GetAvailableLK(Of LKVisionAssignmentViewModel)()
            If Not Available Is Nothing Then
                Return Available.ToList
            End If
            If Not Me.VisionAssignmentLK Is Nothing Then
                Return Me.VisionAssignmentLK.Where(Function(x) x.Archive = False).ToList
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' With a ParentCollection, all items in that collection read one shared list from it. The
    ''' setter writes only this item's own field, which the getter returns only when there is no
    ''' ParentCollection.
    ''' </summary>
    Public Property VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.VisionWorkflowItemLK
            End If
            Return m_VisionWorkflowItemLK
        End Get
        Set(ByVal value As List(Of LKVisionWorkflowItemViewModel))
            If ChangePropertyValue(m_VisionWorkflowItemLK, value) Then
                RaisePropertyChanged("VisionWorkflowItem")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableVisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            Dim Available As IEnumerable(Of LKVisionWorkflowItemViewModel) = GetAvailableLK(Of LKVisionWorkflowItemViewModel)()
            If Not Available Is Nothing Then
                Return Available.ToList
            End If
            If Not Me.VisionWorkflowItemLK Is Nothing Then
                Return Me.VisionWorkflowItemLK.Where(Function(x) x.Archive = False).ToList
            End If
            Return Nothing
        End Get
    End Property
    Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
    ''' <summary>
    ''' Cache of the lookup row last matched to VisionWorkflowItem. It is reused while its ID equals
    ''' the key, and replaced by a scan when the key changes.
    ''' </summary>
    Private m_VisionWorkflowItem_VisionWorkflowItemLK As LKVisionWorkflowItemViewModel
    Private m_VisionAssignmentLK As List(Of LKVisionAssignmentViewModel)
    ''' <summary>
    ''' Resolution order: if the parent record card's runtime type is exactly
    ''' VisionWorkflowItemViewModel, that card's own lookup view model is returned whatever the key
    ''' holds. Next, a missing list (shared or own) gives Nothing. Otherwise the cached row is used,
    ''' or the list is scanned for a row whose ID equals VisionWorkflowItem.
    ''' </summary>
    Public Property VisionWorkflowItem_VisionWorkflowItemLK() As LKVisionWorkflowItemViewModel
        Get
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing _
               AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionWorkflowItemViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, VisionWorkflowItemViewModel).LKVisionWorkflowItemViewModel
            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.VisionWorkflowItemLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VisionWorkflowItemLK Is Nothing Then
                Return Nothing
            Else
                ' The scan stops at the first row with a matching ID. If no row matches, the
                ' cached field is left as it was and is returned unchanged.
                If m_VisionWorkflowItem_VisionWorkflowItemLK Is Nothing OrElse m_VisionWorkflowItem_VisionWorkflowItemLK.ID <> VisionWorkflowItem Then
                    If Not ParentCollection Is Nothing Then
                        For Each item As LKVisionWorkflowItemViewModel In ParentCollection.VisionWorkflowItemLK
                            If item.ID = VisionWorkflowItem Then
                                m_VisionWorkflowItem_VisionWorkflowItemLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKVisionWorkflowItemViewModel In VisionWorkflowItemLK
                            If item.ID = VisionWorkflowItem Then
                                m_VisionWorkflowItem_VisionWorkflowItemLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VisionWorkflowItem_VisionWorkflowItemLK
            End If
        End Get
        Set(value As LKVisionWorkflowItemViewModel)
            ' The chosen row is cached first. The key is written back only when the row is not
            ' Nothing and its ID differs, so re-selecting the current row changes nothing.
            ' Assigning Nothing clears the cache but leaves VisionWorkflowItem as it is.
            m_VisionWorkflowItem_VisionWorkflowItemLK = value
            If Not m_VisionWorkflowItem_VisionWorkflowItemLK Is Nothing AndAlso VisionWorkflowItem <> m_VisionWorkflowItem_VisionWorkflowItemLK.ID Then
                VisionWorkflowItem = m_VisionWorkflowItem_VisionWorkflowItemLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each read re-resolves the lookup row. It returns Nothing when no list is loaded, or when the
    ''' row could not be matched and nothing was cached.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_DisplayName As String
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return "(DisplayName)"
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only projection of a column on the linked workflow item's lookup row. This and the
    ''' projections below all resolve the row through VisionWorkflowItem_VisionWorkflowItemLK, so
    ''' they follow the same parent-card, shared-list and cache rules.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflow")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflow() As System.Guid
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionWorkflow
            End If
        End Get
    End Property
    ''' <summary>
    ''' User-code overrides are keyed by the prefixed name VisionWorkflowItem_VisionWorkflow, while
    ''' the EnsembleViewModel text lookup uses the bare column name. The same applies to the other
    ''' projected labels below.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflow_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflow", s) Then
                s = EnsembleViewModel.GetTextString("VisionWorkflow", "Vision Workflow")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String projections return Nothing when no row is resolved. In Form view the matching
    ''' _Visible property then hides the field, because Nothing compares equal to "".
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemDsc", MaxLength:=100)>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemDsc() As String
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return "(VisionWorkflowItemDsc Value)"
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionWorkflowItemDsc
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemDsc", s) Then
                s = EnsembleViewModel.GetTextString("VisionWorkflowItemDsc", "Vision Workflow Item")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_VisionWorkflowItemDsc = "" Then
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
    ''' An unresolved row gives Return Nothing, which becomes 0 for Integer. The Form-view
    ''' visibility check on 0 therefore hides the field both when the number really is 0 and when no
    ''' row is found.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemNo")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemNo() As Integer
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return 1
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionWorkflowItemNo
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemNo_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemNo", s) Then
                s = EnsembleViewModel.GetTextString("VisionWorkflowItemNo", "Vision Workflow Item No")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_VisionWorkflowItemNo = 0 Then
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
    ''' Same Integer projection pattern as VisionWorkflowItemNo. A value of 0 and an unresolved row
    ''' look the same to the visibility check.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemPredecessor")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemPredecessor() As Integer
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return 1
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionWorkflowItemPredecessor
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemPredecessor_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemPredecessor", s) Then
                s = EnsembleViewModel.GetTextString("VisionWorkflowItemPredecessor", "Vision Workflow Item Predecessor")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemPredecessor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemPredecessor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_VisionWorkflowItemPredecessor = 0 Then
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
    ''' Byte code for the workflow item's kind. The formatted companion turns it into text; the raw
    ''' value is kept for binding.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemType")>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType() As Byte
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return 1
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionWorkflowItemType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps 1 to "Form", 2 to "Observation", 3 to "Task" and 4 to "Upload". Any other code,
    ''' including the 0 produced when the row is unresolved, gives "", unless a user-code override
    ''' supplies text.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("VisionWorkflowItem_VisionWorkflowItemType", s) Then
                Select Case VisionWorkflowItem_VisionWorkflowItemType
                    Case 1
                        s = "Form"
                    Case 2
                        s = "Observation"
                    Case 3
                        s = "Task"
                    Case 4
                        s = "Upload"
                    Case Else
                        s = ""
                End Select
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionWorkflowItemType", s) Then
                s = EnsembleViewModel.GetTextString("VisionWorkflowItemType", "Vision Workflow Item Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionWorkflowItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionWorkflowItemType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid projection. Nothing here means either that no form is linked on the row or
    ''' that the row itself could not be resolved.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "TortenixForm")>
    Public ReadOnly Property VisionWorkflowItem_TortenixForm() As System.Nullable(Of System.Guid)
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.TortenixForm
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_TortenixForm_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_TortenixForm", s) Then
                s = EnsembleViewModel.GetTextString("TortenixForm", "Tortenix Form")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_TortenixForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_TortenixForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' This tests Is Nothing instead of comparing to "" or 0, because the
                        ' property is a Nullable Guid. Only a missing value hides the field in
                        ' Form view.
                        If VisionWorkflowItem_TortenixForm Is Nothing Then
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
    ''' Same Nullable Guid pattern as TortenixForm. In Form view the field is hidden when no
    ''' observation value comes back from the resolved row.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "VisionObservation")>
    Public ReadOnly Property VisionWorkflowItem_VisionObservation() As System.Nullable(Of System.Guid)
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionObservation
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionObservation_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_VisionObservation", s) Then
                s = EnsembleViewModel.GetTextString("VisionObservation", "Vision Observation")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_VisionObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_VisionObservation Is Nothing Then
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
    ''' Long text projection, up to 4000 characters according to its editor attribute. It is read
    ''' from the lookup row on every access, not copied into this item's model.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "TaskDescription", MaxLength:=4000)>
    Public ReadOnly Property VisionWorkflowItem_TaskDescription() As String
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return "(TaskDescription Value)"
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.TaskDescription
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_TaskDescription_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_TaskDescription", s) Then
                s = EnsembleViewModel.GetTextString("TaskDescription", "Task Description")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_TaskDescription_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_TaskDescription")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_TaskDescription = "" Then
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
    ''' Integer projection. In Form view with Standard visibility, an offset of 0 hides the field,
    ''' the same as an unresolved row.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "StartDateOffset")>
    Public ReadOnly Property VisionWorkflowItem_StartDateOffset() As Integer
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return 1
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.StartDateOffset
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_StartDateOffset_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_StartDateOffset", s) Then
                s = EnsembleViewModel.GetTextString("StartDateOffset", "Start Date Offset")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_StartDateOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_StartDateOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_StartDateOffset = 0 Then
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
    ''' Single-character code. The design-mode value is "M" so the formatted companion shows a
    ''' caption at design time.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "ResponsibilityOf", MaxLength:=1)>
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf() As String
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return "M"
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.ResponsibilityOf
            End If
        End Get
    End Property
    ''' <summary>
    ''' "M" becomes "Moderator" and "T" becomes "Teacher". Nothing, "" or any other code gives "",
    ''' unless a user-code override supplies text.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("VisionWorkflowItem_ResponsibilityOf", s) Then
                If VisionWorkflowItem_ResponsibilityOf Is Nothing Then
                    s = ""
                Else
                    Select Case VisionWorkflowItem_ResponsibilityOf
                        Case "M" : s = "Moderator"
                        Case "T" : s = "Teacher"
                        Case Else : s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_ResponsibilityOf", s) Then
                s = EnsembleViewModel.GetTextString("ResponsibilityOf", "Responsibility Of")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_ResponsibilityOf_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_ResponsibilityOf")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_ResponsibilityOf = "" Then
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
    ''' Boolean projection. An unresolved row reads as False through Return Nothing, and the field
    ''' stays visible in Form view either way.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "Mandatory")>
    Public ReadOnly Property VisionWorkflowItem_Mandatory() As Boolean
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return False
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.Mandatory
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Mandatory_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Mandatory", s) Then
                s = EnsembleViewModel.GetTextString("Mandatory", "Mandatory")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer projection. In Form view a Duration of 0 hides the field, so an unresolved row also
    ''' hides it.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "Duration")>
    Public ReadOnly Property VisionWorkflowItem_Duration() As Integer
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return 1
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.Duration
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Duration_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Duration", s) Then
                s = EnsembleViewModel.GetTextString("Duration", "Duration")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_Duration = 0 Then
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
    ''' Nullable date projection. It uses the same culture-based day-month-year format as
    ''' AssignmentDate_Formatted, and the field is hidden in Form view when no date is present.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "Submitted")>
    Public ReadOnly Property VisionWorkflowItem_Submitted() As System.Nullable(Of Date)
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.Submitted
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Submitted_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("VisionWorkflowItem_Submitted", s) Then
                If VisionWorkflowItem_Submitted.HasValue Then
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VisionWorkflowItem_Submitted)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Submitted_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Submitted", s) Then
                s = EnsembleViewModel.GetTextString("Submitted", "Submitted")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Submitted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Submitted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If Not VisionWorkflowItem_Submitted.HasValue Then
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
    ''' Single projection. The Form-view check compares with exactly 0.0, so any non-zero value,
    ''' however small, keeps the field visible.
    ''' </summary>
    <VSEditor("tblVisionWorkflowItem", "Progress")>
    Public ReadOnly Property VisionWorkflowItem_Progress() As Single
        Get
            If BOOTSTRAPPER.isDesignMode = True Then
                Return 1
            End If
            Dim LK As LKVisionWorkflowItemViewModel = VisionWorkflowItem_VisionWorkflowItemLK()
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.Progress
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Progress_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("VisionWorkflowItem_Progress", s) Then
                s = EnsembleViewModel.GetTextString("Progress", "Progress")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_Progress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem_Progress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If VisionWorkflowItem_Progress = 0.0 Then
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
    ''' Each read builds a new attached item inside a new collection and sets its model directly
    ''' through ItemModelBase. No values are loaded, so the column getters report design-mode
    ''' placeholders.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignmentItemViewModel_DesignMode() As VisionAssignmentItemViewModel
        Get
            Dim ViewModel As New VisionAssignmentItemViewModel(New VisionAssignmentItemViewModelCollection, True)
            Dim model As New VisionAssignmentItemModel
            ViewModel.ItemModelBase = model
            Return ViewModel
        End Get
    End Property

    ''' <summary>
    ''' Runs as a fire-and-forget Async Sub, so the TortenixFormXML getter returns the current model
    ''' value at once. The screen only sees the stored XML when this raises PropertyChanged after
    ''' the reply arrives. Exceptions thrown here do not reach the getter's caller.
    ''' </summary>
    Private Async Sub ReadTortenixFormXML()
        ' Set before the first Await so that further reads of TortenixFormXML during the round
        ' trip do not start a second request.
        ItemModel.TortenixFormXML_Reading = True

        ' A new proxy is created for each fetch, and the request is keyed by this item's
        ' VisionAssignmentItem value.
        Dim VisionAssignmentItemProxy As New VisionAssignmentItemProxy
        Dim VisionAssignmentItemTortenixFormXMLReply As ServerObjectReplyContext(Of String) = Await VisionAssignmentItemProxy.GetVisionAssignmentItemTortenixFormXMLAsync(VisionAssignmentItem)
        If VisionAssignmentItemTortenixFormXMLReply.Success Then

            ' TortenixFormXML_Read is set only on success, so after a failed reply the next read
            ' of TortenixFormXML tries the server again.
            ItemModel.TortenixFormXML_Read = True
            ' The reply is written to the model field directly, bypassing the TortenixFormXML
            ' setter, so loading does not set Modified, TortenixFormXML_Modified or the parent
            ' collection's flag.
            ItemModel.TortenixFormXML = VisionAssignmentItemTortenixFormXMLReply.ReplyObject
            RaisePropertyChanged("TortenixFormXML")

            ' Raised because, in Form view, TortenixFormXML_Visible depends on whether the XML is
            ' empty, and that may have changed with the fetched value.
            RaisePropertyChanged("TortenixFormXML_Visible")
            RaisePropertyChanged("TortenixFormXML_Formatted")
            PropertyModified("TortenixFormXML", "", False)
        Else
            ' A failed reply is reported through DisplayErrorMessage. Read stays False, and the
            ' model keeps whatever XML it already held.
            DisplayErrorMessage("Get VisionAssignmentItem TortenixFormXML", VisionAssignmentItemTortenixFormXMLReply.ErrorContext)
        End If
        ' Cleared on both the success and the failure path, so after a failed reply the next read
        ' of TortenixFormXML can start a new request.
        ItemModel.TortenixFormXML_Reading = False
    End Sub
    ''' <summary>
    ''' Stores the ID first, because the overload it delegates to loads by Me.ID. The mask is passed
    ''' through unchanged.
    ''' </summary>
    Public Overrides Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequired check, so it is kept even when no load
        ' takes place.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequired returns False, a new ServerReplyContext is returned without
        ' contacting the server, and the model and flags are left untouched.
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' Items inside a collection skip lookup loading here and use the collection's shared
        ' lists. A standalone item loads its lookups once, guarded by LookupsLoaded.
        If Not Me.ParentCollection Is Nothing Then

        Else
            If LookupsLoaded = False Then
                LookupsLoaded = Await LoadLookups()
            End If
        End If
        ' BeforeGetItem runs before the request is sent, and AfterGetItem runs only after a model
        ' has been assigned and LoadLinkedTables has run.
        BeforeGetItem()
        Dim VisionAssignmentItemProxy As New VisionAssignmentItemProxy
        Dim VisionAssignmentItemModelReply As ServerModelReplyContext(Of VisionAssignmentItemModel) = Await VisionAssignmentItemProxy.GetVisionAssignmentItemAsync(ID)
        If VisionAssignmentItemModelReply.Success = True Then
            ' A successful reply without a model becomes a failure with a "not found" error that
            ' names the requested ID. For example, asking for an ID the server does not hold
            ' returns Success False and leaves the current model in place.
            If VisionAssignmentItemModelReply.Model Is Nothing Then
                VisionAssignmentItemModelReply.ResultInformation = ""
                VisionAssignmentItemModelReply.Success = False
                VisionAssignmentItemModelReply.ErrorContext = New ErrorContext($"VisionAssignmentItem with ID {ID} not found", "", "")
                Return VisionAssignmentItemModelReply.ToServerReplyContext
            Else
                ' The model is replaced as a whole. The new model's TortenixFormXML_Read and
                ' Reading flags then decide whether the next read fetches the XML.
                ItemModel = VisionAssignmentItemModelReply.Model
            End If
            LoadLinkedTables()
            AfterGetItem()
            ' Raised after the new model and linked data are in place, so bound controls re-read
            ' every property from the loaded record.
            RaisePropertyChanged("")

            ' Modified is cleared only on a successful load. A failed reply leaves the earlier
            ' Modified state as it was.
            Modified = False
        End If
        Return VisionAssignmentItemModelReply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Each stage runs only if the previous reply succeeded, and the first failing reply is
    ''' returned. Modified is cleared only after AfterUpdateUserCode succeeds. UpdateLKData runs
    ''' last with the same proxy, and its outcome does not change the reply returned.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = OKToSave()
        If ReplyContext.Success Then
            ReplyContext = Await BeforeUpdateUserCode()
            If ReplyContext.Success Then
                Dim VisionAssignmentItemProxy As New VisionAssignmentItemProxy
                ReplyContext = Await VisionAssignmentItemProxy.UpdateVisionAssignmentItemAsync(ItemModel)
                If ReplyContext.Success Then
                    ReplyContext = Await AfterUpdateUserCode()
                    If ReplyContext.Success Then
                        Modified = False
                        Await UpdateLKData(VisionAssignmentItemProxy)

                    End If
                End If
            End If
        End If
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Chooses the sync call from the model's state. Added or modified records send a copy of their
    ''' current column values, deleted records send a delete by key, and any other state sends
    ''' nothing. Neither reply is checked.
    ''' </summary>
    Public Async Function UpdateLKData(VisionAssignmentItemProxy As VisionAssignmentItemProxy) As Task
        'Short List Item
        If ItemModel.WasAddedOrModified Then
            ' TortenixFormXML is read through its getter. For a record whose XML was never read,
            ' this starts the background fetch and may send the value held before that fetch
            ' completes.
            Dim VisionAssignmentItemToSync As New syncVisionAssignmentItemModel With {
                .VisionAssignmentItem = Me.VisionAssignmentItem,
                .VisionAssignment = Me.VisionAssignment,
                .VisionWorkflowItem = Me.VisionWorkflowItem,
                .TortenixFormXML = Me.TortenixFormXML,
                .Venue = Me.Venue,
                .Complete = Me.Complete,
                .AssignmentDate = Me.AssignmentDate
            }
            ' The sync copy is built from this view model's properties, not from ItemModel, so it
            ' passes through the same getters the screen uses.
            Dim VisionAssignmentItemReply As ServerReplyContext = Await VisionAssignmentItemProxy.UpdateVisionAssignmentItemToSyncAsync(True, VisionAssignmentItemToSync)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion sends only the key, read through the VisionAssignmentItem getter.
            Dim VisionAssignmentItemReply As ServerReplyContext = Await VisionAssignmentItemProxy.DeleteVisionAssignmentItemToSyncAsync(True, VisionAssignmentItem)
        End If
    End Function
    ''' <summary>
    ''' LookupsLoaded is set before the first Await, so a second call during the load returns at
    ''' once. The function returns True even when both lookup requests fail. GetItem calls it only
    ''' for items without a ParentCollection, which the VisionAssignmentLK getter requires.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded = False Then
            LookupsLoaded = True
            Dim VisionAssignmentProxy As New VisionAssignmentProxy
            Dim LKVisionAssignmentReply As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await VisionAssignmentProxy.VisionAssignmentLookupAsync()
            ' The list is assigned through the setter before the reply is checked, so it is never
            ' Nothing afterwards. A failed reply leaves an empty list, and
            ' AvailableVisionAssignmentLK then returns an empty list.
            VisionAssignmentLK = New List(Of LKVisionAssignmentViewModel)()
            If LKVisionAssignmentReply.Success Then
                For Each item As LKVisionAssignmentModel In LKVisionAssignmentReply.ModelList
                    Dim ItemVM As New LKVisionAssignmentViewModel
                    ItemVM.LKVisionAssignmentModel = item
                    VisionAssignmentLK.Add(ItemVM)
                Next
            Else
                VisionAssignmentLK = New List(Of LKVisionAssignmentViewModel)()
            End If
            ' Bindings are told to re-query the selectable assignments now that the list has been
            ' filled.
            RaisePropertyChanged("AvailableVisionAssignmentLK")
            RaisePropertyChanged("VisionAssignment_DisplayName")
            RaisePropertyChanged("VisionAssignment_DisplayName")
            Dim VisionWorkflowItemProxy As New VisionWorkflowItemProxy
            Dim LKVisionWorkflowItemReply As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await VisionWorkflowItemProxy.VisionWorkflowItemLookupAsync()
            ' Entries are added through the VisionWorkflowItemLK getter. For a standalone item,
            ' which is the only case in which GetItem calls this, that getter returns the list
            ' just assigned.
            VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)()
            If LKVisionWorkflowItemReply.Success Then
                For Each item As LKVisionWorkflowItemModel In LKVisionWorkflowItemReply.ModelList
                    Dim ItemVM As New LKVisionWorkflowItemViewModel
                    ItemVM.LKVisionWorkflowItemModel = item
                    VisionWorkflowItemLK.Add(ItemVM)
                Next
            Else
                VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)()
            End If
            ' Raised after the workflow item list is filled, so the available choices and the
            ' display name are re-read against the new rows.
            RaisePropertyChanged("AvailableVisionWorkflowItemLK")
            RaisePropertyChanged("VisionWorkflowItem_DisplayName")
            RaisePropertyChanged("VisionWorkflowItem_DisplayName")
        End If
        Return True
    End Function

End Class
