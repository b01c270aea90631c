' Presents one refund record to data-bound screens as a partial view model built on
' ListModifyItemBaseViewModel. Each field property returns a fixed sample in design mode,
' otherwise reads the typed ItemModel when one is attached, and otherwise reads the
' LKDLRefundViewModel row by column name. Setters pass the model's current value and the new one
' to ChangePropertyValue, raise change notices when it reports a change, then flag the model, this
' item and, when Attached, the ParentCollection as modified, and report the old value to
' PropertyModified. Companion _Label, _Visible, _ToolTip and _Formatted properties ask the base
' class for user overrides first and fall back to built-in text or formats. Getters cope with a
' missing ItemModel, but setters need it in place first.
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class DLRefundViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel
#Region "Fields"
    ''' <summary>
    ''' Backing field for ParentCollection. It is written only through that property, which keeps
    ''' the base ParentListCollection pointing at the same collection.
    ''' </summary>
    Private m_ParentCollection As DLRefundViewModelCollection
    Private m_CurrentDLRefundLineViewModel As DLRefundLineViewModel
    Private m_UserLK As List(Of LKUserViewModel)
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_CreatedBy_UserLK As LKUserViewModel
    Private m_AuthorisedBy_UserLK As LKUserViewModel
    Private m_DLInvoice_SelectAllocatedTransactionsViewModelCollection As Debtor_SelectLedgerViewModelCollection
#End Region
#Region "ViewModels"

    ''' <summary>
    ''' Owning collection of this item. Every field setter writes ParentCollection.Modified whenever
    ''' Attached is true, so this must be set before the item is attached.
    ''' </summary>
    Public Property ParentCollection As DLRefundViewModelCollection
        Get
            Return Me.m_ParentCollection
        End Get
        Set(value As DLRefundViewModelCollection)
            ' Only a change reported by ChangePropertyValue raises the notice and copies the
            ' reference into the base ParentListCollection. Assigning the same collection again
            ' does nothing.
            If Me.ChangePropertyValue(Of DLRefundViewModelCollection)(Me.m_ParentCollection, value, "") Then
                Me.RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The associated item model from the Data Layer
    ''' </summary>
    Public Shadows Property ItemModel As Tortenix.Models.DLRefundModel
        Get
            ' The typed view has no field of its own and reads the base ItemModelBase, so the two
            ' views cannot drift apart. The getter narrows implicitly, so a base value of another
            ' type fails at runtime here.
            Return MyBase.ItemModelBase
        End Get
        Set(value As Tortenix.Models.DLRefundModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    Property UseAs As UseAsEnum
    Public Property CommonTaskViewModel As CommonTaskViewModel

    Public Property Debtor_SelectFinancialSummaryViewModelCollection As Debtor_SelectFinancialSummaryViewModelCollection

    Public Property DLRefundLineViewModelCollection As DLRefundLineViewModelCollection

    Public Property DLInvoiceVewModel As DLInvoiceViewModel


#End Region
#Region "Constructor"

#End Region
#Region "Actions"

#End Region
#Region "Command Events"

#End Region
#Region "Business Rules"

#End Region
#Region "Sub Collections"

#End Region
#Region "Link Collections"


#End Region
#Region "Properties"

    ''' <summary>
    ''' TransID is tagged with table tblDLRefund and column TransID for the editor.
    ''' </summary>
    <VSEditor("tblDLRefund", "TransID")>
    Property TransID As Guid
        Get
            ' The design-mode check comes before any model access, so a designer gets a value even
            ' when no model or lookup row exists.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransID
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                ' The lookup row is read by column "ID", not "TransID". Renaming either column
                ' name breaks this fallback.
                Return Me.LKDLRefundViewModel.GetValue(Of Guid)("ID")
            End If
            ' With neither source, Nothing converts to the Guid default, Guid.Empty.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue so PropertyModified can record
            ' what it was. Unlike the getter, this dereferences ItemModel and throws when no model
            ' is attached.
            Dim ModifiedValue As Guid = Me.ItemModel.TransID
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TransID, value, "TransID") Then
                Me.RaisePropertyChanged("TransID")
            End If
            ' These steps run whether or not ChangePropertyValue reported a change. Assigning the
            ' current value again therefore still marks the model, this item and the parent
            ' collection as modified.
            Me.ItemModel.MarkAsModified()
            ' Attached guards the parent write. An attached item with no ParentCollection would
            ' throw here.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("TransID", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property TransID_Label As String
        Get
            Dim Label As String = ""
            ' If UserGetLabelDsc returns True, the label it passes back is used. Otherwise the
            ' text store is asked for key "TransID", with "Trans ID" as the default wording.
            If Not MyBase.UserGetLabelDsc("TransID", Label) Then
                Label = EnsembleViewModel.GetTextString("TransID", "Trans ID")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property TransID_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. For this field, ShowInViewMoveInEdit gives
            ' True in both view and edit mode. Any other result falls through to the final False.
            Select Case MyBase.UserCodeCheckVisibility("TransID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property TransID_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("TransID")
            ' A blank user tooltip falls back to a fixed prompt. In VB a Nothing string also
            ' equals "", so a missing override takes the same path.
            If ToolTip = "" Then
                ToolTip = "Enter TransID"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' TransNo is tagged with table tblDLRefund and column TransNo for the editor.
    ''' </summary>
    <VSEditor("tblDLRefund", "TransNo")>
    Property TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransNo
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                Return Me.LKDLRefundViewModel.GetValue(Of Integer)("TransNo")
            End If
            ' With neither source the getter returns 0, which TransNo_Visible treats as empty.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Same setter sequence as TransID. The old value is read from ItemModel before the
            ' change, so a model must be attached.
            Dim ModifiedValue As Integer = Me.ItemModel.TransNo
            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.TransNo, value, "TransNo") Then
                Me.RaisePropertyChanged("TransNo")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("TransNo", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property TransNo_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("TransNo", Label) Then
                Label = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a zero number hides the field. For example, TransNo 0 gives
                        ' False and TransNo 7 gives True. Outside view mode it is True either way.
                        If Me.TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property TransNo_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("TransNo")
            If ToolTip = "" Then
                ToolTip = "Enter TransNo"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Depends on TransDate. The TransDate setter raises this name too, so bound text refreshes
    ''' with the date.
    ''' </summary>
    ReadOnly Property TransDate_Formatted As String
        Get
            Dim Value As String = ""
            ' A user formatter wins when UserGetFormattedValue returns True.
            If Not MyBase.UserGetFormattedValue("TransDate", Value) Then
                ' Otherwise the current UI culture supplies the month names for the pattern:
                ' two-digit day, abbreviated month, two-digit year, joined by hyphens.
                Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return Value
        End Get
    End Property
    <VSEditor("tblDLRefund", "TransDate")>
    Property TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' The string literal is converted implicitly to Date under the current culture
                ' when this runs.
                Return "01-Jan-2000"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransDate
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                Return Me.LKDLRefundViewModel.GetValue(Of Date)("TransDate")
            End If
            ' Nothing becomes the Date default, the minimum DateTime value. TransDate_Visible
            ' treats that value as empty.
            Return Nothing
        End Get
        Set(value As Date)
            ' Same setter sequence as the other fields. The old date is kept for PropertyModified.
            Dim ModifiedValue As Date = Me.ItemModel.TransDate
            If Me.ChangePropertyValue(Of Date)(Me.ItemModel.TransDate, value, "TransDate") Then
                Me.RaisePropertyChanged("TransDate")
                ' Both names are raised because the formatted text is derived from TransDate.
                Me.RaisePropertyChanged("TransDate_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("TransDate", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property TransDate_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("TransDate", Label) Then
                Label = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date to Nothing compares it with the default Date. A date
                        ' never set, or a date read with no source, hides the field in view mode.
                        If Me.TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property TransDate_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("TransDate")
            If ToolTip = "" Then
                ToolTip = "Enter TransDate"
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Currency text for TransValue, refreshed by the TransValue setter.
    ''' </summary>
    ReadOnly Property TransValue_Formatted As String
        Get
            Dim Value As String = ""
            If Not MyBase.UserGetFormattedValue("TransValue", Value) Then
                ' No format provider is passed, so the current culture chooses the symbol and
                ' separators, not the UI culture used for dates. For example, 1234.5 under en-US
                ' gives "$1,234.50".
                Value = String.Format("{0:c}", Me.TransValue)
            End If
            Return Value
        End Get
    End Property
    <VSEditor("tblDLRefund", "TransValue")>
    Property TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' The model value comes first. The lookup row is the fallback, and with neither source
            ' the result is 0.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TransValue
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                Return Me.LKDLRefundViewModel.GetValue(Of Decimal)("TransValue")
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim ModifiedValue As Decimal = Me.ItemModel.TransValue
            ' A reported change raises both TransValue and TransValue_Formatted, so the currency
            ' text stays in step.
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.TransValue, value, "TransValue") Then
                Me.RaisePropertyChanged("TransValue")
                Me.RaisePropertyChanged("TransValue_Formatted")
            End If
            ' The modified flags are set even when the value is unchanged.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("TransValue", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property TransValue_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("TransValue", Label) Then
                Label = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' For Decimal, Nothing means 0. In view mode 0 hides the field and 12.50
                        ' shows it. In edit mode it always shows.
                        If Me.TransValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property TransValue_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("TransValue")
            If ToolTip = "" Then
                ToolTip = "Enter TransValue"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 256 is declared on the editor tag. The setter below neither checks nor trims the
    ''' length.
    ''' </summary>
    <VSEditor("tblDLRefund", "Narrative", MaxLength:=256)>
    Property Narrative As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Narrative Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Narrative
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                Return Me.LKDLRefundViewModel.GetValue(Of String)("Narrative")
            End If
            ' With no model and no lookup row the result is Nothing, not an empty string.
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no value changes and no modified flag is set.
            ' Clearing the narrative needs an empty string.
            If value IsNot Nothing Then
              ' The old text is captured for PropertyModified before ChangePropertyValue runs.
              Dim ModifiedValue As String = Me.ItemModel.Narrative
              If Me.ChangePropertyValue(Of String)(Me.ItemModel.Narrative, value, "Narrative") Then
                  Me.RaisePropertyChanged("Narrative")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              MyBase.Modified = True
              MyBase.PropertyModified("Narrative", ModifiedValue, True)
            End If
        End Set
    End Property
    ReadOnly Property Narrative_Label As String
        Get
            Dim Label As String = ""
            ' The default label text equals the key, so the label reads "Narrative" unless a user
            ' label or text-store entry overrides it.
            If Not MyBase.UserGetLabelDsc("Narrative", Label) Then
                Label = EnsembleViewModel.GetTextString("Narrative", "Narrative")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Narrative")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, Nothing = "" is True, so both a missing and an empty narrative
                        ' hide the field in view mode.
                        If Me.Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property Narrative_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("Narrative")
            ' A blank user tooltip falls back to the fixed prompt "Enter Narrative".
            If ToolTip = "" Then
                ToolTip = "Enter Narrative"
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Debtor is held as a Guid key. With no model and no lookup row it reads as Guid.Empty.
    ''' </summary>
    <VSEditor("tblDLRefund", "Debtor")>
    Property Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Debtor
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                ' The lookup row is read by column "Debtor", which matches the property name.
                Return Me.LKDLRefundViewModel.GetValue(Of Guid)("Debtor")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Same setter sequence as the other Guid fields. An attached ItemModel is required.
            Dim ModifiedValue As Guid = Me.ItemModel.Debtor
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.Debtor, value, "Debtor") Then
                Me.RaisePropertyChanged("Debtor")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("Debtor", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property Debtor_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("Debtor", Label) Then
                Label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property Debtor_Visible As Boolean
        Get
            ' The field is hidden only when the result is Hide or a value not listed here.
            ' ShowInViewMoveInEdit shows it in both modes.
            Select Case MyBase.UserCodeCheckVisibility("Debtor")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("Debtor")
            If ToolTip = "" Then
                ToolTip = "Enter Debtor"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid key of the invoice this refund relates to, tagged with column InvoiceTransID.
    ''' </summary>
    <VSEditor("tblDLRefund", "InvoiceTransID")>
    Property InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.InvoiceTransID
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                ' The lookup column name matches the property here, unlike TransID, which reads
                ' "ID".
                Return Me.LKDLRefundViewModel.GetValue(Of Guid)("InvoiceTransID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Same setter sequence as the other Guid fields. The old value goes to
            ' PropertyModified.
            Dim ModifiedValue As Guid = Me.ItemModel.InvoiceTransID
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                Me.RaisePropertyChanged("InvoiceTransID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("InvoiceTransID", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("InvoiceTransID", Label) Then
                Label = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            ' As with Debtor, only Hide or an unlisted result hides this field.
            Select Case MyBase.UserCodeCheckVisibility("InvoiceTransID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("InvoiceTransID")
            If ToolTip = "" Then
                ToolTip = "Enter InvoiceTransID"
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter Status code into a word, unless a user formatter handles "Status"
    ''' first.
    ''' </summary>
    ReadOnly Property Status_Formatted As String
        Get
            Dim Value As String = ""
            If Not MyBase.UserGetFormattedValue("Status", Value) Then
                ' A Nothing status gives an empty string before the code lookup runs.
                If Me.Status Is Nothing Then
                    Value = ""
                Else
                    ' Each listed code maps to one word. For example, "P" gives "Pending" and "R"
                    ' gives "Rejected". An unknown code such as "X" gives "", not the raw letter.
                    Select Case Me.Status
                        Case "A"
                            Value = "Accepted"
                        Case "C"
                            Value = "Creating"
                        Case "F"
                            Value = "Failed"
                        Case "P"
                            Value = "Pending"
                        Case "R"
                            Value = "Rejected"
                        Case Else
                            Value = ""
                    End Select
                End If
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that Status_Formatted understands.
    ''' </summary>
    <VSEditor("tblDLRefund", "Status", MaxLength:=1)>
    Property Status As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design sample "A" makes Status_Formatted show "Accepted" in the designer.
                Return "A"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Status
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                Return Me.LKDLRefundViewModel.GetValue(Of String)("Status")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with Narrative, assigning Nothing changes nothing and sets no modified flag.
            If value IsNot Nothing Then
              Dim ModifiedValue As String = Me.ItemModel.Status
              If Me.ChangePropertyValue(Of String)(Me.ItemModel.Status, value, "Status") Then
                  Me.RaisePropertyChanged("Status")
                  ' The formatted text is raised with Status because it is derived from the code.
                  Me.RaisePropertyChanged("Status_Formatted")
              End If
              Me.ItemModel.MarkAsModified()
              If Me.Attached Then
                  Me.ParentCollection.Modified = True
              End If
              MyBase.Modified = True
              MyBase.PropertyModified("Status", ModifiedValue, True)
            End If
        End Set
    End Property
    ReadOnly Property Status_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("Status", Label) Then
                Label = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property Status_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing or empty code hides the field in view mode. Any set code shows
                        ' it.
                        If Me.Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property Status_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("Status")
            If ToolTip = "" Then
                ToolTip = "Enter Status"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Guid of the creating user, tagged with column CreatedBy. With no source it reads as
    ''' Guid.Empty.
    ''' </summary>
    <VSEditor("tblDLRefund", "CreatedBy")>
    Property CreatedBy As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CreatedBy
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                Return Me.LKDLRefundViewModel.GetValue(Of Guid)("CreatedBy")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Same setter sequence as the other fields. An attached ItemModel is required.
            Dim ModifiedValue As Guid = Me.ItemModel.CreatedBy
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.CreatedBy, value, "CreatedBy") Then
                Me.RaisePropertyChanged("CreatedBy")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("CreatedBy", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property CreatedBy_Label As String
        Get
            Dim Label As String = ""
            If Not MyBase.UserGetLabelDsc("CreatedBy", Label) Then
                Label = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
            End If
            Return Label
        End Get
    End Property

    ReadOnly Property CreatedBy_Visible As Boolean
        Get
            ' Only Hide or an unlisted result hides this field. ShowInViewMoveInEdit shows it in
            ' both modes.
            Select Case MyBase.UserCodeCheckVisibility("CreatedBy")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMoveInEdit
                    If MyBase.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property CreatedBy_ToolTip As String
        Get
            Dim ToolTip As String = MyBase.UserDefinedToolTip("CreatedBy")
            If ToolTip = "" Then
                ToolTip = "Enter CreatedBy"
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text for the nullable AuthorisedDate, refreshed by its setter.
    ''' </summary>
    ReadOnly Property AuthorisedDate_Formatted As String
        Get
            Dim Value As String = ""
            If Not MyBase.UserGetFormattedValue("AuthorisedDate", Value) Then
                ' With no date the result stays "". Only a present value is formatted, using the
                ' same UI-culture pattern as TransDate_Formatted.
                If Me.AuthorisedDate.HasValue Then
                    Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuthorisedDate)
                End If
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Nullable, so an unauthorised refund can carry no date at all, as opposed to the default-date
    ''' convention used by TransDate.
    ''' </summary>
    <VSEditor("tblDLRefund", "AuthorisedDate")>
    Property AuthorisedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate converts the sample string under the current culture.
                Return CDate("01-Jan-2000")
            End If
            If Me.ItemModel IsNot Nothing Then
                ' Both branches return the model's own state. A model without a date yields
                ' Nothing.
                If Me.ItemModel.AuthorisedDate.HasValue Then
                    Return Me.ItemModel.AuthorisedDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDLRefundViewModel IsNot Nothing Then
                ' The lookup row is read as a nullable Date, so a missing value there also comes
                ' back as Nothing.
                Return Me.LKDLRefundViewModel.GetValue(Of Date?)("AuthorisedDate")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Unlike the string setters, there is no Nothing guard here. Assigning Nothing clears
            ' the date and still marks everything as modified.
            Dim ModifiedValue As Date? = Me.ItemModel.AuthorisedDate
            If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.AuthorisedDate, value, "AuthorisedDate") Then
                Me.RaisePropertyChanged("AuthorisedDate")
                ' The formatted notice is raised too, so the displayed text empties when the date
                ' is cleared.
                Me.RaisePropertyChanged("AuthorisedDate_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("AuthorisedDate", ModifiedValue, True)
        End Set
    End Property
    ReadOnly Property AuthorisedDate_Label As String
        Get
            Dim Label As String = ""
            ' If no user label is found, the text store is asked for key "AuthorisedDate", with
            ' "Authorised Date" as the default.
            If Not MyBase.UserGetLabelDsc("AuthorisedDate", Label) Then
                Label = EnsembleViewModel.GetTextString("AuthorisedDate", "Authorised Date")
            End If
            Return Label
        End Get
    End Property

#End Region
#Region "Methods"

#End Region
End Class
