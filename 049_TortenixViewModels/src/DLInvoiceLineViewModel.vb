' Presents one invoice line, mapped to the tblDLInvoiceLine columns through the VSEditor
' attributes, as a bindable view model over a DLInvoiceLineModel. Each column property reads from
' ItemModel first, then from the LKDLInvoiceLineViewModel lookup row, and otherwise returns the
' default of its type; in design mode it returns fixed sample values instead. Each setter writes
' into ItemModel through ChangePropertyValue, raises change notifications and flags the model,
' this line and, when attached, the parent collection as modified, then reports the prior value
' through PropertyModified. The setters dereference ItemModel directly, so they require a model to
' be assigned. Companion _Label, _Visible, _ToolTip and _Formatted members ask the
' user-customisation hooks first and fall back to built-in defaults, so the UI can change
' captions, visibility and formats per field without changing this class.
#Region " Imports "

Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

#End Region

''' ----------------------------------------------------------------------------
''' Class:	DLInvoiceLineViewModel
''' ----------------------------------------------------------------------------
Partial Public Class DLInvoiceLineViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region " Private Vars (Look ups) "

    ''' <summary>
    ''' Typed reference to the owning collection; it is kept in step with the base class
    ''' ParentListCollection by the ParentCollection setter, and setters use it to mark the whole
    ''' collection dirty.
    ''' </summary>
    Dim m_ParentCollection As DLInvoiceLineViewModelCollection

    ''' <summary>
    ''' Lookup option lists, one per lookup type; Bursary1 and Bursary2 share the bursary type, and
    ''' CreatedBy and AuthorisedBy share the user type.
    ''' </summary>
    Dim m_VATCodeLK As List(Of LKVATCodeViewModel)
    Dim m_BursaryLK As List(Of LKBursaryViewModel)
    Dim m_RemissionLK As List(Of LKRemissionViewModel)
    Dim m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Dim m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Dim m_UserLK As List(Of LKUserViewModel)
    Dim m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

    ''' <summary>
    ''' Selected lookup item for each foreign-key column, named column_lookup; two columns may point
    ''' at the same lookup type, so each column keeps its own selection field.
    ''' </summary>
    Dim m_TransID_DLInvoiceLK As LKDLInvoiceViewModel
    Dim m_VATCode_VATCodeLK As LKVATCodeViewModel
    Dim m_Bursary1_BursaryLK As LKBursaryViewModel
    Dim m_Bursary2_BursaryLK As LKBursaryViewModel
    Dim m_Remission_RemissionLK As LKRemissionViewModel
    Dim m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Dim m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Dim m_CreatedBy_UserLK As LKUserViewModel
    Dim m_AuthorisedBy_UserLK As LKUserViewModel
    Dim m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
#End Region

#Region " Properties "

    Public OrgNettFee As Decimal

#End Region

#Region " Properties (Not Database Bound or Transient) "
    Public Property ParentCollection() As DLInvoiceLineViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As DLInvoiceLineViewModelCollection)
            ' Only an actual change of reference raises the notification and updates the base
            ' class list reference, so assigning the same collection again does nothing.
            If ChangePropertyValue(Of DLInvoiceLineViewModelCollection)(m_ParentCollection, value) Then
                '-- NOTIFY THAT A VALUE HAS CHANGE
                RaisePropertyChanged("ParentCollection")

                ' Assigning the base ParentListCollection as well keeps base class logic pointing
                ' at the same collection as the typed ParentCollection.
                ParentListCollection = value
            End If
        End Set
    End Property
#End Region

#Region " Command Properties "
    Public Property CommonTaskViewModel As CommonTaskViewModel
    Public Property PostAction As Action(Of DLInvoiceLineViewModel)
    Private m_PostTitle As String

    Private m_Debtor_SelectFinancialSummaryViewModelCollection As Debtor_SelectFinancialSummaryViewModelCollection
    Private m_Debtor_SelectLedgerViewModelCollection As Debtor_SelectLedgerViewModelCollection
#End Region

#Region " VS Properties "

    Public Property DLInvoiceViewModel As DLInvoiceViewModel

    ''' <summary>
    ''' Gets the Model for this view model
    ''' </summary>
    ''' <value>The data model</value>
    ''' <returns>DLInvoiceLineModel</returns>
    ''' <remarks></remarks>
    Public Shadows Property ItemModel() As DLInvoiceLineModel
        Get
            ' The base class stores the model untyped; CType gives a typed view of that one object
            ' and throws InvalidCastException if the base holds a model of another type, while
            ' Nothing passes through as Nothing.
            Return CType(MyBase.ItemModelBase, DLInvoiceLineModel)
        End Get
        Set(ByVal value As DLInvoiceLineModel)
            ' Writing through to the base class means ItemModel and ItemModelBase always refer to
            ' the same object, whichever one a caller sets.
            MyBase.ItemModelBase = value
        End Set
    End Property

    'TransLineID
    <VSEditor("tblDLInvoiceLine", "TransLineID")>
    Public Property TransLineID() As Guid
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed sample so a designer can render bindings without a
                ' database or model.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Data source order is the editable model first, then the read-only lookup row;
                ' with neither present the property falls back to the type default.
                If Not ItemModel Is Nothing Then
                    Return ItemModel.TransLineID
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    ' The lookup row stores this key under the column name "ID", not
                    ' "TransLineID", so the lookup column name differs from the property name
                    ' here.
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Guid)("ID")
                Else
                    ' Returning Nothing from a Guid property yields the default Guid, not a null
                    ' reference.
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)
            'This will change the property value and fire change events
            Dim origValue As Guid
            ' The old value is read before ChangePropertyValue so that PropertyModified receives
            ' the value held prior to the update.
            origValue = ItemModel.TransLineID
            ' PropertyChanged is raised only when ChangePropertyValue reports a change; the
            ' modified flags below are set even when the same value is assigned again.
            If ChangePropertyValue(Of Guid)(ItemModel.TransLineID, value, "TransLineID") Then
                RaisePropertyChanged("TransLineID")
            End If
            ' Marking runs at three levels: the model, then the parent collection when this line
            ' is attached to it, then this view model, so a save can find dirty rows at any level.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' The last argument is True in every setter in this class; PropertyModified gets the
            ' property name and its prior value after all flags are set.
            PropertyModified(Of Guid)("TransLineID", origValue, True)
        End Set
    End Property

    Public ReadOnly Property TransLineID_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc fills sLabel and returns True when a user-defined caption exists;
            ' otherwise the text resource lookup supplies the caption, using the readable English
            ' text as its default.
            If Not UserGetLabelDsc("TransLineID", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("TransLineID", "Trans Line ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TransLineID_Visible As Boolean
        Get
            ' User customisation decides first: Hide and Show are final, and only Default falls
            ' through to the view mode rule; any other result leaves the getter without a Return,
            ' so it yields False.
            Select Case UserCodeCheckVisibility("TransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' For this key field, both view modes give True, so under Default it is always
                    ' shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property TransLineID_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("TransLineID")
            ' A VB string compared with "" also matches Nothing, so a missing tooltip and an empty
            ' one both fall back to "Enter" followed by the raw field name, not the label.
            If sToolTip = "" Then
                sToolTip = "Enter " & "TransLineID"
            End If
            Return sToolTip
        End Get
    End Property

    'TransID
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public Property TransID() As Guid
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.TransID
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    ' The lookup row stores the parent transaction key under the same column name
                    ' as the property.
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Guid)("TransID")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)
            'This will change the property value and fire change events
            Dim origValue As Guid
            origValue = ItemModel.TransID
            If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then
                RaisePropertyChanged("TransID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid)("TransID", origValue, True)
        End Set
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TransID", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("TransID", "Trans ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("TransID")
            If sToolTip = "" Then
                sToolTip = "Enter " & "TransID"
            End If
            Return sToolTip
        End Get
    End Property

    'TransLineNo
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public Property TransLineNo() As Integer
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                ' Design-mode sample line number; the value 1 is non-zero, so TransLineNo_Visible
                ' shows the field in designer previews.
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.TransLineNo
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Integer)("TransLineNo")
                Else
                    ' Returning Nothing from an Integer property gives 0, which
                    ' TransLineNo_Visible treats as no value.
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Integer)
            'This will change the property value and fire change events
            Dim origValue As Integer
            origValue = ItemModel.TransLineNo
            If ChangePropertyValue(Of Integer)(ItemModel.TransLineNo, value, "TransLineNo") Then
                RaisePropertyChanged("TransLineNo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Integer)("TransLineNo", origValue, True)
        End Set
    End Property

    Public ReadOnly Property TransLineNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TransLineNo", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("TransLineNo", "Trans Line No")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Comparing an Integer with Nothing compares it with 0, so a read-only
                            ' view hides a line number of 0, for example on a line with no model
                            ' and no lookup row.
                            If TransLineNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property TransLineNo_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("TransLineNo")
            If sToolTip = "" Then
                sToolTip = "Enter " & "TransLineNo"
            End If
            Return sToolTip
        End Get
    End Property

    'TransDate
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim sValue As String = ""
            If Not Me.UserGetFormattedValue("TransDate", sValue) Then
                ' Formats with the UI culture using day, abbreviated month name and two-digit year
                ' separated by hyphens; the month abbreviation therefore follows the user's UI
                ' language.
                sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return sValue
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransDate")>
    Public Property TransDate() As Date
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                ' CDate parses this literal with the current culture's date rules.
                Return CDate("01-Jan-2000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.TransDate
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Date)("TransDate")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Date)
            'This will change the property value and fire change events
            Dim origValue As Date
            origValue = ItemModel.TransDate
            If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
                RaisePropertyChanged("TransDate")
                ' The formatted text depends on TransDate, so it is notified too; otherwise bound
                ' text would keep showing the old date.
                RaisePropertyChanged("TransDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Date)("TransDate", origValue, True)
        End Set
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TransDate", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' CDate(Nothing) is the default Date, so a read-only view hides the
                            ' date when the model holds an unset date.
                            If TransDate = CDate(Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("TransDate")
            If sToolTip = "" Then
                sToolTip = "Enter " & "TransDate"
            End If
            Return sToolTip
        End Get
    End Property

    'Status
    <VSEditor("tblDLInvoiceLine", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Status
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of String)("Status")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As String)
            ' A Nothing assignment is ignored completely: no change, no modified flags and no
            ' PropertyModified call. Assigning "" still goes through and marks the line modified.
            If Not value Is Nothing Then
                'This will change the property value and fire change events
                Dim origValue As String
                origValue = ItemModel.Status
                If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("Status", origValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Status", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' VB string equality treats Nothing and "" as equal, so both a missing
                            ' and an empty status hide the field in read-only mode.
                            If Status = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("Status")
            If sToolTip = "" Then
                sToolTip = "Enter " & "Status"
            End If
            Return sToolTip
        End Get
    End Property

    'VATCode
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public Property VATCode() As Guid
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.VATCode
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Guid)("VATCode")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)
            'This will change the property value and fire change events
            Dim origValue As Guid
            origValue = ItemModel.VATCode
            If ChangePropertyValue(Of Guid)(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid)("VATCode", origValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VATCode", sLabel) Then
                ' The default caption for this field is the raw key "VATCode" with no spacing,
                ' unlike the fields above.
                sLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("VATCode")
            If sToolTip = "" Then
                sToolTip = "Enter " & "VATCode"
            End If
            Return sToolTip
        End Get
    End Property

    'VATRate
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public Property VATRate() As Single
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return 1.0
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.VATRate
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Single)("VATRate")
                Else
                    ' Returning Nothing from a Single property gives 0.0.
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Single)
            'This will change the property value and fire change events
            Dim origValue As Single
            origValue = ItemModel.VATRate
            If ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Single)("VATRate", origValue, True)
        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VATRate", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A Single compared with Nothing compares with 0, so a zero VAT rate
                            ' is hidden in read-only mode even when zero is a real rate.
                            If VATRate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("VATRate")
            If sToolTip = "" Then
                sToolTip = "Enter " & "VATRate"
            End If
            Return sToolTip
        End Get
    End Property

    'Cost
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim sValue As String = ""
            If Not Me.UserGetFormattedValue("Cost", sValue) Then
                ' The "c" format uses the thread's current culture rather than the UI culture used
                ' for TransDate; for example, 12.5 in an en-GB culture becomes "£12.50".
                sValue = String.Format("{0:c}", Me.Cost)
            End If
            Return sValue
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public Property Cost() As Decimal
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return 1.0
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Cost
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Cost")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Decimal)
            'This will change the property value and fire change events
            Dim origValue As Decimal
            origValue = ItemModel.Cost
            If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
                RaisePropertyChanged("Cost")
                ' Cost_Formatted is derived from Cost, so it must be notified here for bound text
                ' to refresh.
                RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Decimal)("Cost", origValue, True)
        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Cost", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A Decimal compared with Nothing compares with 0, so a zero cost is
                            ' hidden in read-only mode.
                            If Cost = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("Cost")
            If sToolTip = "" Then
                sToolTip = "Enter " & "Cost"
            End If
            Return sToolTip
        End Get
    End Property

    'Bursary1
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public Property Bursary1() As Nullable(Of Guid)
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    ' Passes the model's nullable through: a set value is returned as is, and an
                    ' unset one becomes Nothing, meaning no bursary.
                    If ItemModel.Bursary1.HasValue Then
                        Return ItemModel.Bursary1
                    Else
                        Return Nothing
                    End If
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    ' The lookup row is read as a nullable Guid, so a null column there also comes
                    ' back as no bursary.
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Nullable(Of Guid))("Bursary1")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Nullable(Of Guid))
            'This will change the property value and fire change events
            Dim origValue As Nullable(Of Guid)
            ' Clearing the bursary (Nothing) goes through the same path, so removing a bursary
            ' also marks the line modified.
            origValue = ItemModel.Bursary1
            If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.Bursary1, value, "Bursary1") Then
                RaisePropertyChanged("Bursary1")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Nullable(Of Guid))("Bursary1", origValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Bursary1", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Bursary1: checked means a bursary is present. Ticking it picks a default
    ''' bursary, and unticking it clears the bursary.
    ''' </summary>
    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Me.Bursary1.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is kept for the PropertyModified report at the
            ' end.
            Dim bValueOrig As Boolean = Me.Bursary1.HasValue
            If value = False Then
                ' Clears through the Bursary1 setter, so the model, this line and any attached
                ' collection are all marked modified.
                Me.Bursary1 = Nothing
            Else

                'User has clicked to set the value
                If AvailableBursaryLK.Count = 0 Then
                    ' With no bursaries to choose from, only a message is shown and Bursary1 stays
                    ' empty, so the box reads back as unchecked when it is notified below.
                    DisplayMessage("Select " & Me.Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first available bursary is chosen as the default selection; the raise
                    ' that follows tells bindings that the selected lookup item changed.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            ' Raised in every branch so the checkbox rereads HasValue; this undoes a tick in the
            ' UI when no bursary could be chosen.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            ' Reports the checked state from before the change, not the new one.
            PropertyModified(Of Boolean)("Bursary1_IsChecked", bValueOrig, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' HasValue is a Boolean, and comparing it with Nothing compares it
                            ' with False; in read-only mode the field is therefore hidden when no
                            ' bursary is set.
                            If Bursary1.HasValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("Bursary1")
            If sToolTip = "" Then
                ' The fallback tooltip uses the field key "Bursary1", not the spaced label
                ' "Bursary 1".
                sToolTip = "Enter " & "Bursary1"
            End If
            Return sToolTip
        End Get
    End Property

    'Bursary2
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public Property Bursary2() As Nullable(Of Guid)
        Get
            'Return the value from the the database model or the look up model
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    ' Same pass-through as Bursary1: an unset model value returns Nothing, meaning
                    ' no second bursary.
                    If ItemModel.Bursary2.HasValue Then
                        Return ItemModel.Bursary2
                    Else
                        Return Nothing
                    End If
                ElseIf Not Me.LKDLInvoiceLineViewModel Is Nothing Then
                    Return Me.LKDLInvoiceLineViewModel.GetValue(Of Nullable(Of Guid))("Bursary2")
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Nullable(Of Guid))
            'This will change the property value and fire change events
            Dim origValue As Nullable(Of Guid)
            origValue = ItemModel.Bursary2
            ' Bursary2 follows the Bursary1 pattern of a nullable Guid with the full set of
            ' modified flags, but this class has no checkbox wrapper for it.
            If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.Bursary2, value, "Bursary2") Then
                RaisePropertyChanged("Bursary2")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Nullable(Of Guid))("Bursary2", origValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Bursary2", sLabel) Then
                ' The fallback caption adds a space, "Bursary 2", while the key passed to both
                ' lookups stays "Bursary2".
                sLabel = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return sLabel
        End Get
    End Property

#End Region

End Class
