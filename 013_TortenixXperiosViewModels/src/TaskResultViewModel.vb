' Presents one task result record to a data-bound form. It wraps a full TaskResultModel when the
' record is loaded for editing, and falls back to a lighter lookup view model when only lookup
' data is present. Each stored field has a value property plus label, visibility and tooltip
' properties that ask user-code overrides first and language defaults second, while the read-only
' RegisterKey_* properties mirror the register key lookup entry currently selected. Loading goes
' through GetItemAsync, which calls LoadLookupsAsync before fetching so the register key list
' exists when the record appears. Saving goes through SaveDataAsync, which sends the model to the
' server and then calls UpdateLKDataAsync to keep the sync store and any on-screen lookup list in
' step.
Imports System.ComponentModel.DataAnnotations
Imports VelneNor.SDKCore.Interfaces
Imports VelneNor.SDKCore.Methods
Imports VelneNor.SDK
Imports Tortenix.Xperios.ViewModels.XperiosViewModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class TaskResultViewModel
    Inherits RecordCardBaseViewModel(Of TaskResultModel)
    
#Region "Property Declarations"
    ''' <summary>
    ''' Every value property reads in the same order: a design-time placeholder, then the loaded
    ''' ItemModel, then the lookup view model, then Nothing, which for a Boolean yields False. The
    ''' lookup fallback lets a lookup-only instance still show field values even though it has no
    ''' ItemModel to edit.
    ''' </summary>
    <VSEditor("tblTaskResult", "AvailableOnline")>
    Public Property AvailableOnline As Boolean
        Get
            ' Returning early in the designer keeps it from touching ItemModel or the lookup
            ' model, neither of which exists there.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.AvailableOnline
            End If
            ' The lookup model is read by field name, so the string must match the lookup model's
            ' field name exactly.
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Boolean)("AvailableOnline")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Writes only reach ItemModel; on a lookup-only instance the assignment is dropped,
            ' and PropertyModified is not called either.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the field by
                ' reference, so PropertyModified can still report what it was.
                Dim lOldValue As Boolean = ItemModel.AvailableOnline
                ' Bindings are notified only when ChangePropertyValue reports that the value
                ' differed from what was stored.
                If ChangePropertyValue(Of Boolean)(ItemModel.AvailableOnline, value, "AvailableOnline") Then
                    RaisePropertyChanged("AvailableOnline")
                End If
                ' PropertyModified runs even when the value did not change, so overrides such as
                ' the MarkAsDelivered handling further down see every assignment, not only real
                ' changes.
                PropertyModified(Of Boolean)("AvailableOnline", lOldValue)
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Each caption first gives user code a chance to supply its own text, then falls back to the
    ''' translated string keyed by the field name, with the English text as the last resort.
    ''' </summary>
    Public ReadOnly Property AvailableOnline_Label As String
        Get
            Dim ldsc As String = ""
            ' UserGetLabelDsc fills ldsc by reference and returns True only when user code
            ' overrides the caption; any other result replaces ldsc with the language string.
            If Not UserGetLabelDsc("AvailableOnline", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return ldsc
        End Get
    End Property

    ''' <summary>
    ''' Each visibility property is decided first by UserCodeCheckVisibility, which here only
    ''' returns Hide for MakeupRequired; for every other field it yields Notspecified and the
    ''' view-mode rules decide.
    ''' </summary>
    Public ReadOnly Property AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No branch in this Select returns, so in every view mode the field stays
                    ' visible unless user code says otherwise.
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                ' An enum value other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Tooltips follow the caption pattern: a user-defined tip wins, otherwise the language string
    ''' keyed with the _ToolTip suffix is used. A Nothing result also triggers the fallback, because
    ''' Visual Basic treats Nothing as equal to "" in string comparisons.
    ''' </summary>
    Public ReadOnly Property AvailableOnline_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("AvailableOnline")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("AvailableOnline_ToolTip", "Enter Available Online")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' ChargeCustomer uses the same read order, change tracking, caption, visibility and tooltip
    ''' rules as AvailableOnline.
    ''' </summary>
    <VSEditor("tblTaskResult", "ChargeCustomer")>
    Public Property ChargeCustomer As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.ChargeCustomer
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Boolean)("ChargeCustomer")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Boolean = ItemModel.ChargeCustomer
                If ChangePropertyValue(Of Boolean)(ItemModel.ChargeCustomer, value, "ChargeCustomer") Then
                    RaisePropertyChanged("ChargeCustomer")
                End If
                PropertyModified(Of Boolean)("ChargeCustomer", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property ChargeCustomer_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("ChargeCustomer", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("ChargeCustomer", "Charge Customer")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property ChargeCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChargeCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property ChargeCustomer_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("ChargeCustomer")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("ChargeCustomer_ToolTip", "Enter Charge Customer")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' ColourHex is limited to 9 characters by its editor attribute, which is exactly the length of
    ''' the "#FF000000" value that ColourHexResolved falls back to.
    ''' </summary>
    <VSEditor("tblTaskResult", "ColourHex", MaxLength:=9)>
    Public Property ColourHex As String
        Get
            If IsDesignMode Then Return "(ColourHex Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ColourHex
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of String)("ColourHex")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' An assignment of Nothing is ignored entirely, so the stored colour can only be
            ' blanked by assigning an empty string, which OKToSaveAsync then rejects.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim lOldValue As String = ItemModel.ColourHex
                If ChangePropertyValue(Of String)(ItemModel.ColourHex, value, "ColourHex") Then
                    RaisePropertyChanged("ColourHex")
                End If
                PropertyModified(Of String)("ColourHex", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("ColourHex", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an empty colour hides the field. The test is also True
                            ' when ColourHex is Nothing, so a missing colour and an empty one are
                            ' both hidden.
                            If ColourHex = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property ColourHex_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("ColourHex")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("ColourHex_ToolTip", "Enter Colour Hex")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' MakeupRequired is tied to MarkAsDelivered: the PropertyModified override clears it when
    ''' MarkAsDelivered becomes True, and UserCodeCheckVisibility hides it while MarkAsDelivered is
    ''' True.
    ''' </summary>
    <VSEditor("tblTaskResult", "MakeupRequired")>
    Public Property MakeupRequired As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.MakeupRequired
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Boolean)("MakeupRequired")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Boolean = ItemModel.MakeupRequired
                If ChangePropertyValue(Of Boolean)(ItemModel.MakeupRequired, value, "MakeupRequired") Then
                    RaisePropertyChanged("MakeupRequired")
                End If
                PropertyModified(Of Boolean)("MakeupRequired", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property MakeupRequired_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("MakeupRequired", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("MakeupRequired", "Makeup Required")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property MakeupRequired_Visible As Boolean
        Get
            ' This Select is reached only while MarkAsDelivered is False; otherwise
            ' UserCodeCheckVisibility has already returned Hide and the field disappears whatever
            ' the view mode.
            Select Case UserCodeCheckVisibility("MakeupRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property MakeupRequired_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("MakeupRequired")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("MakeupRequired_ToolTip", "Enter Makeup Required")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' Setting MarkAsDelivered has side effects beyond its own field, applied through the
    ''' PropertyModified override.
    ''' </summary>
    <VSEditor("tblTaskResult", "MarkAsDelivered")>
    Public Property MarkAsDelivered As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.MarkAsDelivered
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Boolean)("MarkAsDelivered")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Boolean = ItemModel.MarkAsDelivered
                If ChangePropertyValue(Of Boolean)(ItemModel.MarkAsDelivered, value, "MarkAsDelivered") Then
                    RaisePropertyChanged("MarkAsDelivered")
                End If
                ' This call reaches the override in this class, which may clear MakeupRequired and
                ' always refreshes MakeupRequired_Visible before the base class records the
                ' change.
                PropertyModified(Of Boolean)("MarkAsDelivered", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property MarkAsDelivered_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("MarkAsDelivered", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("MarkAsDelivered", "Mark As Delivered")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property MarkAsDelivered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MarkAsDelivered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property MarkAsDelivered_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("MarkAsDelivered")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("MarkAsDelivered_ToolTip", "Enter Mark As Delivered")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' PayTeacher follows the same pattern as the other Boolean flags, with no extra rules attached
    ''' to it in this class.
    ''' </summary>
    <VSEditor("tblTaskResult", "PayTeacher")>
    Public Property PayTeacher As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.PayTeacher
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Boolean)("PayTeacher")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Boolean = ItemModel.PayTeacher
                If ChangePropertyValue(Of Boolean)(ItemModel.PayTeacher, value, "PayTeacher") Then
                    RaisePropertyChanged("PayTeacher")
                End If
                PropertyModified(Of Boolean)("PayTeacher", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property PayTeacher_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("PayTeacher", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("PayTeacher", "Pay Teacher")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property PayTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property PayTeacher_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("PayTeacher")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("PayTeacher_ToolTip", "Enter Pay Teacher")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' RegisterKey is an optional key into the register key lookup list; Nothing means no register
    ''' key is linked to this task result.
    ''' </summary>
    <VSEditor("tblTaskResult", "RegisterKey")>
    Public Property RegisterKey As Nullable(Of Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches give back ItemModel's own value, so an unset key returns as a
                ' Nullable with no value.
                If ItemModel.RegisterKey IsNot Nothing Then
                    Return ItemModel.RegisterKey
                Else
                    Return Nothing
                End If
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Nullable(Of Guid))("RegisterKey")
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Nullable(Of Guid) = ItemModel.RegisterKey
                ' Besides the key itself, its View-mode visibility and the selected lookup entry
                ' depend on the key, so both are re-announced whenever it changes.
                If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.RegisterKey, value, "RegisterKey") Then
                    RaisePropertyChanged("RegisterKey")
                    RaisePropertyChanged("RegisterKey_Visible")
                    RaisePropertyChanged("RegisterKey_RegisterKeyLK")
                End If
                PropertyModified(Of Nullable(Of Guid))("RegisterKey", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return ldsc
        End Get
    End Property

    ''' <summary>
    ''' RegisterKey_IsChecked has no stored field of its own: it is True exactly when RegisterKey
    ''' has a value, and setting it adds or clears a key.
    ''' </summary>
    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return RegisterKey.HasValue
        End Get
        Set(value As Boolean)
            Dim lOldValue As Boolean = RegisterKey.HasValue
            ' Unchecking clears the key through the RegisterKey setter, which records that change
            ' and raises its own notifications.
            If value = False Then
                RegisterKey = Nothing
            Else
                ' Checking needs a key to choose. If the filtered list is empty the user is told
                ' to define one first; with the caption "Register Key" the message reads "No
                ' 'Register Keys' found...", and the key stays unset. Otherwise the first
                ' available entry is selected. The list comes from RegisterKeyLK, which
                ' LoadLookupsAsync fills, so lookups must be loaded before this setter runs.
                If AvailableRegisterKeyLK.Count = 0 Then
                    DisplayMessage("Select " & Me.RegisterKey_Label, "No '" & Me.RegisterKey_Label & "s' found. Please close this form and define at least one '" & Me.RegisterKey_Label & "' in order to select this option")
                Else
                    RegisterKey_RegisterKeyLK = AvailableRegisterKeyLK(0)
                    RaisePropertyChanged("RegisterKey_RegisterKeyLK")
                End If

            End If
            ' These notifications run on every path, including the one where no key could be
            ' picked, so a checkbox bound here re-reads HasValue and returns to unchecked.
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            ' The old checkbox state is passed along even if it did not change, matching how the
            ' value setters always call PropertyModified.
            PropertyModified(Of Boolean)("RegisterKey_IsChecked", lOldValue)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an unset key hides the field; in the editing modes it
                            ' stays visible so a key can be chosen.
                            If RegisterKey Is Nothing Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("RegisterKey")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' TaskResult is the record's own key; SetRecordID writes it, and UpdateLKDataAsync uses it to
    ''' find and refetch the matching lookup entry.
    ''' </summary>
    <VSEditor("tblTaskResult", "TaskResult")>
    Public Property TaskResult As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.TaskResult
            End If
            ' The lookup model exposes this key under the name ID rather than TaskResult.
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Guid = ItemModel.TaskResult
                If ChangePropertyValue(Of Guid)(ItemModel.TaskResult, value, "TaskResult") Then
                    RaisePropertyChanged("TaskResult")
                End If
                PropertyModified(Of Guid)("TaskResult", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("TaskResult", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property TaskResult_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("TaskResult")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Enter Task Result")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' TaskResultDsc is limited to 30 characters and also serves as the display name when no
    ''' override or lookup model supplies one.
    ''' </summary>
    <VSEditor("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
    Public Property TaskResultDsc As String
        Get
            If IsDesignMode Then Return "(TaskResultDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.TaskResultDsc
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of String)("TaskResultDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim lOldValue As String = ItemModel.TaskResultDsc
                If ChangePropertyValue(Of String)(ItemModel.TaskResultDsc, value, "TaskResultDsc") Then
                    RaisePropertyChanged("TaskResultDsc")
                End If
                PropertyModified(Of String)("TaskResultDsc", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property TaskResultDsc_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("TaskResultDsc", ldsc) = True Then
                ' The translation key differs from TaskResult's, but the English fallback is the
                ' same "Task Result", so both captions read alike unless translated or overridden.
                ldsc = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property TaskResultDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an empty or Nothing description hides the field.
                            If TaskResultDsc = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property TaskResultDsc_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("TaskResultDsc")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("TaskResultDsc_ToolTip", "Enter Task Result")
            Return lTip
        End Get
    End Property
    
    ''' <summary>
    ''' TaskResultFullDsc allows up to 500 characters and, like the short description, ignores
    ''' Nothing assignments.
    ''' </summary>
    <VSEditor("tblTaskResult", "TaskResultFullDsc", MaxLength:=500)>
    Public Property TaskResultFullDsc As String
        Get
            If IsDesignMode Then Return "(TaskResultFullDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.TaskResultFullDsc
            End If
            If LKTaskResultViewModel IsNot Nothing Then Return LKTaskResultViewModel.GetValue(Of String)("TaskResultFullDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim lOldValue As String = ItemModel.TaskResultFullDsc
                If ChangePropertyValue(Of String)(ItemModel.TaskResultFullDsc, value, "TaskResultFullDsc") Then
                    RaisePropertyChanged("TaskResultFullDsc")
                End If
                PropertyModified(Of String)("TaskResultFullDsc", lOldValue)
            End If
        End Set
    End Property
    
    Public ReadOnly Property TaskResultFullDsc_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("TaskResultFullDsc", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("TaskResultFullDsc", "Task Result Full")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property TaskResultFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResultFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an empty or Nothing full description hides the field.
                            If TaskResultFullDsc = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    Public ReadOnly Property TaskResultFullDsc_ToolTip() As String
        Get
            Dim lTip As String = UserDefinedToolTip("TaskResultFullDsc")
            If lTip = "" Then lTip = XperiosLanguage.GetLanguageString("TaskResultFullDsc_ToolTip", "Enter Task Result Full")
            Return lTip
        End Get
    End Property
    
#End Region 'Property Declarations
#Region "Display_Name"
    ''' <summary>
    ''' AbbrvDsc gives a short tag for the record: a user-code abbreviation first, then the lookup
    ''' model's abbreviation, then one derived from DisplayName; the designer sees the fixed text
    ''' "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"
            Dim labbrv As String = GetAbbrv()


            ' An empty result from GetAbbrv means user code did not supply an abbreviation.
            If labbrv = "" Then
                'not overridden
                If LKViewModel Is Nothing Then
                    ' Because this derives from DisplayName, a new record with no description is
                    ' abbreviated from the "Adding New Record" placeholder.
                    labbrv = Tortenix.Xperios.Core.CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    'use lk abbrv property
                    labbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return labbrv
        End Get
    End Property
#End Region
#Region "Properties - Display Name"
    
    ''' <summary>
    ''' DisplayName resolves in order: a user-code name, then the lookup model's name when one is
    ''' attached, then TaskResultDsc.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim lName As String = GetDisplayName()
            If lName = "" Then
                'not overridden
                If LKViewModel Is Nothing Then
                    
                    ' A Nothing description is turned into "" so the emptiness test below covers
                    ' both cases.
                    lName = If(TaskResultDsc Is Nothing, "", TaskResultDsc)
                    If lName = "" Then
                        ' An unsaved new record with no description shows a placeholder; an
                        ' existing record without one returns the empty string.
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Return "Adding New Record"
                        
                    End If
                Else
                    'use lk display name
                    lName = LKViewModel.DisplayName
                End If
            End If
            Return lName
        End Get
    End Property
    
#End Region 'Properties - Display Name
#Region "Properties"
    ''' <summary>
    ''' Exposes the base LKViewModel typed as a task result lookup, so the value getters can read
    ''' fields from a lookup-only instance; it is Nothing until GetLookupItemAsync or other code
    ''' attaches one.
    ''' </summary>
    Public ReadOnly Property LKTaskResultViewModel() As LKTaskResultViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region 'Properties
#Region "Parent View Models"
    ''' <summary>
    ''' Holds whatever SetParentExtractViewModel was given, already cast to this class.
    ''' </summary>
    Private Property ParentExtractViewModel() As TaskResultViewModel
#End Region 'Parent View Models
#Region "Constructors"
    ''' <summary>
    ''' The parameterless constructor runs only base construction: no root or parent is set and
    ''' InitialiseViewModel is not called.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' ComplexViewModel defaults to True when the caller omits it.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New
        
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        
        ' Initialisation comes last so it runs with the root, parent and complex flag already
        ' assigned.
        InitialiseViewModel()
        
    End Sub
    
    ''' <summary>
    ''' Returning True with no work here lets the base class carry on with its own lookup
    ''' processing.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        'lookup values will normally be populated at object create or populate time
        'only do this in this function, if the values change for any reason between load and update
        
        
        Return True 'return false to skip other lookup processing and bug out
    End Function
    
    ''' <summary>
    ''' The argument must be a TaskResultViewModel; CType on any other type throws an
    ''' InvalidCastException.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, TaskResultViewModel)
        
    End Sub
#End Region 'Constructors
#Region "Functions"
    ''' <summary>
    ''' This view model keeps no dependency lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        
        
    End Sub
    
    ''' <summary>
    ''' Going through the TaskResult setter means the key is change-tracked like any edit, and it is
    ''' ignored when no ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        TaskResult = ID
    End Sub

    
#End Region 'Functions
#Region "Properties"
    
    Private m_RegisterKey_RegisterKeyLK As LKRegisterKeyViewModel
    
    ''' <summary>
    ''' RegisterKeyLK holds every register key lookup entry; LoadLookupsAsync replaces it as a whole
    ''' list, and it stays Nothing until that runs.
    ''' </summary>
    Public Property RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    ''' <summary>
    ''' AvailableRegisterKeyLK is the subset offered for selection, produced by the base class's
    ''' FilterLookup under the "RegisterKey" name; it is Nothing while RegisterKeyLK is unloaded.
    ''' </summary>
    Public ReadOnly Property AvailableRegisterKeyLK As List(Of LKRegisterKeyViewModel)
        Get
            If RegisterKeyLK IsNot Nothing Then Return (FilterLookup(Of LKRegisterKeyViewModel)("RegisterKey", RegisterKeyLK))
            Return Nothing
        End Get
    End Property
    
    ''' <summary>
    ''' The RegisterKey_* values are read-only views of the currently selected register key entry,
    ''' used to show its details next to the task result.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public ReadOnly Property RegisterKey_RegisterKeyDsc As String
        Get
            If IsDesignMode Then Return "(RegisterKeyDsc Value)"
            ' The null-conditional operator yields Nothing when no register key entry is selected.
            Return RegisterKey_RegisterKeyLK?.RegisterKeyDsc
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_RegisterKeyDsc_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_RegisterKeyDsc", ldsc) = True Then
                ' The override check uses the prefixed name RegisterKey_RegisterKeyDsc, but the
                ' translation key is the bare field name, so these captions share translations
                ' with the register key's own fields.
                ldsc = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_RegisterKeyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an empty description hides the field; the other modes
                            ' fall through and show it.
                            If RegisterKey_RegisterKeyDsc = "" Then Return False
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
    Public ReadOnly Property RegisterKey_RegisterKeyChar As String
        Get
            If IsDesignMode Then Return "(RegisterKeyChar Value)"
            Return RegisterKey_RegisterKeyLK?.RegisterKeyChar
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_RegisterKeyChar_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_RegisterKeyChar", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_RegisterKeyChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_RegisterKeyChar")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an empty key character hides the field.
                            If RegisterKey_RegisterKeyChar = "" Then Return False
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Boolean mirrors coalesce to False when no register key is selected, so a missing selection
    ''' and an explicit False look the same.
    ''' </summary>
    <VSEditor("tblRegisterKey", "Present")>
    Public ReadOnly Property RegisterKey_Present As Boolean
        Get
            ' Nothing converted to Boolean is False, the same placeholder the other Boolean
            ' properties return in the designer.
            If IsDesignMode Then Return Nothing
            ' If(x?.Present, False) turns the Nothing from a missing selection into False instead
            ' of an empty nullable.
            Return If(RegisterKey_RegisterKeyLK?.Present, False)
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_Present_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_Present", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("Present", "Present")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_Present_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_Present")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Chargeable reports the selected register key's flag, or False when none is selected.
    ''' </summary>
    <VSEditor("tblRegisterKey", "Chargeable")>
    Public ReadOnly Property RegisterKey_Chargeable As Boolean
        Get
            If IsDesignMode Then Return False
            Return If(RegisterKey_RegisterKeyLK?.Chargeable, False)
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_Chargeable_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_Chargeable", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("Chargeable", "Chargeable")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_Chargeable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_Chargeable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' RegisterKey_ColourHex shows the selected register key's own colour, separate from this
    ''' record's ColourHex.
    ''' </summary>
    <VSEditor("tblRegisterKey", "ColourHex", MaxLength:=9)>
    Public ReadOnly Property RegisterKey_ColourHex As String
        Get
            If IsDesignMode Then Return "(ColourHex Value)"
            Return RegisterKey_RegisterKeyLK?.ColourHex
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_ColourHex_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_ColourHex", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                            ' In View mode an empty register key colour hides the field.
                            If RegisterKey_ColourHex = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ParentCanSelect reports the selected register key's flag, or False when none is selected.
    ''' </summary>
    <VSEditor("tblRegisterKey", "ParentCanSelect")>
    Public ReadOnly Property RegisterKey_ParentCanSelect As Boolean
        Get
            If IsDesignMode Then Return False
            Return If(RegisterKey_RegisterKeyLK?.ParentCanSelect, False)
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_ParentCanSelect_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_ParentCanSelect", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("ParentCanSelect", "Parent Can Select")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ParentCanSelect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_ParentCanSelect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' The register key's Archive caption and visibility follow the same override-then-translation
    ''' and visibility rules as the other RegisterKey_* fields.
    ''' </summary>
    Public ReadOnly Property RegisterKey_Archive_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_Archive", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' AbsentReasonProvided reports the selected register key's flag, or False when none is
    ''' selected.
    ''' </summary>
    <VSEditor("tblRegisterKey", "AbsentReasonProvided")>
    Public ReadOnly Property RegisterKey_AbsentReasonProvided As Boolean
        Get
            If IsDesignMode Then Return False
            Return If(RegisterKey_RegisterKeyLK?.AbsentReasonProvided, False)
        End Get
    End Property
    
    Public ReadOnly Property RegisterKey_AbsentReasonProvided_Label As String
        Get
            Dim ldsc As String = ""
            If Not UserGetLabelDsc("RegisterKey_AbsentReasonProvided", ldsc) = True Then
                ldsc = XperiosLanguage.GetLanguageString("AbsentReasonProvided", "Absent Reason Provided")
            End If
            Return ldsc
        End Get
    End Property

    Public ReadOnly Property RegisterKey_AbsentReasonProvided_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey_AbsentReasonProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.View
                        Case PageViewModeEnum.CreateNew
                        Case PageViewModeEnum.Edit
                        Case PageViewModeEnum.Search
                        Case PageViewModeEnum.Lookup
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Gives binding code a colour that is never empty: "" resolves to "#FF000000", and "#FFFFFF"
    ''' passes through unchanged. Nothing also takes the fallback, since Nothing equals "" in this
    ''' comparison.
    ''' </summary>
    Public ReadOnly Property ColourHexResolved As String
        Get
            If ColourHex = "" Then Return "#FF000000" Else Return ColourHex
        End Get
    End Property
    
    ''' <summary>
    ''' The only visibility override in this class: every _Visible property calls it first, and only
    ''' MakeupRequired is ever forced hidden.
    ''' </summary>
    Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "MakeupRequired"
                ' MakeupRequired is hidden while MarkAsDelivered is True; the PropertyModified
                ' override raises MakeupRequired_Visible so bound controls pick this up.
                If MarkAsDelivered = True Then Return TortenixCoreEnums.CheckVisibilityEnum.Hide
        End Select
        ' All other properties, and MakeupRequired while MarkAsDelivered is False, are left to the
        ' view-mode rules.
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Function
    
#End Region 'Properties
#Region "Over riding functions"
    ''' <summary>
    ''' Intercepts change notifications so that setting MarkAsDelivered also updates MakeupRequired
    ''' before the base class records the change.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
        Select Case PropertyName
            Case "MarkAsDelivered"
                ' Clearing goes through the MakeupRequired setter, which makes its own
                ' PropertyModified call; that call falls through this Select to the base. For
                ' example, setting MarkAsDelivered to True with MakeupRequired True leaves
                ' MakeupRequired False and records both changes. Setting MarkAsDelivered to False
                ' leaves MakeupRequired as it was.
                If MarkAsDelivered = True Then MakeupRequired = False
                ' Raised on every MarkAsDelivered assignment because visibility depends on it
                ' through UserCodeCheckVisibility.
                RaisePropertyChanged("MakeupRequired_Visible")
        End Select
        ' The base call comes last so MakeupRequired is already settled when the base class marks
        ' the record modified.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub
#End Region 'Over riding functions
#Region "Base Methods"
    ''' <summary>
    ''' Stores the ID first because the overload it delegates to reads Me.ID to fetch the record.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
        
    End Function
    
    ''' <summary>
    ''' Loads the full record: checks whether a reload is needed, loads lookups, calls the
    ''' before-load hook, fetches the model through TaskResultProxy, then loads linked tables and
    ''' runs the after-load hook.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, an empty reply is returned and the current ItemModel is kept.
        If Await UpdateRequiredAsync() = False Then Return (New ServerReplyContext)
        
        'use global cache for lookups
        LookupsLoaded = Await LoadLookupsAsync()
        
        ' BeforeGetItem runs after lookups are loaded, so the register key list is already in
        ' place when it runs.
        BeforeGetItem()
        
        ' UseMaster is passed to the proxy so the fetch goes to the same data source the view
        ' model is set to use.
        Dim lReply As ServerModelReplyContext(Of TaskResultModel) = Await (New TaskResultProxy(Me.UseMaster)).GetTaskResultModelAsync(Me.ID)
        If lReply.Success = True Then
            ' A successful call with no model means the server has no such record; the reply is
            ' turned into a failure with an explanatory error rather than leaving ItemModel unset
            ' silently.
            If lReply.Model Is Nothing Then
                'record not found on server - possibly deleted
                lReply.ResultInformation = ""
                lReply.Success = False
                lReply.ErrorContext = New ErrorContext(String.Format("TaskResult with ID {0} not found", Me.ID))
                Return lReply.ToServerReplyContext()
            End If
            ' ItemModel is assigned before the linked-table and after-load steps so they work on
            ' the freshly loaded record.
            Me.ItemModel = lReply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is reset after the load hooks so the loaded record starts unmodified,
            ' whatever those hooks changed.
            Modified = False
        End If
        ' A failed proxy call returns its own error unchanged, and ItemModel keeps its previous
        ' value.
        Return lReply.ToServerReplyContext()
    End Function
    
    ''' <summary>
    ''' Loads only the lightweight lookup form of the record, for screens that need to show it but
    ''' not edit it.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' If a lookup model is already attached, nothing is fetched and an empty reply is
        ' returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        ' The Using block disposes the proxy once the reply has been read.
        Using lTaskResultProxy As New TaskResultProxy(Me.UseMaster)
            Dim lResult As ServerLKModelReplyContext(Of LKTaskResultModel) = Await lTaskResultProxy.TaskResultLookupItemAsync(Me.ID)
            If lResult.Success = True Then
                ' The value getters fall back to this lookup view model whenever no ItemModel is
                ' loaded.
                LKViewModel = New LKTaskResultViewModel With {.LKTaskResultModel = lResult.Model}
                Await LoadLookupsAsync()
            End If
            Return lResult
        End Using
        
    End Function
    
    ''' <summary>
    ''' This record has no linked tables, so an already completed empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    
    ''' <summary>
    ''' Saves in stages: pre-update user code, the server update, post-update user code, refresh of
    ''' lookup data, then a final user-code hook. A failure at any stage returns its reply and skips
    ''' the stages after it.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim lResult As ServerReplyContext
        lResult = Await BeforeUpdateProcessUserCodeAsync()
        ' A failed pre-update check stops the save before anything is sent.
        If lResult.Success = False Then Return lResult
        
        Dim lTaskResultProxy As New TaskResultProxy(Me.UseMaster)
        Dim lLkTaskResultCollection As LKTaskResultViewModelCollection = Nothing
        ' When the model has no pending add, edit or delete, the server is not called and only the
        ' final hook runs.
        If ItemModel.IsAddedOrModifiedOrDeleted = True Then
            lResult = Await BeforeUpdateUserCodeAsync()
            ' UpdateStages and UpdateProgress are advanced around the server call so progress
            ' displays can follow the save.
            UpdateStages += 1
            lResult = Await lTaskResultProxy.UpdateTaskResultModelAsync(ItemModel)
            UpdateProgress += 1
            If lResult.Success = True Then
                lResult = Await AfterUpdateUserCodeAsync()
                If lResult.Success = True Then
                    ' Modified is cleared only once both the server update and the post-update
                    ' user code have succeeded.
                    Modified = False
                    
                    'Update LK Data for Vms
                    lLkTaskResultCollection = Nothing
                    ' The console's current lookup collection is used only when it holds task
                    ' results; otherwise the collection stays Nothing and UpdateLKDataAsync just
                    ' updates the sync store.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKTaskResultViewModelCollection Then
                        lLkTaskResultCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKTaskResultViewModelCollection)
                    End If
                    Await UpdateLKDataAsync(lTaskResultProxy, lLkTaskResultCollection)
                    ' Refreshing makes the on-screen lookup list reflect any entry that
                    ' UpdateLKDataAsync added, replaced or removed.
                    If lLkTaskResultCollection IsNot Nothing Then lLkTaskResultCollection.RefreshLookupList()
                    RaisePropertyChanged("LKViewModel")
                    ' This runs after UpdateLKDataAsync, which reads ItemModel's WasAdded,
                    ' WasModified and WasDeleted flags to decide what to do.
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If
        ' When nothing was changed, lResult still holds the pre-update reply, so the final hook
        ' runs as long as that succeeded.
        If lResult.Success = True Then lResult = Await AfterUpdateProcessUserCodeAsync()
        Return lResult
    End Function
    
    ''' <summary>
    ''' Brings local copies in line with a save just made: added or modified records are written to
    ''' the sync store and reflected in the given lookup collection, and deleted ones are removed
    ''' from both.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal TaskResultProxy As TaskResultProxy, ByVal LKTaskResultViewModelCollection As LKTaskResultViewModelCollection) As Task
        If ItemModel.WasAddedOrModified = True Then
            'update localise the lk model and if required - update the lk collection
            Dim lModel As TaskResultModel
            
            
            ' A fresh model is built from the view model's current values rather than passing
            ' ItemModel itself, so the sync store gets a plain copy of the saved fields.
            lModel = New TaskResultModel With {
            .TaskResult = Me.TaskResult,
            .TaskResultDsc = Me.TaskResultDsc,
            .TaskResultFullDsc = Me.TaskResultFullDsc,
            .MarkAsDelivered = Me.MarkAsDelivered,
            .PayTeacher = Me.PayTeacher,
            .ChargeCustomer = Me.ChargeCustomer,
            .MakeupRequired = Me.MakeupRequired,
            .ColourHex = Me.ColourHex,
            .AvailableOnline = Me.AvailableOnline,
            .RegisterKey = Me.RegisterKey}
            ' Archive is carried over too, so the synced copy keeps the record's archive state.
            lModel.Archive = Me.Archive
            
            
            ' The sync store is updated before the lookup entry is refetched, so the refetch comes
            ' after the new values have been written.
            Await TaskResultProxy.UpdateTaskResultToSyncAsync(True, lModel)
            If LKTaskResultViewModelCollection IsNot Nothing Then
                ' The lookup form is fetched by the record key, so the on-screen list holds the
                ' server's own lookup data rather than values built here.
                Dim lLkReply As ServerLKModelReplyContext(Of LKTaskResultModel) = Await TaskResultProxy.TaskResultLookupItemAsync(Me.TaskResult)
                If lLkReply.Success = True AndAlso lLkReply.Model IsNot Nothing Then
                    
                    Dim lLkTaskResultModel As LKTaskResultModel = lLkReply.Model
                    ' A newly added record gets a new lookup entry, appended and made current so
                    ' the list shows the record just created.
                    If ItemModel.WasAdded Then
                        ' Without a list to append to, the function ends here and no current entry
                        ' is set.
                        If LKTaskResultViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim lLKTaskResultViewModel As New LKTaskResultViewModel With {.LKTaskResultModel = lLkTaskResultModel}
                        LKTaskResultViewModelCollection.VMLK.Add(lLKTaskResultViewModel)
                        Await LKTaskResultViewModelCollection.SetCurrentLKViewModelAsync(lLKTaskResultViewModel)
                    Else
                        ' For an edited record the existing entry keeps its place in the list and
                        ' only its model is swapped.
                        If LKTaskResultViewModelCollection IsNot Nothing AndAlso LKTaskResultViewModelCollection.VMLK IsNot Nothing Then
                            ' Entries are matched on ID against this record's TaskResult key; if
                            ' none matches, the list is left as it is.
                            Dim lLKTaskResultViewModel As LKTaskResultViewModel = LKTaskResultViewModelCollection.VMLK.Where(Function(f) f.ID = Me.TaskResult).FirstOrDefault
                            If lLKTaskResultViewModel IsNot Nothing Then lLKTaskResultViewModel.LKTaskResultModel = lLkTaskResultModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted = True Then
            'remove LK record if it is present in the collection
            Dim lLKTaskResultViewModel As LKTaskResultViewModel = Nothing
            Dim lLKTaskResultModel As LKTaskResultModel
            ' For a deleted record the matching entry is removed from the full list first, then
            ' the selection is adjusted.
            If LKTaskResultViewModelCollection IsNot Nothing AndAlso LKTaskResultViewModelCollection.VMLK IsNot Nothing Then
                lLKTaskResultViewModel = LKTaskResultViewModelCollection.VMLK.Where(Function(f) f.ID = Me.TaskResult).FirstOrDefault
                If lLKTaskResultViewModel IsNot Nothing Then
                    lLKTaskResultModel = lLKTaskResultViewModel.LKTaskResultModel
                    
                    
                    LKTaskResultViewModelCollection.VMLK.Remove(lLKTaskResultViewModel)
                End If
                ' With nothing left in the filtered list the current entry is cleared; otherwise
                ' the selection index is set to -1.
                If LKTaskResultViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKTaskResultViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKTaskResultViewModelCollection.SetSelectedAsync(-1)
                End If
                
            End If
            
            ' The sync-store delete runs whether or not a lookup collection was given.
            Await TaskResultProxy.DeleteTaskResultToSyncAsync(True, Me.TaskResult)
        End If
        
    End Function
    
    ''' <summary>
    ''' Same sync-store update as the other overload but with no lookup collection to maintain, for
    ''' callers that show no lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal TaskResultProxy As TaskResultProxy) As Task
        If ItemModel.WasAddedOrModified = True Then
            'update localise the lk model and if required - update the lk collection
            Dim lModel As TaskResultModel
            
            lModel = New TaskResultModel With {
            .TaskResult = Me.TaskResult,
            .TaskResultDsc = Me.TaskResultDsc,
            .TaskResultFullDsc = Me.TaskResultFullDsc,
            .MarkAsDelivered = Me.MarkAsDelivered,
            .PayTeacher = Me.PayTeacher,
            .ChargeCustomer = Me.ChargeCustomer,
            .MakeupRequired = Me.MakeupRequired,
            .ColourHex = Me.ColourHex,
            .AvailableOnline = Me.AvailableOnline,
            .RegisterKey = Me.RegisterKey}
            lModel.Archive = Me.Archive
            
            
            Await TaskResultProxy.UpdateTaskResultToSyncAsync(True, lModel)
        ElseIf ItemModel.WasDeleted = True Then
            Await TaskResultProxy.DeleteTaskResultToSyncAsync(True, Me.TaskResult)
        End If
        
    End Function
    
    ''' <summary>
    ''' Loads the register key lookup list once per instance; later calls skip the fetch but still
    ''' run LoadLookupsCompletedAsync.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while the fetch is
            ' pending does not start another load.
            LookupsLoaded = True
            
            'load lookups required for CanSelect property  (this may be disabled if not needed - default is always true)

            'if this method is overidden and only lookups are required for the display name and associated properties
            'remove /or comment out the lookups required for the CanSelect property  (this may be disabled if not needed - default is always true)

            Dim lModelReply As ServerLKModelListReplyContext(Of LKRegisterKeyModel) = Await (New RegisterKeyProxy(Me.UseMaster)).RegisterKeyLookupAsync().ConfigureAwait(False)
            'must be done using a literal list or concurrency issues will occur
            Dim lVMLK As New List(Of LKRegisterKeyViewModel)
            ' On failure an empty list is stored instead of Nothing, so AvailableRegisterKeyLK
            ' returns an empty list and RegisterKey_IsChecked shows its "none found" message.
            If lModelReply.Success = True Then
                For Each lModel In lModelReply.ModelList
                    lVMLK.Add(New LKRegisterKeyViewModel With {.LKRegisterKeyModel = lModel})
                Next lModel
                ' The list is fully built before being assigned, so readers never see it half
                ' filled; this matters because ConfigureAwait(False) may resume the loop on
                ' another thread.
                Me.RegisterKeyLK = lVMLK
            Else
                Me.RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
            End If
            ' These notifications make bindings re-read the now loaded register key data.
            RaisePropertyChanged("AvailableRegisterKeyLK")
            RaisePropertyChanged("RegisterKey_DisplayName")
        End If


        ' Runs on every call, including when the lookups were loaded earlier.
        Await LoadLookupsCompletedAsync()
        ' Always True, so GetItemAsync's assignment leaves LookupsLoaded set to True.
        Return True
        
    End Function
    
    ''' <summary>
    ''' A new record starts white, so it already passes the non-empty colour check in OKToSaveAsync;
    ''' the base defaults run afterwards and can still change it.
    ''' </summary>
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)
        ColourHex = "#FFFFFF"
        
        Return Await MyBase.SetDefaultsAsync()
        
    End Function
    
    ''' <summary>
    ''' Blocks saving when the colour is empty, returning a translated error title and message;
    ''' otherwise the base checks decide.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        ' Nothing also matches here, so a record whose stored colour was never set is rejected as
        ' well.
        If ColourHex = "" Then
            Dim lReply As New ServerReplyContext()
            lReply.SetError(XperiosLanguage.GetLanguageString("ColourHexError", "Colour Hex Error"), XperiosLanguage.GetLanguageString("ColourHexMessage", "Colour Hex cannot be nothing"))
            Return lReply
        End If
        ' This record's own rule is checked first; only when it passes do the base class's save
        ' checks run.
        Return Await MyBase.OKToSaveAsync()
        
    End Function
#End Region 'Base Methods
    
End Class
