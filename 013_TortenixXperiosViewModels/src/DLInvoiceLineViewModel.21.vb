Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Windows 

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "Properties"
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public Property SubsidyTransLineID As Guid?
        Get
            ' Value sources in priority order: designer placeholder, the loaded item model, then
            ' the lookup row, and otherwise Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.SubsidyTransLineID.HasValue Then
                    Return ItemModel.SubsidyTransLineID
                Else
                    Return Nothing
                End If
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("SubsidyTransLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped without error, even though the getter
            ' can still return a value from the lookup view model.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.SubsidyTransLineID
                ' Change notifications fire only when ChangePropertyValue returns True. Visible is
                ' raised too because in view mode it depends on whether an ID is present.
                If ChangePropertyValue(ItemModel.SubsidyTransLineID, value, "SubsidyTransLineID") Then
                    RaisePropertyChanged("SubsidyTransLineID")
                    RaisePropertyChanged("SubsidyTransLineID_Visible")
                    RaisePropertyChanged("SubsidyTransLineID_SubsidyTransLineIDLK")
                End If
                ' These steps run on every assignment, even when ChangePropertyValue reported no
                ' change, so setting the same value still flags the item and its collection as
                ' modified.
                ItemModel.MarkAsModified()
                ' The parent collection is touched only for attached items, so a detached line
                ' never marks a collection as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' OldValue is captured before ChangePropertyValue runs, so the recorded change
                ' holds the value from before this assignment.
                PropertyModified("SubsidyTransLineID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyTransLineID_Label As String
        Get
            Dim Label As String = ""
            ' When UserGetLabelDsc returns False, the label comes from the language resources,
            ' with the English text as the default.
            If Not UserGetLabelDsc("SubsidyTransLineID", Label) Then
                Label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Derived from whether SubsidyTransLineID has a value. There is no separate stored flag.
    ''' </summary>
    Public Property SubsidyTransLineID_IsChecked As Boolean
        Get
            Return SubsidyTransLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = SubsidyTransLineID.HasValue
            ' Only unchecking changes data. Checking the box assigns no ID, so with no ID set,
            ' IsChecked reads back False even after being set to True.
            If Not value Then
                SubsidyTransLineID = Nothing
            End If
            RaisePropertyChanged("SubsidyTransLineID_IsChecked")
            RaisePropertyChanged("SubsidyTransLineID_Visible")
            ' The checkbox change is recorded whether or not the ID was actually cleared.
            PropertyModified("SubsidyTransLineID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyTransLineID_Visible As Boolean
        Get
            ' Hide and Show from user code always win. Only Notspecified falls through to the
            ' default rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode an empty ID hides the field. In other modes it is always shown
                    ' so the user can enter one.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not SubsidyTransLineID.HasValue Then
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

    Public ReadOnly Property SubsidyTransLineID_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("SubsidyTransLineID")
            ' A Nothing result from UserDefinedToolTip also equals "" in VB, so the
            ' language-string fallback applies in both cases.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("SubsidyTransLineID_ToolTip", "Enter Subsidy Trans Line ID")
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base TransID so that reads and writes go through this line's item model or
    ''' lookup row.
    ''' </summary>
    Public Overrides Property TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransID
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("TransID")
            Else
                ' Nothing for a Guid is its default value, Guid.Empty, not a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TransID
                If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")
                    RaisePropertyChanged("TransID_TransIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransID", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("TransID", Label) Then
                Label = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches show the field, so in the Notspecified case TransID is visible
                    ' in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TransID_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("TransID")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineID")>
    Public Property TransLineID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransLineID
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                ' The lookup row exposes this value under the key "ID", not "TransLineID", so this
                ' key must match the lookup model's own field name.
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TransLineID
                If ChangePropertyValue(ItemModel.TransLineID, value, "TransLineID") Then
                    RaisePropertyChanged("TransLineID")
                    RaisePropertyChanged("TransLineID_TransLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransLineID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransLineID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("TransLineID", Label) Then
                Label = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property TransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransLineID_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("TransLineID")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("TransLineID_ToolTip", "Enter Trans Line ID")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public Property TransLineNo As Integer
        Get
            ' Design mode shows line number 1 so the field has sample content in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransLineNo
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                ' Falls back to 0 when neither model is present. The visibility rule below treats
                ' 0 as "no line number" in view mode.
                Return LKDLInvoiceLineViewModel.GetValue(Of Integer)("TransLineNo")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.TransLineNo
                If ChangePropertyValue(ItemModel.TransLineNo, value, "TransLineNo") Then
                    RaisePropertyChanged("TransLineNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransLineNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransLineNo_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("TransLineNo", Label) Then
                Label = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransLineNo = 0 Then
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

    Public ReadOnly Property TransLineNo_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("TransLineNo")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("TransLineNo_ToolTip", "Enter Trans Line No")
            End If
            Return Tip
        End Get
    End Property

    Public ReadOnly Property UnitCharge_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("UnitCharge", Formatted) Then
                ' "{0:c}" formats with the current culture's currency settings, so 12.5 becomes
                ' "£12.50" under en-GB and "$12.50" under en-US. A user-supplied format takes
                ' precedence.
                Formatted = String.Format("{0:c}", UnitCharge)
            End If
            Return Formatted
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public Property UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.UnitCharge
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("UnitCharge")
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.UnitCharge
                If ChangePropertyValue(ItemModel.UnitCharge, value, "UnitCharge") Then
                    RaisePropertyChanged("UnitCharge")
                    RaisePropertyChanged("UnitCharge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("UnitCharge", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property UnitCharge_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("UnitCharge", Label) Then
                Label = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero charge is hidden in view mode, so a line with no charge shows no
                        ' unit charge field.
                        If UnitCharge = 0D Then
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

    Public ReadOnly Property UnitCharge_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("UnitCharge")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("UnitCharge_ToolTip", "Enter Unit Charge")
            End If
            Return Tip
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public Property VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.VATCode
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("VATCode", Label) Then
                Label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("VATCode")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return Tip
        End Get
    End Property

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("VATRate", Formatted) Then
                ' No format specifier is used, so the Single prints in its default form: 20 shows
                ' as "20" and 17.5 as "17.5", with no percent sign.
                Formatted = String.Format("{0}", VATRate)
            End If
            Return Formatted
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public Property VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Single = ItemModel.VATRate
                If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATRate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("VATRate", Label) Then
                Label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An exact comparison with 0, so any non-zero rate, however small, keeps
                        ' the field visible in view mode.
                        If VATRate = 0 Then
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

    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("VATRate")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            End If
            Return Tip
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("VATValue", Formatted) Then
                Formatted = String.Format("{0:c}", VATValue)
            End If
            Return Formatted
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.VATValue
                If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATValue", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("VATValue", Label) Then
                Label = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero VAT value is hidden in view mode, matching the rule for unit
                        ' charge.
                        If VATValue = 0D Then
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

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim Tip As String = UserDefinedToolTip("VATValue")
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            End If
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' DirectCast throws InvalidCastException if LKViewModel holds another lookup type. A Nothing
    ''' LKViewModel gives Nothing, and the getters above rely on that to fall back.
    ''' </summary>
    Public ReadOnly Property LKDLInvoiceLineViewModel As LKDLInvoiceLineViewModel
        Get
            Return DirectCast(LKViewModel, LKDLInvoiceLineViewModel)
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New(ParentCollection As ContactLedgerViewModelCollection,
                               Attach As Boolean,
                               ItemModel As IBaseModel,
                               Optional LKViewModel As ILKBaseViewModel = Nothing,
                               Optional ComplexViewModel As Boolean = False)

        ' All fields are assigned before the item is added to VmList and before
        ' InitialiseViewModel, so both see a fully set-up item.
        Me.ParentListCollection = ParentCollection
        ' ParentViewModel stays Nothing when the line is built without a collection.
        Me.ParentViewModel = If(ParentCollection IsNot Nothing, ParentCollection.ParentViewModel, Nothing)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached items are registered in the collection's list. Detached ones exist outside
        ' it.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is set before InitialiseViewModel, which runs last, so initialisation can
        ' read it.
        Me.ItemTypeDsc = "DLInvoiceLines"
        InitialiseViewModel()
    End Sub
#End Region

#Region "CRUD Functions"
    ''' <summary>
    ''' Loading, fetching and saving are delegated to the contact-ledger base implementations. This
    ''' class adds no steps of its own.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await ContactLedgerViewModel_EnsureItemLoadedAsync()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await ContactLedgerViewModel_GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Same as the overload above, but fetches the item with the given ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await ContactLedgerViewModel_GetItemAsync(ID, IncludeDependantsMask)
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Dim svrreply As New ServerReplyContext
        Return svrreply
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Dim svrreply As New ServerReplyContext

        'Load any tables which are assed to the main table, pass back any error replies

        Return svrreply
    End Function
#End Region

#Region "Command Processing"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await ContactLedgerViewModel_SaveDataAsync()
    End Function

    ''' <summary>
    ''' Update Lookup Proxy Data and replace old record with newly saved record
    ''' </summary>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(DLInvoiceLineProxy As DLInvoiceLineProxy) As Task

    End Function

#End Region

#Region "Standard Properties"


    ''' <summary>
    ''' Replaces LKViewModel with a new lookup view model wrapping an empty lookup model. Any
    ''' previously attached lookup row is discarded.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As New LKDLInvoiceLineViewModel

        LKVM.LKDLInvoiceLineModel = New LKDLInvoiceLineModel
        Me.LKViewModel = LKVM
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim SrvReply As New ServerReplyContext

        Return SrvReply.Successful

    End Function
#End Region

#Region "Advanced Properties"

    ''' <summary>
    ''' MaxLength 500 applies to the editor for this description column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                ' Returns Nothing when no lookup is loaded. In VB a Nothing string compares equal
                ' to "", so the view-mode check below hides the field in that case too.
                Return ActivityRate_ActivityRateLK?.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim Label As String = ""
            ' The user label is looked up under the prefixed name, but the language fallback uses
            ' the plain key "ActivityRateDsc".
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", Label) Then
                Label = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no lookup or an empty description the field is hidden in view mode,
                        ' and shown in every other mode.
                        If ActivityRate_ActivityRateDsc = "" Then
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

#End Region

#Region "Custom Property Code"
#End Region
End Class
