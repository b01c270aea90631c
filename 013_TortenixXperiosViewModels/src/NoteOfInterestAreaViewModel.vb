' Exposes the fields of a note-of-interest area record as bindable properties with change
' tracking. Each value getter reads ItemModel when a record is loaded, falls back to the lookup
' entry in LKViewModel, and otherwise returns a default. Setters write only into ItemModel,
' through ChangePropertyValue and PropertyModified. Every field has _Label, _Visible and _ToolTip
' companions that consult user-code overrides before language strings. DisplayName and AbbrvDsc
' build the record's caption, and the constructors and SetRecordID prepare the view model before
' GetItemAsync fills it.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class NoteOfInterestAreaViewModel
	Inherits RecordCardBaseViewModel(Of NoteOfInterestAreaModel)

#Region "Fields"
    ''' <summary>
    ''' This field is set only through SetParentExtractViewModel and holds another view model of
    ''' this same type.
    ''' </summary>
    Private _ParentExtractViewModel As NoteOfInterestAreaViewModel    
#End Region

#Region "Properties"
    ''' <summary>
    ''' Getter order: design mode first, then the loaded ItemModel, then the lookup entry's
    ''' AllowOrganisation value, and finally False.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "AllowOrganisation")>
    Public Property AllowOrganisation() As Boolean
        Get
            ' In design mode a fixed value is returned without touching ItemModel or the lookup
            ' entry.
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AllowOrganisation
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of Boolean)("AllowOrganisation")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' With no ItemModel the assignment is dropped, so setting this on a view model that
            ' holds only a lookup entry has no effect.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.AllowOrganisation
                ' ChangePropertyValue is given the model property, the new value and the field
                ' name. PropertyChanged is raised only when it returns True.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.AllowOrganisation, value, "AllowOrganisation") Then
                    RaisePropertyChanged("AllowOrganisation")
                End If
                ' PropertyModified runs even when the value did not change. It receives the value
                ' held before the assignment.
                Me.PropertyModified(Of Boolean)("AllowOrganisation", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins. When it reports none, the language string keyed by
    ''' the field name is used, with the English text as the default.
    ''' </summary>
    Public ReadOnly Property AllowOrganisation_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AllowOrganisation", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AllowOrganisation", "Allow Organisation")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show result from user code decides outright. When user code leaves it unspecified,
    ''' the field shows in every view mode, and any other result hides it.
    ''' </summary>
    Public ReadOnly Property AllowOrganisation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VMViewMode.ViewOnly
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
    ''' A non-empty user-defined tooltip wins. An empty one falls back to the language string keyed
    ''' by the field name plus the _ToolTip suffix.
    ''' </summary>
    Public ReadOnly Property AllowOrganisation_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("AllowOrganisation")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("AllowOrganisation_ToolTip", "Enter Allow Organisation")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' This is the record key. Without an ItemModel it is read from the lookup entry's ID value,
    ''' which is also what FindNoteOfInterestAreaViewModel compares against.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestArea")>
    Public Property NoteOfInterestArea() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestArea
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of Guid)("ID")
            Else
                Return Guid.Empty
            End If
        End Get
        Set(value As Guid)
            ' SetRecordID writes the key through this setter, so the key is likewise ignored while
            ' no ItemModel is loaded.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.NoteOfInterestArea
                If Me.ChangePropertyValue(Of Guid)(ItemModel.NoteOfInterestArea, value, "NoteOfInterestArea") Then
                    RaisePropertyChanged("NoteOfInterestArea")
                End If
                ' Key changes are reported to PropertyModified in the same way as ordinary field
                ' edits.
                Me.PropertyModified(Of Guid)("NoteOfInterestArea", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoteOfInterestArea_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Same lookup order as the other labels: the user-supplied label first, then the
            ' language string.
            If Not UserGetLabelDsc("NoteOfInterestArea", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_Visible As Boolean
        Get
            ' Unlike the text fields, the key stays visible in view-only mode whatever its value.
            Select Case UserCodeCheckVisibility("NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VMViewMode.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_ToolTip As String
        Get
            ' Falls back to the language text only when the user-defined tooltip comes back empty.
            Dim ToolTipDsc As String = UserDefinedToolTip("NoteOfInterestArea")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("NoteOfInterestArea_ToolTip", "Enter Note Of Interest Area")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 100. The setter itself neither trims nor checks
    ''' the length.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestDsc", MaxLength:=100)>
    Public Property NoteOfInterestDsc() As String
        Get
            If IsDesignMode Then
                Return "(NoteOfInterestDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestDsc
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of String)("NoteOfInterestDsc")
            Else
                ' String getters return Nothing, not an empty string, when neither a record nor a
                ' lookup entry is present.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so this setter can never store Nothing. An empty
            ' string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.NoteOfInterestDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.NoteOfInterestDsc, value, "NoteOfInterestDsc") Then
                    RaisePropertyChanged("NoteOfInterestDsc")
                End If
                ' The old value is taken before ChangePropertyValue runs, so PropertyModified sees
                ' the description as it was before this assignment.
                Me.PropertyModified(Of String)("NoteOfInterestDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoteOfInterestDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("NoteOfInterestDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoteOfInterestDsc", "Note Of Interest")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestDsc_Visible As Boolean
        Get
            ' Only this field and the other two text fields make their default visibility depend
            ' on their content.
            Select Case UserCodeCheckVisibility("NoteOfInterestDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewMode.ViewOnly
                            ' In view-only mode an empty description hides the field. VB string
                            ' equality treats Nothing as empty, so a missing value hides it too.
                            ' In every other mode the field is shown.
                            If NoteOfInterestDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestDsc_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("NoteOfInterestDsc")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("NoteOfInterestDsc_ToolTip", "Enter Note Of Interest")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as NoteOfInterestDsc, with a 4000-character limit recorded in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestFullDsc", MaxLength:=4000)>
    Public Property NoteOfInterestFullDsc() As String
        Get
            If IsDesignMode Then
                Return "(NoteOfInterestFullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestFullDsc
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of String)("NoteOfInterestFullDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Here too, Nothing is ignored and any other string, including an empty one, is passed
            ' on to ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.NoteOfInterestFullDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.NoteOfInterestFullDsc, value, "NoteOfInterestFullDsc") Then
                    RaisePropertyChanged("NoteOfInterestFullDsc")
                End If
                Me.PropertyModified(Of String)("NoteOfInterestFullDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoteOfInterestFullDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("NoteOfInterestFullDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoteOfInterestFullDsc", "Note Of Interest Full")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewMode.ViewOnly
                            ' In view-only mode an empty or Nothing full description hides the
                            ' field. In edit modes it stays visible, so the value can be entered.
                            If NoteOfInterestFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestFullDsc_ToolTip As String
        Get
            ' The tooltip lookup is the same as for the other fields, keyed by this field's name.
            Dim ToolTipDsc As String = UserDefinedToolTip("NoteOfInterestFullDsc")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("NoteOfInterestFullDsc_ToolTip", "Enter Note Of Interest Full")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Progress text also has a 4000-character limit recorded in the attribute, and it resolves
    ''' through the same three-step getter.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestProgressInfo", MaxLength:=4000)>
    Public Property NoteOfInterestProgressInfo() As String
        Get
            If IsDesignMode Then
                Return "(NoteOfInterestProgressInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestProgressInfo
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of String)("NoteOfInterestProgressInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other text setters, Nothing is dropped before any change tracking
            ' happens.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.NoteOfInterestProgressInfo
                If Me.ChangePropertyValue(Of String)(ItemModel.NoteOfInterestProgressInfo, value, "NoteOfInterestProgressInfo") Then
                    RaisePropertyChanged("NoteOfInterestProgressInfo")
                End If
                Me.PropertyModified(Of String)("NoteOfInterestProgressInfo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoteOfInterestProgressInfo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("NoteOfInterestProgressInfo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoteOfInterestProgressInfo", "Note Of Interest Progress Info")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestProgressInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestProgressInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewMode.ViewOnly
                            ' In view-only mode an empty or Nothing value hides the progress
                            ' field, following the same rule as the two description fields.
                            If NoteOfInterestProgressInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestProgressInfo_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("NoteOfInterestProgressInfo")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("NoteOfInterestProgressInfo_ToolTip", "Enter Note Of Interest Progress Info")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' This is the key of the linked form. The choices offered for it come from
    ''' AvailableTortenixFormLK, which lists only non-archived note-of-interest forms.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "TortenixForm")>
    Public Property TortenixForm() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Read from the loaded record, or from the lookup entry's TortenixForm value when
                ' only a lookup entry is present.
                Return ItemModel.TortenixForm
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of Guid)("TortenixForm")
            Else
                Return Guid.Empty
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TortenixForm
                ' Both change notifications fire only on a real change, while PropertyModified
                ' below runs regardless.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.TortenixForm, value, "TortenixForm") Then
                    RaisePropertyChanged("TortenixForm")
                    ' Everything read through TortenixForm_TortenixFormLK depends on this key, so
                    ' bindings to the selected form are notified as well.
                    RaisePropertyChanged("TortenixForm_TortenixFormLK")
                End If
                Me.PropertyModified(Of Guid)("TortenixForm", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixForm_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TortenixForm", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            ' The form key shows in every view mode unless user code hides it, whether or not a
            ' form is chosen.
            Select Case UserCodeCheckVisibility("TortenixForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VMViewMode.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TortenixForm_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("TortenixForm")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("TortenixForm_ToolTip", "Enter Tortenix Form")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Getter order is the same as for the other flags: design mode, ItemModel, the lookup entry's
    ''' value, then False.
    ''' </summary>
    <VSEditor("tblNoteOfInterestArea", "ServiceTypeNoteOfInterest")>
    Public Property ServiceTypeNoteOfInterest() As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeNoteOfInterest
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of Boolean)("ServiceTypeNoteOfInterest")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Like every setter here, this writes only when ItemModel is loaded, so an unloaded
            ' view model ignores the assignment.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.ServiceTypeNoteOfInterest
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.ServiceTypeNoteOfInterest, value, "ServiceTypeNoteOfInterest") Then
                    RaisePropertyChanged("ServiceTypeNoteOfInterest")
                End If
                Me.PropertyModified(Of Boolean)("ServiceTypeNoteOfInterest", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeNoteOfInterest_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceTypeNoteOfInterest", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeNoteOfInterest", "Service Type Note Of Interest")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeNoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeNoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VMViewMode.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeNoteOfInterest_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ServiceTypeNoteOfInterest")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ServiceTypeNoteOfInterest_ToolTip", "Enter Service Type Note Of Interest")
            End If
            Return ToolTipDsc
        End Get
    End Property

    <VSEditor("tblNoteOfInterestArea", "ShowInCatalog")>
    Public Property ShowInCatalog() As Boolean
        Get
            ' For a view model holding only a lookup entry, this flag comes from the entry's
            ' ShowInCatalog value, and without either source it reads False.
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ShowInCatalog
            ElseIf LKNoteOfInterestAreaViewModel IsNot Nothing Then
                Return LKNoteOfInterestAreaViewModel.GetValue(Of Boolean)("ShowInCatalog")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.ShowInCatalog
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.ShowInCatalog, value, "ShowInCatalog") Then
                    RaisePropertyChanged("ShowInCatalog")
                End If
                Me.PropertyModified(Of Boolean)("ShowInCatalog", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ShowInCatalog_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ShowInCatalog", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ShowInCatalog_Visible As Boolean
        Get
            ' Visibility follows the shared rule: a user-code decision wins, and when unspecified
            ' the flag is always shown.
            Select Case UserCodeCheckVisibility("ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case VMViewMode.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ShowInCatalog_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ShowInCatalog")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ShowInCatalog_ToolTip", "Enter Show In Catalog")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' A non-empty value from GetAbbrv wins. Otherwise the lookup entry supplies its own AbbrvDsc,
    ''' and with no lookup entry CoreFunctions.GetAbbreviation derives one from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then
                Return "AB"
            End If
            Dim Abbrv As String = GetAbbrv()
            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrv
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: GetDisplayName, then the lookup entry's DisplayName, then
    ''' NoteOfInterestDsc. When LKViewModel is set, its DisplayName is used even if a record with a
    ''' description is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Dsc As String = GetDisplayName()
            If Dsc = "" Then
                If LKViewModel Is Nothing Then
                    ' The If turns a Nothing description into an empty string, so the property
                    ' never returns Nothing on this path.
                    Dsc = If(NoteOfInterestDsc Is Nothing, "", NoteOfInterestDsc)
                    ' A new record whose description is still empty shows "Adding New Record". An
                    ' unloaded, unnamed record yields an empty string.
                    If Dsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        Dsc = "Adding New Record"
                    End If
                Else
                    Dsc = LKViewModel.DisplayName
                End If
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' CType leaves Nothing as Nothing, so the field getters can test it before reading. An
    ''' LKViewModel of another type makes the cast throw.
    ''' </summary>
    Public ReadOnly Property LKNoteOfInterestAreaViewModel As LKNoteOfInterestAreaViewModel
        Get
            Return CType(LKViewModel, LKNoteOfInterestAreaViewModel)
        End Get
    End Property

    Private Property ParentExtractViewModel As NoteOfInterestAreaViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As NoteOfInterestAreaViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The parameterless constructor runs only the base constructor. It sets no root or parent and
    ''' does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        ' InitialiseViewModel runs last, after the root, parent and complex flag are assigned, so
        ' it sees them.
        Call MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The CType cast requires a NoteOfInterestAreaViewModel, and any other record card type
        ' throws. Passing Nothing clears the stored parent.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, NoteOfInterestAreaViewModel)
    End Sub
#End Region


#Region "Methods"
    ''' <summary>
    ''' Left empty: like LoadLinkedTablesAsync, which loads nothing, this record keeps no dependency
    ''' lists to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' The key goes through the NoteOfInterestArea setter, so it is tracked by
        ' ChangePropertyValue and PropertyModified, and it is applied only when ItemModel is
        ' loaded.
        Me.NoteOfInterestArea = ID
    End Sub

#End Region
End Class
