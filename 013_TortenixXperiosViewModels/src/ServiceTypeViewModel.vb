' Backs a record card for a service type: each bindable property reads and writes one field of
' ItemModel and sits beside companion _Label, _Visible and _ToolTip properties that the view binds
' to. Getters return a fixed placeholder in design mode, otherwise the loaded model's value,
' otherwise the same column read by name from the LKServiceTypeViewModel lookup entry. Setters
' write only when ItemModel exists, raise change notifications only when ChangePropertyValue
' reports a change, and then pass the pre-edit value to PropertyModified. Companion properties
' check user overrides first (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip) and
' fall back to GetLanguageString defaults. Enum list properties pair each enum member with display
' text, sort by that text and match the model's stored integer.
Imports System.Net.Http
Imports AppSupportSDK
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.TortenixServiceClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy.XperiosDataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ServiceTypeModel
Imports Tortenix.Xperios.Models.TuitionGroupModel
Imports SkiaSharp
Imports VelneNor.SDK
Imports VelneNor.SDK.Common
Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)

    ''' <summary>
    ''' Held per instance alongside the lookup caches below; no shown member reads or writes it.
    ''' </summary>
    Private _ParentExtractViewModel As ServiceTypeViewModel

    Private _ReportPeriodViewModelCollection As ReportPeriodViewModelCollection

    ''' <summary>
    ''' Lookup lists, one per referenced table, held as typed lookup view models rather than raw
    ''' rows.
    ''' </summary>
    Private _AreaLK As List(Of LKAreaViewModel)
    Private _DepartmentLK As List(Of LKDepartmentViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _NoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private _TeacherActivityTypeLK As List(Of LKTeacherActivityTypeViewModel)
    Private _UserLK As List(Of LKUserViewModel)

    ''' <summary>
    ''' Single lookup entries named after the model column they relate to; Manager and
    ''' AssistantManager both use LKUserViewModel, so they draw from the same kind of entry as
    ''' _UserLK.
    ''' </summary>
    Private m_Area_AreaLK As LKAreaViewModel
    Private m_Department_DepartmentLK As LKDepartmentViewModel
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_NoteOfInterestArea_NoteOfInterestAreaLK As LKNoteOfInterestAreaViewModel
    Private m_ResourceServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_TeacherActivityType_TeacherActivityTypeLK As LKTeacherActivityTypeViewModel
    Private m_Manager_UserLK As LKUserViewModel
    Private m_AssistantManager_UserLK As LKUserViewModel

    ''' <summary>
    ''' MessageContentLoaded is a separate flag from the manager it sits next to, so the pair can
    ''' record loading independently of whether the manager object exists.
    ''' </summary>
    Private MessageContentLoaded As Boolean
    Private m_MessageContentManagerViewModel As MessageContentManagerViewModel
    Private m_NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection

    Private m_HTMLSave As Boolean

#Region "Subs"

#Region "Constructors"


#End Region

#Region "Destructors"

#End Region

#End Region

#Region "Properties"

#Region "Enum Lists and function"

    Public ReadOnly Property ServiceTypeCategoryEnums As IEnumerable(Of KeyValuePair(Of ServiceTypeCategoryEnum, String))
        Get
            ' GetEnumList yields key and display text pairs; ordering by Value sorts the list
            ' alphabetically by text, not by numeric enum value, so list position says nothing
            ' about the stored number.
            Return CoreFunctions.GetEnumList(Of ServiceTypeCategoryEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property


    Public ReadOnly Property SelectedServiceTypeCategory() As KeyValuePair(Of ServiceTypeCategoryEnum, String)
        Get

            ' Matches on the integer form of each key against the model's ServiceTypeCategory
            ' value; for example a stored 3 selects the pair whose key converts to 3. With no
            ' match, FirstOrDefault gives a default pair whose text is Nothing.
            Return ServiceTypeCategoryEnums.Where(Function(x) CInt(x.Key) = ServiceTypeCategory).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property BookingTypeEnums As IEnumerable(Of KeyValuePair(Of BookingTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of BookingTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property
    ''' <summary>
    ''' Unlike the category and start date selections, this one is writable, so a picker can set the
    ''' booking type directly through it.
    ''' </summary>
    Public Property SelectedBookingType() As KeyValuePair(Of BookingTypeEnum, String)
        Get
            Return BookingTypeEnums.Where(Function(x) CInt(x.Key) = BookingType).FirstOrDefault
        End Get
        Set
            ' Only the key is kept; the integer goes into BookingType, and the getter rebuilds the
            ' pair from that integer on the next read.
            BookingType = CInt(Value.Key)
        End Set
    End Property
    Public ReadOnly Property StartDateOptionEnums As IEnumerable(Of KeyValuePair(Of StartDateOptionEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of StartDateOptionEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property
    Public ReadOnly Property SelectedStartDateOption() As KeyValuePair(Of StartDateOptionEnum, String)
        Get
            ' Read-only, so changing the start date option has to go through StartDateOption
            ' itself; this property only reflects it.
            Return StartDateOptionEnums.Where(Function(x) CInt(x.Key) = StartDateOption).FirstOrDefault
        End Get
    End Property
#End Region

#Region "Numeric Variables"


#End Region

#Region "String Variables"

    ''' <summary>
    ''' Tags the property with its table and column name and a 4000 character limit for the editor.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public Property AcceptedText() As String
        Get
            ' The designer has no model loaded, so a literal placeholder lets the bound control
            ' show something.
            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.AcceptedText
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                ' Without a loaded model the value comes from the lookup entry, read by column
                ' name; the string must match the column exactly or the lookup cannot find it.
                Return LKServiceTypeViewModel.GetValue(Of String)("AcceptedText")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing assignment is ignored, so a control that pushes null cannot blank the
            ' field, while an empty string still goes through to the model.
            If Value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                ' The value is captured before ChangePropertyValue runs so that PropertyModified
                ' receives what the field held before the edit.
                Dim m_OrigionalValue = ItemModel.AcceptedText
                ' The notification is raised only when ChangePropertyValue returns True, which
                ' avoids redundant UI refreshes when the same text is assigned again.
                If ChangePropertyValue(Of String)(ItemModel.AcceptedText, Value, "AcceptedText") Then
                    RaisePropertyChanged("AcceptedText")
                End If
                ' Called whether or not the value changed, always with the original value, so the
                ' record of modifications sees every assignment made while a model is loaded.
                PropertyModified(Of String)("AcceptedText", m_OrigionalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcceptedText_Label As String
        Get
            Dim LabelDescription As String = ""
            ' UserGetLabelDsc fills LabelDescription through its second argument and returns False
            ' when the user has defined no label, in which case the language default is used.
            If UserGetLabelDsc("AcceptedText", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Else
                Return LabelDescription
            End If
        End Get
    End Property

    Public ReadOnly Property AcceptedText_Visible As Boolean
        Get
            ' A user rule of Hide or Show wins outright; only Notspecified falls through to the
            ' view mode check.
            Select Case UserCodeCheckVisibility("AcceptedText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            ' VB string comparison treats Nothing as equal to "", so on a new
                            ' record the field stays hidden while it is either Nothing or empty,
                            ' and appears once it has text.
                            Return If(Me.AcceptedText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a visibility result other than the three handled cases, and hides
            ' the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property AcceptedText_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("AcceptedText")
            ' UserDefinedToolTip returning "" or Nothing both match here, because VB compares
            ' Nothing as an empty string, so either falls back to the language default.
            If ToolTipLanguage = "" Then
                Return XperiosLanguage.GetLanguageString("AcceptedText_ToolTip", "Enter Accepted Text")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

#End Region

#Region "Boolean Variables"
    ''' <summary>
    ''' Same read and write pattern as the string properties, applied to a Boolean column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public Property AllowIndividuals() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.AllowIndividuals
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("AllowIndividuals")
            Else
                ' In a Boolean property Nothing converts to False, so with neither a model nor a
                ' lookup entry the getter yields False.
                Return Nothing
            End If
        End Get
        Set
            ' No Nothing guard is needed here, as a Boolean value can never be Nothing.
            If Me.ItemModel IsNot Nothing Then
                Dim m_OrigionalValue = ItemModel.AllowIndividuals
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowIndividuals, Value, "AllowIndividuals") Then
                    RaisePropertyChanged("AllowIndividuals")
                End If
                PropertyModified(Of Boolean)("AllowIndividuals", m_OrigionalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowIndividuals_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("AllowIndividuals", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Else
                Return LabelDescription
            End If
        End Get
    End Property
    Public ReadOnly Property AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowIndividuals")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both view mode branches return True, so unless a user rule hides it this
                    ' checkbox is visible in every mode, including new records.
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AllowIndividuals_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("AllowIndividuals")
            If ToolTipLanguage = "" Then
                Return XperiosLanguage.GetLanguageString("AllowIndividuals_ToolTip", "Enter Allow Individuals")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the AllowIndividuals pattern exactly, for the AllowOrganisations column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public Property AllowOrganisations() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.AllowOrganisations
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("AllowOrganisations")
            Else
                Return Nothing
            End If
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim m_OrigionalValue = ItemModel.AllowOrganisations
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowOrganisations, Value, "AllowOrganisations") Then
                    RaisePropertyChanged("AllowOrganisations")
                End If
                PropertyModified(Of Boolean)("AllowOrganisations", m_OrigionalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowOrganisations_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("AllowOrganisations", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Else
                Return LabelDescription
            End If
        End Get
    End Property
    ''' <summary>
    ''' As with AllowIndividuals, only an explicit Hide rule or an unrecognised visibility result
    ''' makes this field invisible.
    ''' </summary>
    Public ReadOnly Property AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowOrganisations")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AllowOrganisations_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("AllowOrganisations")
            If ToolTipLanguage = "" Then
                Return XperiosLanguage.GetLanguageString("AllowOrganisations_ToolTip", "Enter Allow Organisations")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the AllowIndividuals pattern, for the AllowRequestModification column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public Property AllowRequestModification() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.AllowRequestModification
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("AllowRequestModification")
            Else
                Return Nothing
            End If
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim m_OrigionalValue = ItemModel.AllowRequestModification
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowRequestModification, Value, "AllowRequestModification") Then
                    RaisePropertyChanged("AllowRequestModification")
                End If
                PropertyModified(Of Boolean)("AllowRequestModification", m_OrigionalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowRequestModification_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("AllowRequestModification", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            Else
                Return LabelDescription
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowRequestModification")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AllowRequestModification_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("AllowRequestModification")
            If ToolTipLanguage = "" Then
                Return XperiosLanguage.GetLanguageString("AllowRequestModification_ToolTip", "Enter Allow Request Modification")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the AllowIndividuals pattern, for the AllowRequestWithdrawal column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public Property AllowRequestWithdrawal() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.AllowRequestWithdrawal
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("AllowRequestWithdrawal")
            Else
                Return Nothing
            End If
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim m_OrigionalValue = ItemModel.AllowRequestWithdrawal
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowRequestWithdrawal, Value, "AllowRequestWithdrawal") Then
                    RaisePropertyChanged("AllowRequestWithdrawal")
                End If
                PropertyModified(Of Boolean)("AllowRequestWithdrawal", m_OrigionalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowRequestWithdrawal_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("AllowRequestWithdrawal", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            Else
                Return LabelDescription
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowRequestWithdrawal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AllowRequestWithdrawal_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("AllowRequestWithdrawal")
            If ToolTipLanguage = "" Then
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal_ToolTip", "Enter Allow Request Withdrawal")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

#End Region

#Region "GUID Variables"
    ''' <summary>
    ''' Follows the AcceptedText pattern: a 4000 character text column whose setter ignores Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public Property ApplicationText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationText
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("ApplicationText")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning Nothing leaves the model untouched and raises nothing; assign "" to clear
            ' the text.
            If Value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim m_OrigionalValue = ItemModel.ApplicationText
                If ChangePropertyValue(Of String)(ItemModel.ApplicationText, Value, "ApplicationText") Then
                    RaisePropertyChanged("ApplicationText")
                End If
                PropertyModified(Of String)("ApplicationText", m_OrigionalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationText_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("ApplicationText", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Else
                Return LabelDescription
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            ' On a new record the field stays hidden until it holds text, treating
                            ' Nothing and "" alike.
                            Return If(Me.ApplicationText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationText_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("ApplicationText")
            If ToolTipLanguage = "" Then
                Return XperiosLanguage.GetLanguageString("ApplicationText_ToolTip", "Enter Application Text")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column; Nothing means no area is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public Property Area() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode gets a fixed parsed Guid value rather than Nothing.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' The model value is unwrapped to Guid and rewrapped as Guid? on return; when the
                ' model has no area, Nothing is returned instead.
                If ItemModel.Area IsNot Nothing Then
                    Return CType(ItemModel.Area, Guid)
                Else
                    Return Nothing
                End If
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                ' The lookup fallback reads the column directly as Guid?, so a missing value there
                ' also comes back as Nothing.
                Return LKServiceTypeViewModel.GetValue(Of Guid?)("Area")
            Else
                Return Nothing
            End If
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim m_OrigionalValue = ItemModel.Area
                ' Besides Area itself, Area_Visible and Area_AreaLK are re-raised because
                ' visibility on new records depends on Area being set and the lookup selection is
                ' keyed on this id.
                If ChangePropertyValue(Of Guid?)(ItemModel.Area, Value, "Area") Then
                    RaisePropertyChanged("Area")
                    RaisePropertyChanged("Area_Visible")
                    RaisePropertyChanged("Area_AreaLK")
                End If
                ' Logged with the nullable Guid the model held before the edit, which may be
                ' Nothing.
                PropertyModified(Of Guid?)("Area", m_OrigionalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("Area", LabelDescription) = False Then
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            Else
                Return LabelDescription
            End If
        End Get
    End Property
    ''' <summary>
    ''' Drives an include-area checkbox: it is checked exactly when Area holds a value.
    ''' </summary>
    Public Property Area_IsChecked() As Boolean
        Get
            Return Me.Area IsNot Nothing
        End Get
        Set
            ' Captures the checked state before the change, for PropertyModified below.
            Dim m_OrigionalValue = (Me.Area IsNot Nothing)
            ' Unchecking clears Area through its own setter, which raises that setter's
            ' notifications and logs the Area change separately.
            If Value = False Then
                Me.Area = Nothing
            ElseIf Me.AvailableAreaLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Me.Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
            Else
                ' Checking selects the first available area; for example with three areas
                ' available, index 0 is chosen and the user can change it afterwards.
                Me.Area_AreaLK = AvailableAreaLK.Item(0)
                RaisePropertyChanged("Area_AreaLK")
            End If
            ' Raised on every path, including the empty-list path, so a checkbox the user ticked
            ' re-reads Area and returns to unchecked when nothing could be selected.
            RaisePropertyChanged("Area_IsChecked")
            RaisePropertyChanged("Area_Visible")
            ' Records the checkbox change with its previous Boolean state, separately from any
            ' Area change logged by the Area setter.
            PropertyModified(Of Boolean)("Area_IsChecked", m_OrigionalValue, True)
        End Set
    End Property
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case RecordCardBaseViewModelModeEnum.NewMode
                            ' On a new record the area field is hidden while no area is set;
                            ' checking Area_IsChecked sets one and raises Area_Visible so it
                            ' appears.
                            Return If(Me.Area Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Area_ToolTip As String
        Get
            Dim ToolTipLanguage As String = UserDefinedToolTip("Area")
            If ToolTipLanguage = "" Then
                ' The default tooltip key adds the _ToolTip suffix to the column name, keeping it
                ' apart from the label key.
                Return XperiosLanguage.GetLanguageString("Area_ToolTip", "Enter Area")
            Else
                Return ToolTipLanguage
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the AcceptedText pattern for the AssignmentInfo column, with a 4000 character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public Property AssignmentInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AssignmentInfo Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.AssignmentInfo
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("AssignmentInfo")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning Nothing is ignored here as well, so the stored text survives a null coming
            ' from the view.
            If Value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                ' The pre-edit value is kept so that PropertyModified can log it after
                ' ChangePropertyValue has run.
                Dim m_OrigionalValue = ItemModel.AssignmentInfo
                If ChangePropertyValue(Of String)(ItemModel.AssignmentInfo, Value, "AssignmentInfo") Then
                    RaisePropertyChanged("AssignmentInfo")
                End If
                PropertyModified(Of String)("AssignmentInfo", m_OrigionalValue, True)
            End If
        End Set
    End Property

#End Region

#End Region

End Class
