' Wraps a consultation event service type record so that form controls can bind to it. Each Guid
' or Byte field reads from ItemModel when one is loaded, and otherwise from the typed lookup view
' model. Writes go only into ItemModel, then flag the item, this view model and, when attached,
' the parent collection as modified. Each field has companion label, tooltip, visibility and
' checkbox properties, which ask the user-customisation hooks first and then fall back to language
' strings or view-mode rules. Lookup lists come from the parent collection when there is one, so
' every row of a collection shares them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel


#Region "Class Properties"
    ''' <summary>
    ''' DirectCast gives Nothing when LKViewModel is Nothing and throws InvalidCastException if
    ''' LKViewModel holds some other lookup type. InitLookupViewModel below creates exactly this
    ''' type, so the cast succeeds for lookups built there.
    ''' </summary>
    Public ReadOnly Property LKConsultationEventServiceTypeViewModel As LKConsultationEventServiceTypeViewModel
        Get
            Return DirectCast(LKViewModel, LKConsultationEventServiceTypeViewModel)
        End Get
    End Property

    ''' <summary>
    '''     Returns Root ViewModel for the Component (Consultation or Submission Program)
    ''' </summary>
    ''' <returns></returns>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The root is reached only through the parent collection, so an instance built with a
            ' Nothing collection has no root and returns Nothing.
            Return ParentCollection?.RootViewModel
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Every field is assigned before InitialiseViewModel runs, so initialisation already sees the
    ''' parent, model, lookup view model, attach flag and item type. The null-conditional leaves
    ''' ParentViewModel as Nothing when no collection is passed.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventServiceTypeViewModelCollection,
                   Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' An attached instance enlists itself in the parent's VmList during construction. With
        ' Attach False the collection never lists this row, and the field setters below also skip
        ' flagging the collection as modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ConsultationEventServiceTypes"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Overrides the base hook with an empty lookup view model of the matching type, backed by a
    ''' fresh lookup model, so the typed LKConsultationEventServiceTypeViewModel cast above
    ''' succeeds.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        LKViewModel = New LKConsultationEventServiceTypeViewModel() With {.LKConsultationEventServiceTypeModel = New LKConsultationEventServiceTypeModel()}
    End Sub

#End Region

#Region "Attach Collection LK Properties"

    ''' <summary>
    ''' A parented instance reads the collection's shared list, so all rows see the same audition
    ''' lookups; only a standalone instance reads its own m_AuditionLK.
    ''' </summary>
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AuditionLK
            Else
                Return m_AuditionLK
            End If
        End Get
        Set
            ' The setter writes m_AuditionLK even when a parent exists, so for a parented row a
            ' value set here is not what the getter returns. The change notification raised is
            ' "Audition", not the property's own name.
            If Me.ChangePropertyValue(Of List(Of LKAuditionViewModel))(m_AuditionLK, value, "") = True Then
                RaisePropertyChanged("Audition")

            End If
        End Set
    End Property

    ''' <summary>
    ''' A pre-computed available list from GetAvailableLK wins over filtering. ToList returns a new
    ''' List, so callers cannot alter the sequence that GetAvailableLK produced.
    ''' </summary>
    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            Dim LookupList = GetAvailableLK(Of LKAuditionViewModel)()
            If LookupList IsNot Nothing Then
                Return LookupList.ToList()
            Else
                If AuditionLK IsNot Nothing Then
                    ' Without a pre-computed list, the full lookup list is filtered under the key
                    ' "Audition". When there is no lookup list at all, the result is Nothing
                    ' rather than an empty list.
                    Return FilterLookup(Of LKAuditionViewModel)("Audition", AuditionLK)
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same sharing rule as AuditionLK: the parent collection's list when parented, else
    ''' m_CentreLK; the setter always writes m_CentreLK and raises "Centre".
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.CentreLK
            Else
                Return m_CentreLK
            End If
        End Get
        Set
            If Me.ChangePropertyValue(Of List(Of LKCentreViewModel))(m_CentreLK, value, "") = True Then
                RaisePropertyChanged("Centre")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as AvailableAuditionLK: GetAvailableLK's list copied, else CentreLK filtered
    ''' under "Centre", else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            Dim LookupList = GetAvailableLK(Of LKCentreViewModel)()
            If LookupList IsNot Nothing Then
                Return LookupList.ToList()
            Else
                If CentreLK IsNot Nothing Then
                    Return FilterLookup(Of LKCentreViewModel)("Centre", CentreLK)
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same sharing rule as AuditionLK: the parent collection's list when parented, else m_EventLK;
    ''' the setter always writes m_EventLK and raises "Event".
    ''' </summary>
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.EventLK
            Else
                Return m_EventLK
            End If
        End Get
        Set
            If Me.ChangePropertyValue(Of List(Of LKEventViewModel))(m_EventLK, value, "") = True Then
                RaisePropertyChanged("Event")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as AvailableAuditionLK: GetAvailableLK's list copied, else EventLK filtered
    ''' under "Event", else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            Dim LookupList = GetAvailableLK(Of LKEventViewModel)()
            If LookupList IsNot Nothing Then
                Return LookupList.ToList()
            Else
                If EventLK IsNot Nothing Then
                    Return FilterLookup(Of LKEventViewModel)("Event", EventLK)
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property

#End Region

#Region "Model Properties"

    ''' <summary>
    ''' A user-code rule of Hide or Show decides outright. Only Notspecified falls through to the
    ''' view-mode rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read view an empty ExamSession is hidden, since there is nothing to
                    ' display. In every other view mode the field shows even when empty so it can
                    ' be filled in.
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If ExamSession Is Nothing Then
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

    ''' <summary>
    ''' A user-defined tooltip wins; an empty string from UserDefinedToolTip falls back to the
    ''' language string keyed "ExamSession_ToolTip", with the English text as its default.
    ''' </summary>
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("ExamSession")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "ExamSession_ToolTip",
                    "Enter Exam Session")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The getter prefers the loaded ItemModel and consults the lookup view model only when no
    ''' ItemModel exists. If neither exists, it returns Nothing.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "GroupID")>
    Public Property GroupID As Guid?
        Get
            ' In design mode a fixed non-null Guid is returned before any model is touched, so
            ' designer bindings work without a loaded record.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' The null check returns Nothing for an unset GroupID, so an empty model value
                ' never falls through to the lookup view model.
                If ItemModel.GroupID IsNot Nothing Then
                    Return ItemModel.GroupID
                Else
                    Return Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("GroupID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped silently; the lookup view model is
            ' read-only from here.
            If ItemModel IsNot Nothing Then
                ' The value before the change is kept so that PropertyModified receives the old
                ' value alongside the property name.
                Dim PropertyNote = ItemModel.GroupID
                If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") = True Then
                    RaisePropertyChanged("GroupID")
                    ' Visibility is re-raised because in read view GroupID_Visible depends on
                    ' whether GroupID is Nothing. The lookup-selection name is re-raised so any
                    ' bound selector picks up the new Guid.
                    RaisePropertyChanged("GroupID_Visible")
                    RaisePropertyChanged("GroupID_GroupIDLK")
                End If
                ' These steps run even when ChangePropertyValue reports no change, so assigning
                ' the current value still marks the item, this view model and an attached
                ' collection as modified.
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupID", PropertyNote, True)

            End If
        End Set
    End Property


    ''' <summary>
    ''' UserGetLabelDsc supplies a custom caption through retString and reports whether one exists.
    ''' Only when it reports False is the language string "GroupID" used, with "Group ID" as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property GroupID_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("GroupID", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("GroupID",
                    "Group ID")
            End If
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The checkbox mirrors whether a GroupID is set, so clearing the Guid elsewhere also unchecks
    ''' it.
    ''' </summary>
    Public Property GroupID_IsChecked As Boolean
        Get
            Return GroupID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state before the change is recorded for PropertyModified.
            Dim PropertyValue = GroupID IsNot Nothing
            If value = False Then
                ' Unchecking goes through the GroupID setter, so the model change, the modified
                ' flags and the GroupID notifications all happen there.
                GroupID = Nothing
                ' setting external control's value to nothing only changes the value but does not alter the control's visibility
                ' an additional call to re-check visibility is required
            Else
                ' Checking with no available groups only shows a message; GroupID stays Nothing,
                ' so the getter keeps reporting unchecked after the notifications below.
                If AvailableGroupLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {GroupID_Label}",
                                                 "No 'Groups' found. Please close this form and define at least one 'Group' in order to select this option")
                Else
                    ' With groups available, the first one is selected. For example, with three
                    ' available groups, entry 0 becomes the selection, and its Guid is expected to
                    ' reach GroupID through GroupID_GroupLK.
                    GroupID_GroupLK = AvailableGroupLK(0)
                    RaisePropertyChanged("GroupID_GroupLK")

                End If

            End If
            ' Raised on every path, including the no-groups message, so a checkbox the user just
            ' ticked snaps back to the real state.
            RaisePropertyChanged("GroupID_IsChecked")
            RaisePropertyChanged("GroupID_Visible")

            PropertyModified("GroupID_IsChecked", PropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ExamSession_Visible: user code decides first; under Notspecified, read view
    ''' hides an empty GroupID, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If GroupID Is Nothing Then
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

    ''' <summary>
    ''' Same fallback as the other tooltips, keyed "GroupID_ToolTip".
    ''' </summary>
    Public ReadOnly Property GroupID_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("GroupID")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "GroupID_ToolTip",
                    "Enter Group ID")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes follow the GroupID pattern: ItemModel first, lookup view model second,
    ''' design mode a fixed Guid, and writes dropped when no ItemModel exists.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "SchoolID")>
    Public Property SchoolID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SchoolID IsNot Nothing Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("SchoolID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim PropertyNote = ItemModel.SchoolID
                ' On a real change the field, its visibility and its lookup-selection binding are
                ' all re-raised. Modification flags below are set regardless.
                If ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID") = True Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_Visible")
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SchoolID", PropertyNote, True)

            End If
        End Set
    End Property


    Public ReadOnly Property SchoolID_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("SchoolID", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("SchoolID",
                    "School ID")
            End If
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The checkbox is True exactly when SchoolID holds a value.
    ''' </summary>
    Public Property SchoolID_IsChecked As Boolean
        Get
            Return SchoolID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyValue = SchoolID IsNot Nothing
            ' Only unchecking acts here. Ticking the box assigns no school, so the getter still
            ' reads False and the raised notification returns the checkbox to unchecked until
            ' SchoolID is set some other way.
            If value = False Then
                SchoolID = Nothing
                ' setting external control's value to nothing only changes the value but does not alter the control's visibility
                ' an additional call to re-check visibility is required
            End If
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")

            PropertyModified("SchoolID_IsChecked", PropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Read view hides an empty SchoolID under Notspecified; other view modes always show it.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If SchoolID Is Nothing Then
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

    ''' <summary>
    ''' Custom tooltip first, else the language string "SchoolID_ToolTip".
    ''' </summary>
    Public ReadOnly Property SchoolID_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("SchoolID")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "SchoolID_ToolTip",
                    "Enter School ID")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' Same read and write order as GroupID; the setter also refreshes the
    ''' ServiceType_ServiceTypeLK binding.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ServiceType")>
    Public Property ServiceType As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ServiceType IsNot Nothing Then
                    Return ItemModel.ServiceType
                Else
                    Return Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("ServiceType")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim PropertyNote = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") = True Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_Visible")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ServiceType", PropertyNote, True)

            End If
        End Set
    End Property


    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("ServiceType", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceType",
                    "Service Type")
            End If
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The checkbox is derived from ServiceType being non-Nothing, so it has no state of its own.
    ''' </summary>
    Public Property ServiceType_IsChecked As Boolean
        Get
            Return ServiceType IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyValue = ServiceType IsNot Nothing
            If value = False Then
                ServiceType = Nothing
                ' setting external control's value to nothing only changes the value but does not alter the control's visibility
                ' an additional call to re-check visibility is required
            Else
                ' When no service types are available, a message is shown and ServiceType is left
                ' unchanged.
                If AvailableServiceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {ServiceType_Label}",
                                                 "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    ' Otherwise the first available service type is chosen as the default
                    ' selection.
                    ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")

                End If

            End If
            ' Raised on every branch so the checkbox and visibility always reflect the actual
            ' ServiceType afterwards.
            RaisePropertyChanged("ServiceType_IsChecked")
            RaisePropertyChanged("ServiceType_Visible")

            PropertyModified("ServiceType_IsChecked", PropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under Notspecified, read view hides the field only when ServiceType is Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If ServiceType Is Nothing Then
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

    ''' <summary>
    ''' Custom tooltip first, else the language string "ServiceType_ToolTip".
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("ServiceType")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "ServiceType_ToolTip",
                    "Enter Service Type")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' A formatting rule supplied through UserGetFormattedValue takes precedence. Its text is
    ''' returned as is when the hook reports a match.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Formatted As String
        Get
            Dim value As String = ""
            Dim fieldFound = UserGetFormattedValue("ServiceTypeCategory", value)
            If fieldFound = False Then
                Dim ServiceTypeCategoryValue = ServiceTypeCategory

                value = ""
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid fields, the getter hands back ItemModel.ServiceTypeCategory directly, and
    ''' design mode yields 1 instead of a Guid.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte?
        Get
            If IsDesignMode Then Return CByte(1)
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Byte?)("ServiceTypeCategory")
            End If
            Return Nothing
        End Get
        Set(value As Byte?)
            ' Assigning Nothing is ignored entirely: nothing is changed, raised or flagged. So the
            ' category cannot be cleared through this property, and there is no IsChecked
            ' companion for it.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old category is kept as a nullable Byte to pass to PropertyModified.
                Dim PropertyNote As Byte? = ItemModel.ServiceTypeCategory
                ' Only a non-Nothing value reaches this line, so value.Value cannot throw here.
                If ChangePropertyValue(ItemModel.ServiceTypeCategory, value.Value, "ServiceTypeCategory") = True Then
                    RaisePropertyChanged("ServiceTypeCategory")
                    ' The formatted text derives from this value, so it is re-raised together with
                    ' it.
                    RaisePropertyChanged("ServiceTypeCategory_Formatted")

                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ServiceTypeCategory", PropertyNote, True)

            End If
        End Set
    End Property


    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("ServiceTypeCategory", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeCategory",
                    "Service Type Category")
            End If
            Return retString
        End Get
    End Property


    ''' <summary>
    ''' Under Notspecified the category is shown in every view mode, read view included, even when
    ''' it is Nothing. Only a user-code Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditViewModeEnum.ReadView
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Custom tooltip first, else the language string "ServiceTypeCategory_ToolTip".
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("ServiceTypeCategory")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "ServiceTypeCategory_ToolTip",
                    "Enter Service Type Category")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' Same read and write order as GroupID; a real change also refreshes Study_StudyLK.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "Study")>
    Public Property Study As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Study IsNot Nothing Then
                    Return ItemModel.Study
                Else
                    Return Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("Study")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim PropertyNote = ItemModel.Study
                If ChangePropertyValue(ItemModel.Study, value, "Study") = True Then
                    RaisePropertyChanged("Study")
                    RaisePropertyChanged("Study_Visible")
                    RaisePropertyChanged("Study_StudyLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Study", PropertyNote, True)

            End If
        End Set
    End Property


    Public ReadOnly Property Study_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("Study", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Study",
                    "Study")
            End If
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The checkbox reflects whether Study currently holds a value.
    ''' </summary>
    Public Property Study_IsChecked As Boolean
        Get
            Return Study IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyValue = Study IsNot Nothing
            If value = False Then
                Study = Nothing
                ' setting external control's value to nothing only changes the value but does not alter the control's visibility
                ' an additional call to re-check visibility is required
            Else
                ' With no studies available, the message explains why ticking had no effect, and
                ' Study stays Nothing.
                If AvailableStudyLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {Study_Label}",
                                                 "No 'Studys' found. Please close this form and define at least one 'Study' in order to select this option")
                Else
                    ' Otherwise the first available study becomes the selection.
                    Study_StudyLK = AvailableStudyLK(0)
                    RaisePropertyChanged("Study_StudyLK")

                End If

            End If
            ' These notifications fire on every path so the checkbox never stays ticked while
            ' Study is Nothing.
            RaisePropertyChanged("Study_IsChecked")
            RaisePropertyChanged("Study_Visible")

            PropertyModified("Study_IsChecked", PropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In read view an empty Study is hidden under Notspecified; in other modes it is always shown.
    ''' </summary>
    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If Study Is Nothing Then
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

    ''' <summary>
    ''' Custom tooltip first, else the language string "Study_ToolTip".
    ''' </summary>
    Public ReadOnly Property Study_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("Study")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "Study_ToolTip",
                    "Enter Study")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' Same read and write order as GroupID; a real change also refreshes TeacherID_TeacherIDLK.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TeacherID IsNot Nothing Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("TeacherID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim PropertyNote = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") = True Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("TeacherID", PropertyNote, True)

            End If
        End Set
    End Property


    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("TeacherID", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TeacherID",
                    "Teacher ID")
            End If
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The checkbox is computed from TeacherID, so setting TeacherID elsewhere updates it.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyValue = TeacherID IsNot Nothing
            If value = False Then
                TeacherID = Nothing
                ' setting external control's value to nothing only changes the value but does not alter the control's visibility
                ' an additional call to re-check visibility is required
            Else
                ' With no teachers available, ticking shows a message and leaves TeacherID
                ' unchanged.
                If AvailableTeacherLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {TeacherID_Label}",
                                                 "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    ' Otherwise the first available teacher is selected, and TeacherID_TeacherLK
                    ' is re-raised for its selector.
                    TeacherID_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")

                End If

            End If
            ' Raised on every path so the checkbox reflects TeacherID after the attempt.
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")

            PropertyModified("TeacherID_IsChecked", PropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In read view under Notspecified, TeacherID is visible only when it holds a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If TeacherID Is Nothing Then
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

    ''' <summary>
    ''' Custom tooltip first, else the language string "TeacherID_ToolTip".
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("TeacherID")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "TeacherID_ToolTip",
                    "Enter Teacher ID")
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' Same read and write order as GroupID, but a change raises only the field and its visibility;
    ''' no lookup-selection notification is raised for VenueID.
    ''' </summary>
    <VSEditor("tblConsultationEventServiceType", "VenueID")>
    Public Property VenueID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.VenueID IsNot Nothing Then
                    Return ItemModel.VenueID
                Else
                    Return Nothing
                End If
            ElseIf LKConsultationEventServiceTypeViewModel IsNot Nothing Then
                Return LKConsultationEventServiceTypeViewModel.GetValue(Of Guid?)("VenueID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim PropertyNote = ItemModel.VenueID
                If ChangePropertyValue(ItemModel.VenueID, value, "VenueID") = True Then
                    RaisePropertyChanged("VenueID")
                    RaisePropertyChanged("VenueID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VenueID", PropertyNote, True)

            End If
        End Set
    End Property


    Public ReadOnly Property VenueID_Label() As String
        Get
            Dim retString = ""
            Dim fieldFound = UserGetLabelDsc("VenueID", retString)
            If fieldFound = False Then
                retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("VenueID",
                    "Venue ID")
            End If
            Return retString
        End Get
    End Property

    ''' <summary>
    ''' The checkbox is True exactly when VenueID holds a value.
    ''' </summary>
    Public Property VenueID_IsChecked As Boolean
        Get
            Return VenueID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyValue = VenueID IsNot Nothing
            ' Only unchecking clears the venue. Ticking the box assigns nothing, so the getter
            ' keeps returning False until VenueID is set directly.
            If value = False Then
                VenueID = Nothing
                ' setting external control's value to nothing only changes the value but does not alter the control's visibility
                ' an additional call to re-check visibility is required

            End If
            RaisePropertyChanged("VenueID_IsChecked")
            RaisePropertyChanged("VenueID_Visible")

            PropertyModified("VenueID_IsChecked", PropertyValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under Notspecified, read view hides an empty VenueID; every other mode shows it.
    ''' </summary>
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.EditViewModeEnum.ReadView Then
                        If VenueID Is Nothing Then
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

    ''' <summary>
    ''' Custom tooltip first, else the language string "VenueID_ToolTip", with "Enter Venue ID" as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property VenueID_ToolTip() As String
        Get
            Dim retString = UserDefinedToolTip("VenueID")
            If retString = "" Then retString = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString(
                    "VenueID_ToolTip",
                    "Enter Venue ID")
            Return retString
        End Get
    End Property

#End Region

End Class
