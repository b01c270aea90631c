' Exposes one remission record to the UI as bindable properties, each field getting a value
' property plus label, visibility and tooltip companions. Getters read from ItemModel when one is
' loaded, otherwise from LKRemissionViewModel by key, and design mode returns fixed constants
' before either is touched. Setters write only into ItemModel through ChangePropertyValue, raise
' PropertyChanged for the field and for any companion whose result depends on it, then call
' PropertyModified with the value read before the change. Labels, tooltips, formatted text and
' visibility each let the inherited user hooks answer first and fall back to language strings,
' built-in mappings or ViewMode rules. Funding's optional state is driven through
' Funding_IsChecked, which clears Funding or picks the first available lookup entry.
Imports System.ComponentModel
Imports System.Windows.Input

Imports Tortenix.Xperios.Models.RemissionModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.MessagerModule
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.MutationViewModel
Imports Tortenix.Xperios.ViewModels.SelectionViewModel
Imports System.Runtime.CompilerServices

Partial Public Class RemissionViewModel
    Inherits RecordCardBaseViewModel(Of RemissionModel)

#Region "View Model Lookup Lists"
#End Region

#Region "Optional Field BackingFields"
    Private m_Funding_FundingLK As LKFundingViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_RestrictToSchoolYear_IsChecked As Boolean

#End Region

#Region "RemissionModel Properties"

    ''' <summary>
    ''' Builds the pairs from the enum with CoreFunctions.GetEnumList and sorts them by their
    ''' display text rather than by enum value. A new sorted sequence is produced on every read, so
    ''' each access, including the one made by SelectedServiceTypeCategoryGroup, repeats the
    ''' enumeration and the sort.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of ServiceTypeCategoryGroupEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of ServiceTypeCategoryGroupEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges a selector bound to key/text pairs and the plain enum value
    ''' ServiceTypeCategoryGroup, so the selector and the stored group never need to be kept in step
    ''' by hand.
    ''' </summary>
    Public Property SelectedServiceTypeCategoryGroup As KeyValuePair(Of ServiceTypeCategoryGroupEnum, String)
        Get
            ' Finds the pair whose Key equals ServiceTypeCategoryGroup. When nothing matches,
            ' FirstOrDefault yields the default KeyValuePair, whose Value is Nothing, so a bound
            ' selector shows no selection instead of throwing.
            Return Me.ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = Me.ServiceTypeCategoryGroup).FirstOrDefault()
        End Get
        Set(ByVal value As KeyValuePair(Of ServiceTypeCategoryGroupEnum, String))
            ' Only the Key is stored; the display text in value is ignored, so any pair carrying
            ' the same Key selects the same group.
            Me.ServiceTypeCategoryGroup = value.Key
        End Set
    End Property

#Region "AvailableForSchoolsPortal Properties"
    ''' <summary>
    ''' The attribute carries the table and column names for this property. The same getter order
    ''' (design mode, then ItemModel, then LKRemissionViewModel, then a default) and the same setter
    ''' shape repeat for every value property in this file.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public Property AvailableForSchoolsPortal As Boolean
        Get
            ' Checked first so that in a designer the getter returns a constant without reading
            ' ItemModel or the lookup view model at all.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AvailableForSchoolsPortal
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Reached only when no ItemModel is loaded. The lookup key is
                ' NameOf(AvailableForSchoolsPortal), so renaming the property also renames the key
                ' it asks LKRemissionViewModel for.
                Return LKRemissionViewModel.GetValue(Of Boolean)(NameOf(AvailableForSchoolsPortal))
            End If
            ' With neither a model nor a lookup view model the checkbox reads as unchecked.
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' With no ItemModel the setter does nothing: no change, no notification and no
            ' PropertyModified call, so an assignment made before a model is loaded is lost.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue because afterwards ItemModel holds the new
                ' value, and PropertyModified has to receive the earlier one.
                Dim origValue As Boolean = ItemModel.AvailableForSchoolsPortal
                ' PropertyChanged is raised only when ChangePropertyValue returns True, so
                ' assigning the value already held notifies no binding.
                If ChangePropertyValue(ItemModel.AvailableForSchoolsPortal, value, "AvailableForSchoolsPortal") Then RaisePropertyChanged("AvailableForSchoolsPortal")
                ' Called whether or not the value changed, always with the pre-change value and
                ' True.
                PropertyModified("AvailableForSchoolsPortal", origValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableForSchoolsPortal_Label As String
        Get
            ' Starts empty so that the text UserGetLabelDsc supplies, or the language string, is
            ' what gets returned.
            Dim lngTmpLabel As String = ""
            ' The user hook gets first say over the caption; only when it returns False does the
            ' language table supply text for the key "AvailableForSchoolsPortal", with "Available
            ' For Schools Portal" used if the table has no entry.
            If UserGetLabelDsc("AvailableForSchoolsPortal", lngTmpLabel) = False Then
                lngTmpLabel = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property AvailableForSchoolsPortal_Visible() As Boolean
        Get
            ' Visibility is decided in two layers. A Hide or Show answer from
            ' UserCodeCheckVisibility is final; Notspecified defers to ViewMode; any other result
            ' hides the field.
            Select Case UserCodeCheckVisibility("AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this field every known mode shows it and an unrecognised ViewMode shows
                    ' it too, so without a user override it is visible in every mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                ' A result outside the three known values hides the field, the opposite of the
                ' unknown-ViewMode branch above, which shows it.
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AvailableForSchoolsPortal_ToolTip As String
        Get
            ' UserDefinedToolTip is asked first. An empty result, and in VB also Nothing since
            ' Nothing = "" is True, falls back to the key "AvailableForSchoolsPortal_ToolTip"; the
            ' suffix keeps tooltip keys apart from the label key of the same field.
            Dim lngTmpTooltip As String = UserDefinedToolTip("AvailableForSchoolsPortal")
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal_ToolTip", "Enter Available For Schools Portal")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "AvailableOnline Properties"
    ''' <summary>
    ''' Same read and write pattern as AvailableForSchoolsPortal, backed by
    ''' ItemModel.AvailableOnline.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")>
    Public Property AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AvailableOnline
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Lookup key is NameOf(AvailableOnline), taken from the property name.
                Return LKRemissionViewModel.GetValue(Of Boolean)(NameOf(AvailableOnline))
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Outside a loaded model, assignments are dropped without notification.
            If ItemModel IsNot Nothing Then
                Dim origValue As Boolean = ItemModel.AvailableOnline
                ' Only this property's own name is raised; nothing else in this file derives from
                ' AvailableOnline, so no companion needs a refresh.
                If ChangePropertyValue(ItemModel.AvailableOnline, value, "AvailableOnline") Then RaisePropertyChanged("AvailableOnline")
                ' Runs even for a no-op assignment, with origValue captured before
                ' ChangePropertyValue.
                PropertyModified("AvailableOnline", origValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableOnline_Label As String
        Get
            Dim lngTmpLabel As String = ""
            ' User-defined caption wins; the language key is the bare property name, with
            ' "Available Online" used when no translation exists.
            If UserGetLabelDsc("AvailableOnline", lngTmpLabel) = False Then
                lngTmpLabel = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property AvailableOnline_Visible() As Boolean
        Get
            ' Hide and Show from the user hook are final; only Notspecified falls through to the
            ' ViewMode rules.
            Select Case UserCodeCheckVisibility("AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every known ViewMode shows the field, so ViewMode alters nothing here unless
                    ' the user hook overrides it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                ' A visibility result outside the known three hides the field.
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AvailableOnline_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("AvailableOnline")
            ' Empty user tooltip falls back to "AvailableOnline_ToolTip", defaulting to "Enter
            ' Available Online".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("AvailableOnline_ToolTip", "Enter Available Online")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "FromSchoolYear Properties"
    ''' <summary>
    ''' A Byte property, so the bound value must fit 0 to 255 before it can reach the setter.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public Property FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than the 0 used when no data source exists, so the
                ' two cases can be told apart in a designer.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.FromSchoolYear
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Read from the lookup as a Byte by the key NameOf(FromSchoolYear).
                Return LKRemissionViewModel.GetValue(Of Byte)(NameOf(FromSchoolYear))
            End If
            ' Neither ItemModel nor LKRemissionViewModel is set, so 0 is returned.
            Return 0
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim origValue As Byte = ItemModel.FromSchoolYear
                ' Notification only when ChangePropertyValue reports a change; PropertyModified
                ' below still runs with the earlier value.
                If ChangePropertyValue(ItemModel.FromSchoolYear, value, "FromSchoolYear") Then RaisePropertyChanged("FromSchoolYear")
                PropertyModified("FromSchoolYear", origValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromSchoolYear_Label As String
        Get
            Dim lngTmpLabel As String = ""
            ' Caption resolution: user label first, then the language string keyed
            ' "FromSchoolYear" with default "From School Year".
            If UserGetLabelDsc("FromSchoolYear", lngTmpLabel) = False Then
                lngTmpLabel = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_Visible() As Boolean
        Get
            ' Same two-layer visibility decision; with no override and a known ViewMode the field
            ' is always shown.
            Select Case UserCodeCheckVisibility("FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("FromSchoolYear")
            ' Falls back to "FromSchoolYear_ToolTip" when the user hook gives an empty string.
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("FromSchoolYear_ToolTip", "Enter From School Year")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "Funding Properties"
    ''' <summary>
    ''' Nullable Guid: Nothing means no funding is set, which Funding_IsChecked and Funding_Visible
    ''' both read back.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public Property Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Whether or not ItemModel.Funding has a value, the nullable state is passed
                ' through unchanged, so an empty model field reads as Nothing.
                If ItemModel.Funding.HasValue Then
                    Return ItemModel.Funding
                Else
                    Return Nothing
                End If
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' In lookup mode the nullable Guid is read by the key NameOf(Funding), so a
                ' missing funding stays Nothing instead of becoming a Guid.
                Return LKRemissionViewModel.GetValue(Of Guid?)(NameOf(Funding))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified can be given the earlier nullable
                ' value, which may itself be Nothing.
                Dim origValue As Guid? = ItemModel.Funding
                ' On a real change three names are raised: the value, Funding_Visible, whose
                ' EditMode rule tests Funding for Nothing, and Funding_FundingLK, so bindings on
                ' each re-read.
                If ChangePropertyValue(ItemModel.Funding, value, "Funding") Then
                    RaisePropertyChanged("Funding")
                    RaisePropertyChanged("Funding_Visible")
                    RaisePropertyChanged("Funding_FundingLK")
                End If
                ' Called even when the value did not change, as in every setter here.
                PropertyModified("Funding", origValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Funding_Label As String
        Get
            Dim lngTmpLabel As String = ""
            ' User label first, then the language key "Funding" defaulting to "Funding".
            If UserGetLabelDsc("Funding", lngTmpLabel) = False Then
                lngTmpLabel = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return lngTmpLabel
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of whether Funding has a value; it holds no state of its own, so reading it
    ''' always reflects Funding.
    ''' </summary>
    Public Property Funding_IsChecked As Boolean
        Get
            ' True exactly when Funding is not Nothing; e.g. after clearing Funding it reads
            ' False.
            Return (Me.Funding.HasValue)
        End Get
        Set(ByVal value As Boolean)
            ' The checked state before the change, taken from Funding, is what PropertyModified
            ' receives as the original value.
            Dim origValue As Boolean = (Me.Funding.HasValue)
            ' Unchecking clears Funding, which through the Funding setter also refreshes
            ' Funding_Visible and Funding_FundingLK.
            If value = False Then
                Me.Funding = Nothing
            Else
                ' Checking with an empty AvailableFundingLK list cannot pick a funding, so a
                ' message is shown and Funding stays Nothing; the getter then still reads False,
                ' and the raise below lets the checkbox revert.
                If Me.AvailableFundingLK.Count = 0 Then
                    Me.DisplayMessage("Select " & Me.Funding_Label, "No 'Fundings' found. Please close this form and define at least one 'Funding' in order to select this option")
                Else
                    ' Checking picks the first entry of AvailableFundingLK as the default funding
                    ' through Funding_FundingLK; e.g. with three entries, index 0 is chosen
                    ' regardless of which was chosen before.
                    Me.Funding_FundingLK = Me.AvailableFundingLK(0)
                    Me.RaisePropertyChanged("Funding_FundingLK")
                End If
            End If
            ' Raised in every branch, including the failed one, so a bound checkbox re-reads the
            ' real state instead of keeping the click.
            Me.RaisePropertyChanged("Funding_IsChecked")
            Me.RaisePropertyChanged("Funding_Visible")
            ' Always records a modification with the earlier checked state, even when checking
            ' failed and nothing changed.
            Me.PropertyModified("Funding_IsChecked", origValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Funding's visibility follows the usual two layers, except that in EditMode the field hides
    ''' while it has no value.
    ''' </summary>
    Public ReadOnly Property Funding_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' In EditMode an unset Funding hides the field; this is why the
                            ' Funding setter and Funding_IsChecked both raise Funding_Visible.
                            If Me.Funding Is Nothing Then Return False
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Funding_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("Funding")
            ' Empty user tooltip falls back to "Funding_ToolTip" with default "Enter Funding".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("Funding_ToolTip", "Enter Funding")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "Remission Properties"
    ''' <summary>
    ''' Non-nullable Guid for the record itself.
    ''' </summary>
    <VSEditor("tblRemission", "Remission")>
    Public Property Remission As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Remission
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Unlike the other properties, the lookup is read by the key "ID", not by
                ' NameOf(Remission), so this property's name and its lookup key are independent.
                Return LKRemissionViewModel.GetValue(Of Guid)("ID")
            End If
            ' Nothing converts to the default Guid here, since the property type is not nullable.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim origValue As Guid = ItemModel.Remission
                ' Same change-then-notify shape as the other setters; no companion depends on
                ' Remission.
                If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then RaisePropertyChanged("Remission")
                PropertyModified("Remission", origValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Remission_Label As String
        Get
            Dim lngTmpLabel As String = ""
            ' User label first, then language key "Remission" with default "Remission".
            If UserGetLabelDsc("Remission", lngTmpLabel) = False Then
                lngTmpLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property Remission_Visible() As Boolean
        Get
            ' Standard two-layer decision; no mode hides this field by itself.
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("Remission")
            ' Falls back to "Remission_ToolTip", default "Enter Remission".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "RemissionDsc Properties"
    ''' <summary>
    ''' Maxlength 50 is carried in the attribute; the setter itself does not check length.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", Maxlength:=50)>
    Public Property RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionDsc
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Lookup mode reads the text by key NameOf(RemissionDsc).
                Return LKRemissionViewModel.GetValue(Of String)(NameOf(RemissionDsc))
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' An assignment of Nothing is ignored entirely: the model keeps its text and no
            ' PropertyModified is recorded.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim origValue As String = ItemModel.RemissionDsc
                    ' Notification only on a real change; PropertyModified below still runs for an
                    ' equal non-Nothing value.
                    If ChangePropertyValue(ItemModel.RemissionDsc, value, "RemissionDsc") Then RaisePropertyChanged("RemissionDsc")
                    PropertyModified("RemissionDsc", origValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionDsc_Label As String
        Get
            Dim lngTmpLabel As String = ""
            If UserGetLabelDsc("RemissionDsc", lngTmpLabel) = False Then
                ' Default caption is "Remission", the same text as the Remission label, but under
                ' its own key "RemissionDsc", so the two can be translated apart.
                lngTmpLabel = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible() As Boolean
        Get
            ' Two-layer visibility with an EditMode rule based on the text itself.
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' In EditMode an empty description hides the field; because VB treats
                            ' Nothing = "" as True, a Nothing description hides it as well.
                            If RemissionDsc = "" Then Return False
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("RemissionDsc")
            ' Falls back to "RemissionDsc_ToolTip" with default "Enter Remission".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("RemissionDsc_ToolTip", "Enter Remission")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "RemissionFullDsc Properties"
    ''' <summary>
    ''' Maxlength 500 is carried in the attribute; as with RemissionDsc, the setter does not enforce
    ''' it.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", Maxlength:=500)>
    Public Property RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionFullDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionFullDsc
            ElseIf LKRemissionViewModel IsNot Nothing Then
                Return LKRemissionViewModel.GetValue(Of String)(NameOf(RemissionFullDsc))
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected before the model is touched, so a binding cannot clear this
            ' field to Nothing, though it can set it to "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim origValue As String = ItemModel.RemissionFullDsc
                    ' Raises only on a real change; PropertyModified still runs afterwards with
                    ' origValue.
                    If ChangePropertyValue(ItemModel.RemissionFullDsc, value, "RemissionFullDsc") Then RaisePropertyChanged("RemissionFullDsc")
                    PropertyModified("RemissionFullDsc", origValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionFullDsc_Label As String
        Get
            Dim lngTmpLabel As String = ""
            If UserGetLabelDsc("RemissionFullDsc", lngTmpLabel) = False Then
                ' Default caption is "Remission Full" under the key "RemissionFullDsc".
                lngTmpLabel = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property RemissionFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' In EditMode an empty or Nothing full description hides the field,
                            ' the same rule as RemissionDsc.
                            If RemissionFullDsc = "" Then Return False
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionFullDsc_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("RemissionFullDsc")
            ' Falls back to "RemissionFullDsc_ToolTip", default "Enter Remission Full".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("RemissionFullDsc_ToolTip", "Enter Remission Full")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "RemissionType Properties"
    ''' <summary>
    ''' Display text for the one-letter RemissionType code; the RemissionType setter raises this
    ''' name so it refreshes whenever the code changes.
    ''' </summary>
    Public ReadOnly Property RemissionType_Formatted As String
        Get
            Dim tmpStr As String = ""
            ' If the user hook supplies formatted text, that text is returned unchanged and the
            ' built-in mapping below is skipped.
            If UserGetFormattedValue("RemissionType", tmpStr) = False Then
                ' A Nothing code maps to an empty string before the Select Case, so no comparison
                ' is made against Nothing.
                If Me.RemissionType Is Nothing Then
                    tmpStr = ""
                Else
                    ' Maps the code: "P" gives "Percentage Remission", "V" gives "Value
                    ' Remission", and anything else, such as "X" or "", gives an empty string. The
                    ' comparison is exact, so lowercase "p" also gives an empty string.
                    Select Case Me.RemissionType
                        Case "P"
                            tmpStr = "Percentage Remission"
                        Case "V"
                            tmpStr = "Value Remission"
                        Case Else
                            tmpStr = ""
                    End Select
                End If
            End If
            Return tmpStr
        End Get
    End Property

    ''' <summary>
    ''' Maxlength 1 in the attribute matches the single-letter codes "P" and "V" that
    ''' RemissionType_Formatted understands.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", Maxlength:=1)>
    Public Property RemissionType As String
        Get
            'Returns the current value of the property 'RemissionType'.
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "P", which RemissionType_Formatted shows as "Percentage
                ' Remission".
                Return "P"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionType
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Lookup mode reads the code by the literal key "RemissionType".
                Return LKRemissionViewModel.GetValue(Of String)("RemissionType")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            'Set the value of the property 'RemissionType'.
            If value Is Nothing Then Exit Property
            ' A Nothing assignment has already left the property above, so only non-Nothing codes
            ' reach the model.
            If ItemModel IsNot Nothing Then
                Dim origValue As String = ItemModel.RemissionType
                ' On a real change RemissionType_Formatted is raised too, so the displayed text
                ' follows the code.
                If ChangePropertyValue(ItemModel.RemissionType, value, "RemissionType") Then
                    RaisePropertyChanged("RemissionType")
                    RaisePropertyChanged("RemissionType_Formatted")
                End If
                ' Called after any non-Nothing assignment, changed or not, with the earlier code.
                PropertyModified("RemissionType", origValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionType_Label As String
        Get
            Dim lngTmpLabel As String = ""
            ' User label first, then language key "RemissionType" with default "Remission Type".
            If UserGetLabelDsc("RemissionType", lngTmpLabel) = False Then
                lngTmpLabel = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property RemissionType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' In EditMode an empty or Nothing code hides the selector, the same
                            ' empty-text rule as the description fields.
                            If Me.RemissionType = "" Then Return False
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the percentage option alone; it asks the user hook under the name
    ''' "RemissionType_PercentageRemission" and, unlike the field-level rules, never consults
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user override the percentage option is shown in every mode.
                    Return True
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the value option under the name "RemissionType_ValueRemission", so the two
    ''' options can be hidden independently.
    ''' </summary>
    Public ReadOnly Property RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionType_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("RemissionType")
            ' Default tooltip text describes the choice between the two codes rather than a
            ' free-text entry.
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("RemissionType_ToolTip", "Select either Value or Percentage")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "RemissionValue Properties"
    ''' <summary>
    ''' Text form of RemissionValue; the setter raises this name on every real change so it stays
    ''' current.
    ''' </summary>
    Public ReadOnly Property RemissionValue_Formatted As String
        Get
            Dim tmpStr As String = ""
            If UserGetFormattedValue("RemissionValue", tmpStr) = False Then
                ' Without user formatting the Single is formatted by String.Format with the
                ' current culture, e.g. 2.5 gives "2.5" under a dot-decimal culture and "2,5"
                ' under a comma-decimal one, with no fixed number of decimals.
                tmpStr = String.Format("{0}", Me.RemissionValue)
            End If
            Return tmpStr
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionValue")>
    Public Property RemissionValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so a designer preview shows a non-zero value.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionValue
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Lookup mode reads the Single by the literal key "RemissionValue".
                Return LKRemissionViewModel.GetValue(Of Single)("RemissionValue")
            End If
            ' With no data source the value is 0, which in EditMode also hides the field through
            ' RemissionValue_Visible.
            Return 0
        End Get
        Set(ByVal value As Single)
            If ItemModel IsNot Nothing Then
                Dim origValue As Single = ItemModel.RemissionValue
                ' On a real change both the value and RemissionValue_Formatted are raised, since
                ' the formatted text is derived from it.
                If ChangePropertyValue(ItemModel.RemissionValue, value, "RemissionValue") Then
                    RaisePropertyChanged("RemissionValue")
                    RaisePropertyChanged("RemissionValue_Formatted")
                End If
                ' Recorded whether or not the value changed, with the earlier Single.
                PropertyModified("RemissionValue", origValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionValue_Label As String
        Get
            Dim lngTmpLabel As String = ""
            If UserGetLabelDsc("RemissionValue", lngTmpLabel) = False Then
                ' User label first, then language key "RemissionValue" with default "Remission
                ' Value".
                lngTmpLabel = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            ' In EditMode an exact zero hides the field; the test is exact
                            ' equality on a Single, so 0.0001 still shows it.
                            If RemissionValue = 0 Then Return False
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionValue_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("RemissionValue")
            ' Falls back to "RemissionValue_ToolTip", default "Enter Remission Value".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("RemissionValue_ToolTip", "Enter Remission Value")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "RequestEvidence Properties"
    ''' <summary>
    ''' Plain Boolean flag following the same read and write pattern as AvailableOnline.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public Property RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestEvidence
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Lookup mode reads the flag by the key NameOf(RequestEvidence).
                Return LKRemissionViewModel.GetValue(Of Boolean)(NameOf(RequestEvidence))
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim origValue As Boolean = ItemModel.RequestEvidence
                ' Notification only on a real change; nothing else in this file depends on
                ' RequestEvidence.
                If ChangePropertyValue(ItemModel.RequestEvidence, value, "RequestEvidence") Then RaisePropertyChanged("RequestEvidence")
                ' Recorded after every assignment with a loaded model, with the earlier flag.
                PropertyModified("RequestEvidence", origValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RequestEvidence_Label As String
        Get
            Dim lngTmpLabel As String = ""
            If UserGetLabelDsc("RequestEvidence", lngTmpLabel) = False Then
                ' User label first, then language key "RequestEvidence" with default "Request
                ' Evidence".
                lngTmpLabel = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return lngTmpLabel
        End Get
    End Property

    Public ReadOnly Property RequestEvidence_Visible() As Boolean
        Get
            ' Standard two-layer decision; every known and unknown ViewMode shows the field unless
            ' the user hook hides it.
            Select Case UserCodeCheckVisibility("RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ModeEnum.EditMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.ViewMode
                            Return True
                        Case TortenixCoreEnums.ModeEnum.NewMode
                            Return True
                        Case Else
                            Debug.Print("Unknown view mode")
                            Return True
                    End Select
                Case Else
                    Debug.Print("Unknown view mode")
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestEvidence_ToolTip As String
        Get
            Dim lngTmpTooltip As String = UserDefinedToolTip("RequestEvidence")
            ' Falls back to "RequestEvidence_ToolTip", default "Enter Request Evidence".
            If lngTmpTooltip = "" Then lngTmpTooltip = XperiosLanguage.GetLanguageString("RequestEvidence_ToolTip", "Enter Request Evidence")
            Return lngTmpTooltip
        End Get
    End Property
#End Region
#Region "ServiceType Properties"
    ''' <summary>
    ''' Nullable Guid whose getter and setter mirror Funding: Nothing means no service type is set.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public Property ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Passes the model's nullable state through, so an empty model field reads as
                ' Nothing.
                If ItemModel.ServiceType.HasValue Then
                    Return ItemModel.ServiceType
                Else
                    Return Nothing
                End If
            ElseIf LKRemissionViewModel IsNot Nothing Then
                ' Lookup mode reads the nullable Guid by the key NameOf(ServiceType).
                Return LKRemissionViewModel.GetValue(Of Guid?)(NameOf(ServiceType))
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified receives the earlier nullable
                ' value.
                Dim origValue As Guid? = ItemModel.ServiceType
                ' On a real change ServiceType_Visible and ServiceType_ServiceTypeLK are raised
                ' along with the value, so bindings on those names re-read, as with Funding.
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_Visible")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ' Called even for a no-op assignment, matching every other setter in this file.
                PropertyModified("ServiceType", origValue, True)
            End If
        End Set
    End Property

#End Region

#End Region

End Class
