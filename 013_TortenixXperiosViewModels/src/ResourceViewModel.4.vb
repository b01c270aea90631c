' Provides the bindable resource fields and their checkbox, label, tooltip and visibility
' companions, plus the lists that feed its selectors, for a ResourceViewModel record card. Each
' data getter reads from ItemModel when one is loaded, otherwise from the LKViewModel cast to
' LKResourceViewModel, and returns fixed sample values in design mode. Setters write only to
' ItemModel through ChangePropertyValue, then raise change notifications for the property and the
' companions that depend on it, then report the edit through PropertyModified. Labels, tooltips
' and visibility ask user code first (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility) and fall back to XperiosLanguage strings or to ViewMode rules. The
' ActivityRate_ members are read-only views of the selected ActivityRate_ActivityRateLK entry.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel


    Private m_ResourceLocationType As String = ""

    Public Sub New()
        'Empty Constructor required to create the ViewModel Type

    End Sub

    ''' <summary>
    ''' Builds a view model attached to a root and a parent. The three assignments come before
    ''' InitialiseViewModel, so anything the initialisation reads from the root, the parent or the
    ''' ComplexViewModel flag is already in place.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                Optional ByVal ComplexViewModel As Boolean = True)

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Typed access to the backing field set by SetParentExtractViewModel, so code inside this
    ''' class works with a ResourceViewModel rather than the base interface.
    ''' </summary>
    Private Property ParentExtractViewModel As ResourceViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As ResourceViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' DirectCast needs the argument to be a ResourceViewModel at run time and throws
        ' InvalidCastException for any other record card type; Nothing passes through and clears
        ' the parent.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, ResourceViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Sends the base class's generic record ID into ResourceID, which is this record's key.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.ResourceID = ID
    End Sub

#Region "Resource Properties"
    ''' <summary>
    ''' Checkbox bound to whether ResourceType holds a value. Unchecking clears the type. Checking
    ''' picks the first entry of AvailableResourceTypeLK, or, when that filtered list is empty,
    ''' shows a message and sets nothing.
    ''' </summary>
    Public Property ResourceType_IsChecked As Boolean
        Get
            Return ResourceType.HasValue
        End Get
        Set(value As Boolean)
            ' Keeps the state from before the change so PropertyModified can report the old value.
            Dim wasChecked As Boolean = ResourceType.HasValue

            If Not value Then
                ResourceType = Nothing
            ElseIf AvailableResourceTypeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ResourceType_Label, "No 'Resource Types' found. Please close this form and define at least one 'Resource Type' in order to select this option")
            Else
                ' Setting ResourceType_ResourceTypeLK is what gives ResourceType a value, so
                ' ResourceType_IsChecked reads True afterwards; for example, with filtered types A
                ' and B, A is chosen.
                ResourceType_ResourceTypeLK = AvailableResourceTypeLK(0)
                RaisePropertyChanged("ResourceType_ResourceTypeLK")
            End If

            ' Raised on every path, including the empty-list path where nothing changed, so the
            ' bound checkbox reads the real state again; the visibility flag depends on
            ' ResourceType.HasValue too.
            RaisePropertyChanged("ResourceType_IsChecked")
            RaisePropertyChanged("ResourceType_Visible")
            Me.PropertyModified("ResourceType_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' User code overrides through UserCodeCheckVisibility decide first: Show means visible, and
    ''' any result other than Show or Notspecified means hidden. When user code does not decide, the
    ''' field is hidden only in ViewMode while ResourceType is empty; every other mode shows it so
    ''' it can be filled in.
    ''' </summary>
    Public ReadOnly Property ResourceType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            ' For example, a record with no resource type opened in ViewMode gets
                            ' False, while the same record in any other mode gets True.
                            If Not ResourceType.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' A tooltip from UserDefinedToolTip wins. Otherwise the language string under
    ''' "ResourceType_ToolTip" is used, with "Enter Resource Type" as the default text.
    ''' </summary>
    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim lbl As String = UserDefinedToolTip("ResourceType")

            ' In Visual Basic a Nothing string equals "", so a missing user tooltip falls back
            ' here as well as an empty one.
            If lbl = "" Then
                lbl = XperiosLanguage.GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' The attribute ties this property to the SchoolID column of tblResource for the editor.
    ''' </summary>
    <VSEditor("tblResource", "SchoolID")>
    Public Property SchoolID As Guid?
        Get
            ' Lookups go in order: design-mode sample, loaded ItemModel, the LKResourceViewModel's
            ' stored "SchoolID" value, and finally Nothing when neither source exists.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.SchoolID.HasValue Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKResourceViewModel IsNot Nothing Then
                Return Me.LKResourceViewModel.GetValue(Of Guid?)("SchoolID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Writes are only possible with a loaded ItemModel; when only the LKViewModel is
            ' present, assignments are dropped without error.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.SchoolID

                ' Change notifications fire only when ChangePropertyValue reports a change.
                ' SchoolID_Visible and SchoolID_SchoolIDLK are raised too, because both are worked
                ' out from SchoolID.
                If ChangePropertyValue(Of Guid?)(ItemModel.SchoolID, value, "SchoolID") Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_Visible")
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If

                ' PropertyModified runs after every assignment that reaches this point, whether or
                ' not the value actually changed.
                Me.PropertyModified("SchoolID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills lbl by reference and returns True when user code supplies a label;
    ''' only when it returns False is the language string under "SchoolID" used, defaulting to
    ''' "School ID".
    ''' </summary>
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("SchoolID", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Unlike ResourceType_IsChecked and TeacherID_IsChecked, setting this to True assigns nothing,
    ''' so SchoolID stays empty until a value is chosen elsewhere; setting it to False clears
    ''' SchoolID.
    ''' </summary>
    Public Property SchoolID_IsChecked As Boolean
        Get
            Return SchoolID.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = SchoolID.HasValue

            If Not value Then
                SchoolID = Nothing
            End If

            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            Me.PropertyModified("SchoolID_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ResourceType_Visible, keyed on SchoolID: in ViewMode it is hidden while
    ''' SchoolID is Nothing, unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If Not SchoolID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim lbl As String = UserDefinedToolTip("SchoolID")

            If lbl = "" Then
                lbl = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Linked to tblResource.Supplier, with the editor limited to 100 characters.
    ''' </summary>
    <VSEditor("tblResource", "Supplier", MaxLength:=100)>
    Public Property Supplier As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Supplier Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Supplier
            ElseIf Me.LKResourceViewModel IsNot Nothing Then
                Return Me.LKResourceViewModel.GetValue(Of String)("Supplier")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so assigning Nothing cannot clear Supplier; assigning ""
            ' does pass through to ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Supplier

                If ChangePropertyValue(Of String)(ItemModel.Supplier, value, "Supplier") Then
                    RaisePropertyChanged("Supplier")
                End If

                Me.PropertyModified("Supplier", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Supplier_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("Supplier", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Supplier", "Supplier")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Supplier = "" is True for both Nothing and an empty string in Visual Basic, so in ViewMode a
    ''' record with no supplier hides the field either way.
    ''' </summary>
    Public ReadOnly Property Supplier_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Supplier")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If Supplier = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property Supplier_ToolTip As String
        Get
            Dim lbl As String = UserDefinedToolTip("Supplier")

            If lbl = "" Then
                lbl = XperiosLanguage.GetLanguageString("Supplier_ToolTip", "Enter Supplier")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Linked to tblResource.SuppliersInvoiceNo, with the editor limited to 20 characters.
    ''' </summary>
    <VSEditor("tblResource", "SuppliersInvoiceNo", MaxLength:=20)>
    Public Property SuppliersInvoiceNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SuppliersInvoiceNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SuppliersInvoiceNo
            ElseIf Me.LKResourceViewModel IsNot Nothing Then
                Return Me.LKResourceViewModel.GetValue(Of String)("SuppliersInvoiceNo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Like Supplier, a Nothing value is skipped entirely, with no notification and no
            ' PropertyModified call.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SuppliersInvoiceNo

                If ChangePropertyValue(Of String)(ItemModel.SuppliersInvoiceNo, value, "SuppliersInvoiceNo") Then
                    RaisePropertyChanged("SuppliersInvoiceNo")
                End If

                Me.PropertyModified("SuppliersInvoiceNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SuppliersInvoiceNo_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("SuppliersInvoiceNo", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("SuppliersInvoiceNo", "Suppliers Invoice No")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Hidden in ViewMode when the invoice number is Nothing or empty; otherwise decided by user
    ''' code first, then by the mode.
    ''' </summary>
    Public ReadOnly Property SuppliersInvoiceNo_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SuppliersInvoiceNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If SuppliersInvoiceNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property SuppliersInvoiceNo_ToolTip As String
        Get
            Dim lbl As String = UserDefinedToolTip("SuppliersInvoiceNo")

            If lbl = "" Then
                lbl = XperiosLanguage.GetLanguageString("SuppliersInvoiceNo_ToolTip", "Enter Suppliers Invoice No")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Read in the same order as SchoolID: design-mode sample, then ItemModel, then the "TeacherID"
    ''' value held by LKResourceViewModel, otherwise Nothing.
    ''' </summary>
    <VSEditor("tblResource", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TeacherID.HasValue Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKResourceViewModel IsNot Nothing Then
                Return Me.LKResourceViewModel.GetValue(Of Guid?)("TeacherID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.TeacherID

                ' TeacherID_Visible and TeacherID_TeacherIDLK depend on TeacherID, so they are
                ' refreshed together when the value changes.
                If ChangePropertyValue(Of Guid?)(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If

                Me.PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("TeacherID", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Checking this selects the first teacher from AvailableTeacherLK, so TeacherID gets a value.
    ''' With an empty filtered list a message explains that no teachers exist and TeacherID stays
    ''' unset.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = TeacherID.HasValue

            ' Clearing goes through the TeacherID setter, so ChangePropertyValue, its
            ' notifications and PropertyModified for "TeacherID" also run before the checkbox
            ' notifications below.
            If Not value Then
                TeacherID = Nothing
            ElseIf AvailableTeacherLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
            Else
                TeacherID_TeacherLK = AvailableTeacherLK(0)
                RaisePropertyChanged("TeacherID_TeacherLK")
            End If

            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            Me.PropertyModified("TeacherID_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in ViewMode only while TeacherID has no value, unless UserCodeCheckVisibility returns
    ''' something other than Notspecified.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If Not TeacherID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim lbl As String = UserDefinedToolTip("TeacherID")

            If lbl = "" Then
                lbl = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Linked to tblResource.Variation, with the editor limited to 30 characters.
    ''' </summary>
    <VSEditor("tblResource", "Variation", MaxLength:=30)>
    Public Property Variation As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Variation Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Variation
            ElseIf Me.LKResourceViewModel IsNot Nothing Then
                Return Me.LKResourceViewModel.GetValue(Of String)("Variation")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Only non-Nothing values reach ItemModel; the old value is captured first so
            ' PropertyModified can report it.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Variation

                If ChangePropertyValue(Of String)(ItemModel.Variation, value, "Variation") Then
                    RaisePropertyChanged("Variation")
                End If

                Me.PropertyModified("Variation", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Variation_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("Variation", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Variation", "Variation")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' An empty or Nothing Variation hides the field in ViewMode when user code does not decide.
    ''' </summary>
    Public ReadOnly Property Variation_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Variation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If Variation = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property Variation_ToolTip As String
        Get
            Dim lbl As String = UserDefinedToolTip("Variation")

            If lbl = "" Then
                lbl = XperiosLanguage.GetLanguageString("Variation_ToolTip", "Enter Variation")
            End If

            Return lbl
        End Get

    End Property

    ''' <summary>
    ''' Design mode shows "AB". Otherwise GetAbbrv is tried first; if it returns nothing, the
    ''' abbreviation comes from the LKViewModel when one is attached, or else is built from
    ''' DisplayName by CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim abbrv As String = GetAbbrv()

                If abbrv = "" Then
                    ' Without an LKViewModel the fallback calls DisplayName, which may itself fall
                    ' back to ResourceDsc or to "Adding New Record".
                    If LKViewModel Is Nothing Then
                        abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        abbrv = LKViewModel.AbbrvDsc
                    End If
                End If

                Return abbrv
            End If
        End Get

    End Property

    ''' <summary>
    ''' GetDisplayName is tried first. If it is empty, an attached LKViewModel supplies the name;
    ''' otherwise ResourceDsc is used, with Nothing turned into "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim dsc As String = GetDisplayName()

            If dsc = "" Then
                If LKViewModel Is Nothing Then
                    dsc = If(ResourceDsc Is Nothing, "", ResourceDsc)

                    ' A new, unsaved ItemModel with no description shows "Adding New Record"
                    ' rather than a blank title; a saved record with no description still shows
                    ' "".
                    If dsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        dsc = "Adding New Record"
                    End If
                Else
                    dsc = LKViewModel.DisplayName
                End If
            End If

            Return dsc
        End Get

    End Property

    ''' <summary>
    ''' The LKViewModel as an LKResourceViewModel, read by the data getters when no ItemModel is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property LKResourceViewModel As LKResourceViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException
            ' when it holds a different type.
            Return CType(LKViewModel, LKResourceViewModel)
        End Get

    End Property
#End Region

#Region "LK Handlers"
    ''' <summary>
    ''' Full ActivityRate list as assigned from outside; AvailableActivityRateLK derives the
    ''' selectable subset from it.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Return _ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            _ActivityRateLK = value
        End Set
    End Property
    ''' <summary>
    ''' Passes the full list through FilterLookup under the key "ActivityRate". It returns Nothing,
    ''' not an empty list, while ActivityRateLK is unset, so callers must check for Nothing before
    ''' using Count or an index.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If Me.ActivityRateLK IsNot Nothing Then
                Return FilterLookup("ActivityRate", Me.ActivityRateLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw ResourceGroup entries; AvailableResourceGroupLK filters them under the key
    ''' "ResourceGroup".
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Return _ResourceGroupLK
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            _ResourceGroupLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If Me.ResourceGroupLK IsNot Nothing Then
                Return FilterLookup("ResourceGroup", Me.ResourceGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw ResourceLocation entries; AvailableResourceLocationLK filters them under the key
    ''' "ResourceLocation".
    ''' </summary>
    Public Property ResourceLocationLK As List(Of LKResourceLocationViewModel)
        Get
            Return _ResourceLocationLK
        End Get
        Set(value As List(Of LKResourceLocationViewModel))
            _ResourceLocationLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableResourceLocationLK As List(Of LKResourceLocationViewModel)
        Get
            If Me.ResourceLocationLK IsNot Nothing Then
                Return FilterLookup("ResourceLocation", Me.ResourceLocationLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            Return _ResourceTypeLK
        End Get
        Set(value As List(Of LKResourceTypeViewModel))
            _ResourceTypeLK = value
        End Set
    End Property
    ''' <summary>
    ''' ResourceType_IsChecked reads Count and entry 0 from this list, so it must be set before the
    ''' checkbox is ticked.
    ''' </summary>
    Public ReadOnly Property AvailableResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            If Me.ResourceTypeLK IsNot Nothing Then
                Return FilterLookup("ResourceType", Me.ResourceTypeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            Return _TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            _TeacherLK = value
        End Set
    End Property
    ''' <summary>
    ''' TeacherID_IsChecked uses Count and the first entry of this list when the teacher checkbox is
    ''' ticked.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.TeacherLK IsNot Nothing Then
                Return FilterLookup("Teacher", Me.TeacherLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw ResourceCategory entries; AvailableResourceCategoryLK filters them under the key
    ''' "ResourceCategory".
    ''' </summary>
    Public Property ResourceCategoryLK As List(Of LKResourceCategoryViewModel)
        Get
            Return _ResourceCategoryLK
        End Get
        Set(value As List(Of LKResourceCategoryViewModel))
            _ResourceCategoryLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableResourceCategoryLK As List(Of LKResourceCategoryViewModel)
        Get
            If Me.ResourceCategoryLK IsNot Nothing Then
                Return FilterLookup("ResourceCategory", Me.ResourceCategoryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Raw Repairer entries; AvailableRepairerLK filters them under the key "Repairer".
    ''' </summary>
    Public Property RepairerLK As List(Of LKRepairerViewModel)
        Get
            Return _RepairerLK
        End Get
        Set(value As List(Of LKRepairerViewModel))
            _RepairerLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableRepairerLK As List(Of LKRepairerViewModel)
        Get
            If Me.RepairerLK IsNot Nothing Then
                Return FilterLookup("Repairer", Me.RepairerLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "Activity Rate Property"
    ''' <summary>
    ''' Read-only view of the description of the selected activity rate, tied to
    ''' tblActivityRate.ActivityRateDsc.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"

            Else
                ' The null-conditional operator returns Nothing when no activity rate is selected,
                ' so the Visible check below then treats the description as empty.
                Return ActivityRate_ActivityRateLK?.ActivityRateDsc
            End If
        End Get

    End Property

    ''' <summary>
    ''' The fallback uses the language key "ActivityRateDsc", while user code is asked under
    ''' "ActivityRate_ActivityRateDsc".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("ActivityRate_ActivityRateDsc", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")

            End If

            Return lbl
        End Get

    End Property
    ''' <summary>
    ''' In ViewMode it is hidden when no rate is selected or the rate has no description.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If ActivityRate_ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' A one-character code taken from the selected rate; ActivityRate_ActivityRateType_Formatted
    ''' turns it into display text.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"

            Else
                Return ActivityRate_ActivityRateLK?.ActivityRateType
            End If
        End Get

    End Property

    ''' <summary>
    ''' Text from UserGetFormattedValue wins. Otherwise each known code maps to a fixed English
    ''' description, for example "H" to "Hire Charge" and "S" to "School Billed Tuition Charge",
    ''' without going through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get

            Dim lbl As String = ""

            If Not Me.UserGetFormattedValue("ActivityRate_ActivityRateType", lbl) Then
                ' With no selected rate the code is Nothing, which gives an empty string rather
                ' than falling to the Select Case.
                If ActivityRate_ActivityRateType Is Nothing Then
                    lbl = ""
                Else

                    Select Case ActivityRate_ActivityRateType
                        Case "D"
                            lbl = "Pupil Billed Tuition Charge"
                        Case "G"
                            lbl = "Group Membership Charge"
                        Case "H"
                            lbl = "Hire Charge"
                        Case "S"
                            lbl = "School Billed Tuition Charge"
                        Case "W"
                            lbl = "School Billed Workshop Charge"
                        ' Any code outside D, G, H, S and W shows as an empty string.
                        Case Else
                            lbl = ""
                    End Select

                End If
            End If

            Return lbl
        End Get

    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim lbl As String = ""

            If Not Me.UserGetLabelDsc("ActivityRate_ActivityRateType", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")

            End If

            Return lbl
        End Get

    End Property
    ''' <summary>
    ''' Because Nothing equals "" in Visual Basic, a missing rate and a blank code both hide the
    ''' field in ViewMode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeTypeEnum.ViewMode
                            If ActivityRate_ActivityRateType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Controls whether this rate-type choice is offered. Unlike the field visibilities,
    ''' Notspecified means shown whatever the ViewMode, so only user code can hide the option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Same rule as the DirectTuitionCharge option: shown unless user code returns something other
    ''' than Show or Notspecified.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Same rule: shown unless user code hides it; ViewMode is not consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Same rule: shown unless user code hides it; ViewMode is not consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Same rule: shown unless user code hides it; ViewMode is not consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' One-character charge-basis code of the selected rate, tied to
    ''' tblActivityRate.ActivityRateChargeBasis; design mode returns "H".
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "H"

            Else
                ' Returns Nothing while ActivityRate_ActivityRateLK is Nothing, the same as the
                ' other ActivityRate_ getters.
                Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
            End If
        End Get

    End Property

#End Region
End Class
