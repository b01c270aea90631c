' Exposes the bindable fields of one subsidy record. Each stored property reads from the loaded
' SubsidyModel first. If none is loaded it reads the lookup view model's value, and otherwise it
' uses a default. In design mode it returns a fixed sample value instead. Writes go only into a
' loaded model and mark the model, the view model and an attached parent collection as modified
' before reporting through PropertyModified. Each stored property has _Label, _Visible and
' _ToolTip companions, which consult overridable user hooks first and then fall back to language
' strings and view-mode rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SubsidyViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed access to the base's ParentListCollection. It is Nothing for a stand-alone item, and
    ''' the setters touch it only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As SubsidyViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base's ItemModelBase. Assigning here replaces the model that every
    ''' stored property reads from and writes to.
    ''' </summary>
    Public Property ItemModel As SubsidyModel
        Get
            Return ItemModelBase
        End Get
        Set(value As SubsidyModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Property for SubsidyArchive
    ''' </summary>
    ''' <value>System.Boolean</value>
    ''' <returns>System.Boolean</returns>
    <VSEditor("tblSubsidy", "Archive")>
    Public Property Archive As Boolean
        Get
            ' In design mode no model or lookup is consulted, and each property returns a fixed
            ' sample value, here False.
            If IsDesignMode Then
                Return False
            Else
                ' Read order is loaded model, then the lookup view model's "Archive" value, then
                ' False. Before GetItemAsync has run, the lookup row's value is shown.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Archive
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Boolean)("Archive")
                    End If
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writes go only to a loaded model. With ItemModel Nothing, the assignment is dropped
            ' and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified receives the old value, for
                ' example True when Archive is switched from True to False.
                Dim PreviousValue As Boolean = ItemModel.Archive
                ' The notification fires only when ChangePropertyValue reports a change. The
                ' modified marks that follow run on every call, so assigning an unchanged value
                ' still flags the item and its collection as modified.
                If ChangePropertyValue(ItemModel.Archive, value, NameOf(ItemModel.Archive)) Then
                    RaisePropertyChanged("Archive")
                End If
                ItemModel.MarkAsModified()
                ' Matches the constructor, which joins the collection's VmList only when Attach is
                ' True. A detached item never flags the collection.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Archive", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc gets the first say. When it returns False, the language lookup
            ' supplies the text, with the English default as fallback.
            If Not UserGetLabelDsc("Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' UserCodeCheckVisibility overrides everything: Hide and Show are final, Notspecified
            ' falls through to the view mode, and any other result hides the field.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For Archive every view mode, including DataMissing, shows the field. Without
                    ' a user override it is therefore always visible.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            ' A user-defined tooltip wins unless it is empty. VB string equality treats Nothing as
            ' equal to "", so Nothing also falls back to the language string.
            Dim ToolTip As String = UserDefinedToolTip("Archive")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for FromSchoolYear
    ''' </summary>
    ''' <value>System.Byte</value>
    ''' <returns>System.Byte</returns>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public Property FromSchoolYear As Byte
        Get
            If IsDesignMode Then
                ' The design-mode sample year is 1. When nothing is loaded the fallback is 0,
                ' which the school-year helpers read and write as an unset year.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FromSchoolYear
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Byte)("FromSchoolYear")
                    End If
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' Writing 0 here clears the restriction the same way the school-year helpers do. This
            ' setter raises "FromSchoolYear" only, not FromSchoolYear_SchoolYearLK.
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Byte = ItemModel.FromSchoolYear
                If ChangePropertyValue(ItemModel.FromSchoolYear, value, NameOf(ItemModel.FromSchoolYear)) Then
                    RaisePropertyChanged("FromSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the name, the byte value held before the change and
                ' True. For example, moving from 0 to 3 reports 0.
                PropertyModified("FromSchoolYear", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromSchoolYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FromSchoolYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_Visible As Boolean
        Get
            ' Same rule as the other flags: a user hook result decides, and otherwise every view
            ' mode shows the field.
            Select Case UserCodeCheckVisibility("FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FromSchoolYear")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("FromSchoolYear_ToolTip", "Enter From School Year")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyLimitToOne
    ''' </summary>
    ''' <value>System.Boolean</value>
    ''' <returns>System.Boolean</returns>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public Property LimitToOne As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' Read order is loaded model, then the lookup's "LimitToOne" value, then False.
                ' The lookup keys match the property names for every field except Subsidy.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LimitToOne
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Boolean)("LimitToOne")
                    End If
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean = ItemModel.LimitToOne
                ' Like the other setters, this marks the item modified even when LimitToOne
                ' already held the value.
                If ChangePropertyValue(ItemModel.LimitToOne, value, NameOf(ItemModel.LimitToOne)) Then
                    RaisePropertyChanged("LimitToOne")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LimitToOne", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LimitToOne_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LimitToOne", LabelDsc) Then
                ' Falls back to the language key "LimitToOne" with default "Limit To One" when no
                ' user label is supplied.
                LabelDsc = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LimitToOne_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LimitToOne")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("LimitToOne_ToolTip", "Enter Limit To One")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyOfferApplicants
    ''' </summary>
    ''' <value>System.Boolean</value>
    ''' <returns>System.Boolean</returns>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public Property OfferApplicants As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' Read order is loaded model, then the lookup's "OfferApplicants" value, then
                ' False.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.OfferApplicants
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Boolean)("OfferApplicants")
                    End If
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean = ItemModel.OfferApplicants
                ' The notification is raised only for a real change. The item is marked modified
                ' on every call that finds a loaded model.
                If ChangePropertyValue(ItemModel.OfferApplicants, value, NameOf(ItemModel.OfferApplicants)) Then
                    RaisePropertyChanged("OfferApplicants")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("OfferApplicants", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OfferApplicants_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("OfferApplicants", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferApplicants_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("OfferApplicants")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("OfferApplicants_ToolTip", "Enter Offer Applicants")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidySchoolID
    ''' </summary>
    ''' <value>System.Guid</value>
    ''' <returns>System.Guid</returns>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public Property SchoolID As Guid
        Get
            If IsDesignMode Then
                ' Nothing for a Guid is Guid.Empty, so design mode and the no-source fallback both
                ' return the empty Guid.
                Return Nothing
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SchoolID
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Guid)("SchoolID")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Guid = ItemModel.SchoolID
                ' A real change raises SchoolID_SchoolIDLK alongside SchoolID, so anything bound
                ' to that name re-reads it.
                If ChangePropertyValue(ItemModel.SchoolID, value, NameOf(ItemModel.SchoolID)) Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SchoolID", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SchoolID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SchoolID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyID
    ''' </summary>
    ''' <value>System.Guid</value>
    ''' <returns>System.Guid</returns>
    <VSEditor("tblSubsidy", "Subsidy")>
    Public Property Subsidy As Guid
        Get
            If IsDesignMode Then
                ' Returns Guid.Empty in design mode.
                Return Nothing
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Subsidy
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        ' The lookup holds the id under "ID", not "Subsidy". With no model loaded,
                        ' this value is what GetItemAsync() and EnsureItemLoadedAsync pass to the
                        ' proxy.
                        Return LKSubsidyViewModel.GetValue(Of Guid)("ID")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Guid = ItemModel.Subsidy
                ' The id written here is what UpdateLKDataAsync copies into the sync model and
                ' passes to DeleteSubsidyToSyncAsync. Changing it on a loaded item changes which
                ' record the sync calls refer to.
                If ChangePropertyValue(ItemModel.Subsidy, value, NameOf(ItemModel.Subsidy)) Then
                    RaisePropertyChanged("Subsidy")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Subsidy", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Subsidy", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Subsidy")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyCoversHire
    ''' </summary>
    ''' <value>System.Boolean</value>
    ''' <returns>System.Boolean</returns>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public Property SubsidyCoversHire As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyCoversHire
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        ' Read order is loaded model, then the lookup's "SubsidyCoversHire" value,
                        ' then False.
                        Return LKSubsidyViewModel.GetValue(Of Boolean)("SubsidyCoversHire")
                    End If
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean = ItemModel.SubsidyCoversHire
                ' No derived property depends on this flag, so only its own name is raised.
                If ChangePropertyValue(ItemModel.SubsidyCoversHire, value, NameOf(ItemModel.SubsidyCoversHire)) Then
                    RaisePropertyChanged("SubsidyCoversHire")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SubsidyCoversHire", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyCoversHire_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyCoversHire", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversHire_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyCoversHire")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyCoversHire_ToolTip", "Enter Subsidy Covers Hire")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyCoversOutOfSchoolActivity
    ''' </summary>
    ''' <value>System.Boolean</value>
    ''' <returns>System.Boolean</returns>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public Property SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyCoversOutOfSchoolActivity
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        ' Read order is loaded model, then the lookup's
                        ' "SubsidyCoversOutOfSchoolActivity" value, then False.
                        Return LKSubsidyViewModel.GetValue(Of Boolean)("SubsidyCoversOutOfSchoolActivity")
                    End If
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean = ItemModel.SubsidyCoversOutOfSchoolActivity
                ' As with the other coverage flags, an unchanged value still marks the model and
                ' an attached collection modified.
                If ChangePropertyValue(ItemModel.SubsidyCoversOutOfSchoolActivity, value, NameOf(ItemModel.SubsidyCoversOutOfSchoolActivity)) Then
                    RaisePropertyChanged("SubsidyCoversOutOfSchoolActivity")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SubsidyCoversOutOfSchoolActivity", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyCoversOutOfSchoolActivity", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversOutOfSchoolActivity_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyCoversOutOfSchoolActivity")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity_ToolTip", "Enter Subsidy Covers Out Of School Activity")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyCoversTuition
    ''' </summary>
    ''' <value>System.Boolean</value>
    ''' <returns>System.Boolean</returns>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public Property SubsidyCoversTuition As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyCoversTuition
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        ' Read order is loaded model, then the lookup's "SubsidyCoversTuition"
                        ' value, then False.
                        Return LKSubsidyViewModel.GetValue(Of Boolean)("SubsidyCoversTuition")
                    End If
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean = ItemModel.SubsidyCoversTuition
                ' The old value goes to PropertyModified even when no change is reported.
                If ChangePropertyValue(ItemModel.SubsidyCoversTuition, value, NameOf(ItemModel.SubsidyCoversTuition)) Then
                    RaisePropertyChanged("SubsidyCoversTuition")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SubsidyCoversTuition", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyCoversTuition_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyCoversTuition", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversTuition_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyCoversTuition")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyCoversTuition_ToolTip", "Enter Subsidy Covers Tuition")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyDsc
    ''' </summary>
    ''' <value>System.String</value>
    ''' <returns>System.String</returns>
    <VSEditor("tblSubsidy", "SubsidyDsc", maxlength:=50)>
    Public Property SubsidyDsc As String
        Get
            If IsDesignMode Then
                ' Design mode shows a placeholder string instead of a real description.
                Return "(SubsidyDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyDsc
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of String)("SubsidyDsc")
                    End If
                    ' With no model and no lookup this returns Nothing. The None-mode visibility
                    ' check treats Nothing as empty and hides the field.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' String setters differ from the others: Nothing is ignored entirely, so it cannot
            ' clear the description and nothing is marked modified. An empty string "" is accepted
            ' and stored.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim PreviousValue As String = ItemModel.SubsidyDsc
            If ChangePropertyValue(ItemModel.SubsidyDsc, value, NameOf(ItemModel.SubsidyDsc)) Then
                RaisePropertyChanged("SubsidyDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SubsidyDsc", PreviousValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            ' In None mode an empty or Nothing description hides the field. For
                            ' example, "" hides it and "Bursary" shows it.
                            If SubsidyDsc = "" Then Return False Else Return True
                        ' The listed modes and the Else case both show the field. DataMissing
                        ' falls into Else, so every mode except None always shows it.
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent, TortenixCoreEnums.ViewModeEnum.EditNew, TortenixCoreEnums.ViewModeEnum.EditExisting, TortenixCoreEnums.ViewModeEnum.EditNewConfirm, TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyDsc_ToolTip", "Enter Subsidy")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyFullDsc
    ''' </summary>
    ''' <value>System.String</value>
    ''' <returns>System.String</returns>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", maxlength:=500)>
    Public Property SubsidyFullDsc As String
        Get
            If IsDesignMode Then
                ' Design mode shows a placeholder string for the full description.
                Return "(SubsidyFullDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyFullDsc
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of String)("SubsidyFullDsc")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value or an unloaded model exits before any modified mark. An empty string
            ' is stored and counts as a change when it differs.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim PreviousValue As String = ItemModel.SubsidyFullDsc
            If ChangePropertyValue(ItemModel.SubsidyFullDsc, value, NameOf(ItemModel.SubsidyFullDsc)) Then
                RaisePropertyChanged("SubsidyFullDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SubsidyFullDsc", PreviousValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyFullDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyFullDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            ' As for SubsidyDsc, None mode hides an empty or Nothing full
                            ' description and shows it otherwise.
                            If SubsidyFullDsc = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent, TortenixCoreEnums.ViewModeEnum.EditNew, TortenixCoreEnums.ViewModeEnum.EditExisting, TortenixCoreEnums.ViewModeEnum.EditNewConfirm, TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyFullDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyFullDsc_ToolTip", "Enter Subsidy Full")
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property SubsidyType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The user hook is tried first. The override in the Helpers part passes "SubsidyType"
            ' to the base, so the base decides whether the fixed texts below are used.
            If UserGetFormattedValue("SubsidyType", FormattedValue) Then Return FormattedValue
            ' Codes other than "P" and "V", for example "X", give "". These texts are fixed
            ' English, not language lookups.
            If SubsidyType Is Nothing Then Return ""
            Select Case SubsidyType
                Case "P" : Return "Percentage Subsidy"
                Case "V" : Return "Value Subsidy"
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidySubsidyType
    ''' </summary>
    ''' <value>System.String</value>
    ''' <returns>System.String</returns>
    <VSEditor("tblSubsidy", "SubsidyType", maxlength:=1)>
    Public Property SubsidyType As String
        Get
            If IsDesignMode Then
                ' The design-mode sample is "P", so in a designer IsPercentage is True and
                ' SubsidyValue is formatted as a percentage.
                Return "P"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyType
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of String)("SubsidyType")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored without marking anything. Any other string is stored unchecked,
            ' even though SelectedSubsidyType only ever writes "P" or "V".
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim PreviousValue As String = ItemModel.SubsidyType
            If ChangePropertyValue(ItemModel.SubsidyType, value, NameOf(ItemModel.SubsidyType)) Then
                ' Only SubsidyType_Formatted is raised alongside. SubsidyPath, IsPercentage and
                ' SubsidyValue_Formatted refresh only when the change comes through
                ' SelectedSubsidyType.
                RaisePropertyChanged("SubsidyType")
                RaisePropertyChanged("SubsidyType_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SubsidyType", PreviousValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            ' In None mode a Nothing or empty type hides the field. Every other
                            ' mode shows it.
                            If SubsidyType = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent, TortenixCoreEnums.ViewModeEnum.EditNew, TortenixCoreEnums.ViewModeEnum.EditExisting, TortenixCoreEnums.ViewModeEnum.EditNewConfirm, TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            ' Decided only by the user hook, with no view-mode check. Notspecified shows the
            ' option and any other result hides it.
            Select Case UserCodeCheckVisibility("SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            ' Same rule as the percentage option: Hide hides it, and Show or Notspecified shows
            ' it.
            Select Case UserCodeCheckVisibility("SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyType")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyType_ToolTip", "Select either Value or Percentage")
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The override in the Helpers part formats by SubsidyType. For example, type "P" with
            ' 7.5 gives "7.50%", and type "V" gives the culture's currency text.
            If UserGetFormattedValue("SubsidyValue", FormattedValue) Then Return FormattedValue
            Return String.Format("{0}", SubsidyValue)
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidySubsidyValue
    ''' </summary>
    ''' <value>System.Single</value>
    ''' <returns>System.Single</returns>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public Property SubsidyValue As Single
        Get
            If IsDesignMode Then
                ' Design-mode sample value is 1.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SubsidyValue
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Single)("SubsidyValue")
                    End If
                    ' Falls back to 0 with no model and no lookup. The None-mode visibility check
                    ' then hides the field.
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Single)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Single = ItemModel.SubsidyValue
                ' A real change also raises SubsidyValue_Formatted, because the formatted text
                ' derives from this value.
                If ChangePropertyValue(ItemModel.SubsidyValue, value, NameOf(ItemModel.SubsidyValue)) Then
                    RaisePropertyChanged("SubsidyValue")
                    RaisePropertyChanged("SubsidyValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SubsidyValue", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.None
                            ' Nothing for a Single is 0, so in None mode a zero value hides the
                            ' field. For example, 0 hides it and 0.01 shows it.
                            If SubsidyValue = Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent, TortenixCoreEnums.ViewModeEnum.EditNew, TortenixCoreEnums.ViewModeEnum.EditExisting, TortenixCoreEnums.ViewModeEnum.EditNewConfirm, TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SubsidyValue")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubsidyValue_ToolTip", "Enter Subsidy Value")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Property for SubsidyToSchoolYear
    ''' </summary>
    ''' <value>System.Byte</value>
    ''' <returns>System.Byte</returns>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public Property ToSchoolYear As Byte
        Get
            If IsDesignMode Then
                ' Design-mode sample year is 1, matching FromSchoolYear.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ToSchoolYear
                Else
                    If LKSubsidyViewModel IsNot Nothing Then
                        Return LKSubsidyViewModel.GetValue(Of Byte)("ToSchoolYear")
                    End If
                    ' 0 with no source, which the school-year helpers read as no restriction.
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Byte = ItemModel.ToSchoolYear
                ' This setter raises only "ToSchoolYear". ToSchoolYear_SchoolYearLK is raised by
                ' the RestrictToSchoolYear_IsChecked setter when the checkbox changes.
                If ChangePropertyValue(ItemModel.ToSchoolYear, value, NameOf(ItemModel.ToSchoolYear)) Then
                    RaisePropertyChanged("ToSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ToSchoolYear", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ToSchoolYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ToSchoolYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every view mode shows the field unless the user hook says otherwise.
                        Case TortenixCoreEnums.ViewModeEnum.None
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataMissing
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.DataPresent
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExisting
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditExistingConfirm
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNew
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditNewConfirm
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ToSchoolYear")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ToSchoolYear_ToolTip", "Enter To School Year")
            End If
            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' The base's LKViewModel, read as LKSubsidyViewModel. It is set from the constructor argument
    ''' or by InitLookupViewModel, and every stored getter falls back to it when no model is loaded.
    ''' </summary>
    Public ReadOnly Property LKSubsidyViewModel As LKSubsidyViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The root comes from the parent collection, so a stand-alone item returns Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
End Class
