' Presents one customer record to a data-bound screen and moves it to and from the server through
' CustomerProxy. Each field property reads from the loaded ItemModel when there is one, and
' otherwise from the lookup row in LKViewModel, but writes only into ItemModel. Each field has
' matching _Label, _Visible and _ToolTip properties that ask user-code hooks first and then fall
' back to built-in text and rules. GetItem loads the product lookups, fetches the model and fills
' the product licence children, which DefineDependantViewModels must already have created. Save
' validates, runs the before and after hooks and sends the model. It then pushes a sync copy and
' refreshes the console's customer lookup list before accepting the model's changes.
Option Strict Off

Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

''' <summary>
''' Record-card view model for one customer. ItemModel, LKViewModel, ViewMode, Modified and the
''' User... hooks are not declared here and come from the base class. Two data sources are kept side
''' by side: the full CustomerModel once GetItem has run, and the lighter lookup row. This lets a
''' card show values before, or without, a full load.
''' </summary>
Public Class CustomerViewModel
    Inherits RecordCardBaseViewModel(Of CustomerModel)

    ''' <summary>
    ''' Backing field for CurrentProductLicenceViewModel. It is changed only through that property's
    ''' setter so that the change notification fires.
    ''' </summary>
    Private m_CurrentProductLicenceViewModel As ProductLicenceViewModel

    ''' <summary>
    ''' The getter below tries four sources in a fixed order: design mode, the full model, the
    ''' lookup row, then a default. Every field property in this class follows the same order.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerID")>
    Public Property CustomerID As Guid
        Get
            ' Design mode short-circuits before ItemModel is touched, so the designer never needs
            ' a loaded record.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerID
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                ' The lookup row stores this value under the column name "ID", not "CustomerID".
                ' This key must match the lookup model rather than this property's name.
                Return Me.LKCustomerViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel without a check, so it may only be called once a
            ' full model is loaded; the getter's lookup fallback has no write path. The old value
            ' is read before the write so PropertyModified can be told what was replaced.
            Dim OldValue As Guid = ItemModel.CustomerID
            ' PropertyChanged is raised only when ChangePropertyValue reports that the stored
            ' value differs, so writing the same value again sends no notification.
            If Me.ChangePropertyValue(Of Guid)(ItemModel.CustomerID, value, "CustomerID") Then Me.RaisePropertyChanged("CustomerID")
            ' Called on every write, changed or not, with the value held before the write.
            Me.PropertyModified(Of Guid)("CustomerID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The UserGetLabelDsc hook fills LabelDsc by reference and wins when it returns True.
            ' Otherwise the text is fetched by key from EnsembleViewModel, with "Customer ID"
            ' passed as the fallback text.
            If Not UserGetLabelDsc("CustomerID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CustomerID", "Customer ID")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            ' Visibility is a three-way decision. The user-code hook can force Hidden or Visible,
            ' UseDefault applies the built-in rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The identifier has no empty-value rule, so under UseDefault it is shown in
                    ' View mode and in every other mode alike.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("CustomerID")
            ' Comparing with "" also catches a Nothing result, because VB's string equality treats
            ' Nothing as an empty string. The fallback text is "Enter " followed by the property
            ' name.
            If ToolTip = "" Then ToolTip = "Enter CustomerID"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblCustomer", "CustomerNo")>
    Public Property CustomerNo As Integer
        Get
            ' Design mode returns 1 so that a non-zero number appears. With neither model nor
            ' lookup row the getter yields 0, which the visibility rule treats as empty.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerNo
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("CustomerNo")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Like every setter here, this requires ItemModel to be loaded. OldValue is captured
            ' before ChangePropertyValue writes the new number.
            Dim OldValue As Integer = ItemModel.CustomerNo
            If Me.ChangePropertyValue(Of Integer)(ItemModel.CustomerNo, value, "CustomerNo") Then Me.RaisePropertyChanged("CustomerNo")
            Me.PropertyModified(Of Integer)("CustomerNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CustomerNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CustomerNo", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CustomerNo", "Customer No")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as no value. In View mode a CustomerNo of 0 hides the field,
                        ' while any mode other than View still shows it so a number can be
                        ' entered.
                        If Me.CustomerNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerNo_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("CustomerNo")
            If ToolTip = "" Then ToolTip = "Enter CustomerNo"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' VSEditor receives the table name, the column name and MaxLength 128. The setter itself
    ''' neither trims nor checks the length.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerKey", MaxLength:=128)>
    Public Property CustomerKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerKey Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerKey
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                ' Without a full model the key comes from the lookup row under the same column
                ' name.
                Return Me.LKCustomerViewModel.GetValue(Of String)("CustomerKey")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: there is no change, no notification and no
            ' PropertyModified call. To blank the field, a caller must assign "" instead.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.CustomerKey
                If Me.ChangePropertyValue(Of String)(ItemModel.CustomerKey, value, "CustomerKey") Then Me.RaisePropertyChanged("CustomerKey")
                Me.PropertyModified(Of String)("CustomerKey", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerKey_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When no user label is supplied, the fallback text passed to GetTextString is
            ' "Customer Key".
            If Not UserGetLabelDsc("CustomerKey", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CustomerKey", "Customer Key")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing key hides the field, because VB's =
                        ' treats Nothing as equal to "".
                        If Me.CustomerKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerKey_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("CustomerKey")
            If ToolTip = "" Then ToolTip = "Enter CustomerKey"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' An integer column handled exactly like CustomerNo: 0 is both the no-source default and the
    ''' value hidden in View mode.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabaseMinorVersion")>
    Public Property DatabaseMinorVersion As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DatabaseMinorVersion
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                ' Read from the lookup row by the same column name when no model is loaded.
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("DatabaseMinorVersion")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.DatabaseMinorVersion
            If Me.ChangePropertyValue(Of Integer)(ItemModel.DatabaseMinorVersion, value, "DatabaseMinorVersion") Then Me.RaisePropertyChanged("DatabaseMinorVersion")
            Me.PropertyModified(Of Integer)("DatabaseMinorVersion", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DatabaseMinorVersion_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label text is "Database Minor Version", spaced from the key.
            If Not UserGetLabelDsc("DatabaseMinorVersion", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DatabaseMinorVersion", "Database Minor Version")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DatabaseMinorVersion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DatabaseMinorVersion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: a value of 0 in View mode returns False; the same 0 in any
                        ' other mode returns True.
                        If Me.DatabaseMinorVersion = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DatabaseMinorVersion_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DatabaseMinorVersion")
            If ToolTip = "" Then ToolTip = "Enter DatabaseMinorVersion"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Another integer column following the CustomerNo pattern of getter, setter and View-mode zero
    ''' rule.
    ''' </summary>
    <VSEditor("tblCustomer", "SQLServer")>
    Public Property SQLServer As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SQLServer
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("SQLServer")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.SQLServer
            If Me.ChangePropertyValue(Of Integer)(ItemModel.SQLServer, value, "SQLServer") Then Me.RaisePropertyChanged("SQLServer")
            Me.PropertyModified(Of Integer)("SQLServer", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SQLServer_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Here the key and the fallback label text are the same string, "SQLServer".
            If Not UserGetLabelDsc("SQLServer", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("SQLServer", "SQLServer")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SQLServer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SQLServer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A value of 0 hides the field in View mode only.
                        If Me.SQLServer = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SQLServer_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("SQLServer")
            If ToolTip = "" Then ToolTip = "Enter SQLServer"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' VSEditor receives MaxLength 6 for this text column. Nothing in this class enforces that
    ''' limit on assignment.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=6)>
    Public Property CustomerPrefix As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerPrefix Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerPrefix
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("CustomerPrefix")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with every string field, assigning Nothing is silently skipped.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.CustomerPrefix
                If Me.ChangePropertyValue(Of String)(ItemModel.CustomerPrefix, value, "CustomerPrefix") Then Me.RaisePropertyChanged("CustomerPrefix")
                Me.PropertyModified(Of String)("CustomerPrefix", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerPrefix_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CustomerPrefix", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CustomerPrefix", "Customer Prefix")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerPrefix")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing hides the prefix when viewing; other modes always show
                        ' it.
                        If Me.CustomerPrefix = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("CustomerPrefix")
            If ToolTip = "" Then ToolTip = "Enter CustomerPrefix"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Integer column following the same pattern as CustomerNo.
    ''' </summary>
    <VSEditor("tblCustomer", "AvailableTextMsgs")>
    Public Property AvailableTextMsgs As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AvailableTextMsgs
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("AvailableTextMsgs")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.AvailableTextMsgs
            If Me.ChangePropertyValue(Of Integer)(ItemModel.AvailableTextMsgs, value, "AvailableTextMsgs") Then Me.RaisePropertyChanged("AvailableTextMsgs")
            Me.PropertyModified(Of Integer)("AvailableTextMsgs", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AvailableTextMsgs_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AvailableTextMsgs", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("AvailableTextMsgs", "Available Text Msgs")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AvailableTextMsgs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A count of 0 is both the no-source default and the value that hides the
                        ' field. A customer with zero available messages therefore shows no row
                        ' for it in View mode.
                        If Me.AvailableTextMsgs = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("AvailableTextMsgs")
            If ToolTip = "" Then ToolTip = "Enter AvailableTextMsgs"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' VSEditor receives MaxLength 11 for this text column.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNoTxt", MaxLength:=11)>
    Public Property CustomerNoTxt As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerNoTxt Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerNoTxt
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("CustomerNoTxt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves ItemModel.CustomerNoTxt and the modification record
            ' untouched.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.CustomerNoTxt
                If Me.ChangePropertyValue(Of String)(ItemModel.CustomerNoTxt, value, "CustomerNoTxt") Then Me.RaisePropertyChanged("CustomerNoTxt")
                Me.PropertyModified(Of String)("CustomerNoTxt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerNoTxt_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CustomerNoTxt", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CustomerNoTxt", "Customer No Txt")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerNoTxt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerNoTxt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or Nothing, shown otherwise.
                        If Me.CustomerNoTxt = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerNoTxt_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("CustomerNoTxt")
            If ToolTip = "" Then ToolTip = "Enter CustomerNoTxt"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields return False both in design mode and when no source is loaded, so an unloaded
    ''' card reads False rather than failing.
    ''' </summary>
    <VSEditor("tblCustomer", "IsTestDatabase")>
    Public Property IsTestDatabase As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IsTestDatabase
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Boolean)("IsTestDatabase")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ItemModel.IsTestDatabase
            ' For a Boolean, ChangePropertyValue reports a change only when the flag actually
            ' flips, so only a flip raises the notification.
            If Me.ChangePropertyValue(Of Boolean)(ItemModel.IsTestDatabase, value, "IsTestDatabase") Then Me.RaisePropertyChanged("IsTestDatabase")
            Me.PropertyModified(Of Boolean)("IsTestDatabase", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property IsTestDatabase_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IsTestDatabase", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("IsTestDatabase", "Is Test Database")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IsTestDatabase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsTestDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Booleans have no empty state, so UseDefault shows them in every mode,
                    ' including View when the value is False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IsTestDatabase_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("IsTestDatabase")
            If ToolTip = "" Then ToolTip = "Enter IsTestDatabase"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean column with the same defaults, setter and always-shown default visibility as
    ''' IsTestDatabase.
    ''' </summary>
    <VSEditor("tblCustomer", "IsEvaluationDatabase")>
    Public Property IsEvaluationDatabase As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IsEvaluationDatabase
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Boolean)("IsEvaluationDatabase")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ItemModel.IsEvaluationDatabase
            If Me.ChangePropertyValue(Of Boolean)(ItemModel.IsEvaluationDatabase, value, "IsEvaluationDatabase") Then Me.RaisePropertyChanged("IsEvaluationDatabase")
            Me.PropertyModified(Of Boolean)("IsEvaluationDatabase", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property IsEvaluationDatabase_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The fallback label text is "Is Evaluation Database".
            If Not UserGetLabelDsc("IsEvaluationDatabase", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("IsEvaluationDatabase", "Is Evaluation Database")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IsEvaluationDatabase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsEvaluationDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IsEvaluationDatabase_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("IsEvaluationDatabase")
            If ToolTip = "" Then ToolTip = "Enter IsEvaluationDatabase"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Stored as an integer; this class attaches no meaning to particular values, and 0 is treated
    ''' as unset.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProvider")>
    Public Property PaymentProvider As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProvider
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("PaymentProvider")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.PaymentProvider
            If Me.ChangePropertyValue(Of Integer)(ItemModel.PaymentProvider, value, "PaymentProvider") Then Me.RaisePropertyChanged("PaymentProvider")
            Me.PropertyModified(Of Integer)("PaymentProvider", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentProvider_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProvider", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProvider", "Payment Provider")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProvider_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProvider")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A provider value of 0 hides the field in View mode.
                        If Me.PaymentProvider = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProvider_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProvider")
            If ToolTip = "" Then ToolTip = "Enter PaymentProvider"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' VSEditor receives MaxLength 200 for this text column.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderAPIUrl", MaxLength:=200)>
    Public Property PaymentProviderAPIUrl As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderAPIUrl Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProviderAPIUrl
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentProviderAPIUrl")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is skipped; assign "" to clear the stored URL.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentProviderAPIUrl
                If Me.ChangePropertyValue(Of String)(ItemModel.PaymentProviderAPIUrl, value, "PaymentProviderAPIUrl") Then Me.RaisePropertyChanged("PaymentProviderAPIUrl")
                Me.PropertyModified(Of String)("PaymentProviderAPIUrl", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentProviderAPIUrl_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProviderAPIUrl", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIUrl_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProviderAPIUrl")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Shown when viewing only if a URL is stored.
                        If Me.PaymentProviderAPIUrl = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIUrl_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProviderAPIUrl")
            If ToolTip = "" Then ToolTip = "Enter PaymentProviderAPIUrl"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' A second 200-length text column with the same Nothing-skipping setter.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderPortalUrl", MaxLength:=200)>
    Public Property PaymentProviderPortalUrl As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderPortalUrl Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProviderPortalUrl
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentProviderPortalUrl")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentProviderPortalUrl
                If Me.ChangePropertyValue(Of String)(ItemModel.PaymentProviderPortalUrl, value, "PaymentProviderPortalUrl") Then Me.RaisePropertyChanged("PaymentProviderPortalUrl")
                Me.PropertyModified(Of String)("PaymentProviderPortalUrl", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentProviderPortalUrl_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProviderPortalUrl", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPortalUrl_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProviderPortalUrl")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing hides the field in View mode.
                        If Me.PaymentProviderPortalUrl = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPortalUrl_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProviderPortalUrl")
            If ToolTip = "" Then ToolTip = "Enter PaymentProviderPortalUrl"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' VSEditor receives MaxLength 100 for this text column; the next three payment fields use the
    ''' same limit.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderClientKey", MaxLength:=100)>
    Public Property PaymentProviderClientKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderClientKey Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProviderClientKey
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentProviderClientKey")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentProviderClientKey
                If Me.ChangePropertyValue(Of String)(ItemModel.PaymentProviderClientKey, value, "PaymentProviderClientKey") Then Me.RaisePropertyChanged("PaymentProviderClientKey")
                Me.PropertyModified(Of String)("PaymentProviderClientKey", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentProviderClientKey_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProviderClientKey", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProviderClientKey", "Payment Provider Client Key")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderClientKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProviderClientKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' When viewing, the row appears only if a value is stored.
                        If Me.PaymentProviderClientKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProviderClientKey_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProviderClientKey")
            If ToolTip = "" Then ToolTip = "Enter PaymentProviderClientKey"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read, write and visibility rules as PaymentProviderClientKey.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderServiceKey", MaxLength:=100)>
    Public Property PaymentProviderServiceKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderServiceKey Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProviderServiceKey
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentProviderServiceKey")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentProviderServiceKey
                If Me.ChangePropertyValue(Of String)(ItemModel.PaymentProviderServiceKey, value, "PaymentProviderServiceKey") Then Me.RaisePropertyChanged("PaymentProviderServiceKey")
                Me.PropertyModified(Of String)("PaymentProviderServiceKey", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentProviderServiceKey_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProviderServiceKey", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProviderServiceKey", "Payment Provider Service Key")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderServiceKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProviderServiceKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.PaymentProviderServiceKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProviderServiceKey_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProviderServiceKey")
            If ToolTip = "" Then ToolTip = "Enter PaymentProviderServiceKey"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read, write and visibility rules as the other payment text fields. Outside design mode
    ''' the getter returns whatever ItemModel or the lookup row holds.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderPassword", MaxLength:=100)>
    Public Property PaymentProviderPassword As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderPassword Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProviderPassword
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentProviderPassword")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentProviderPassword
                If Me.ChangePropertyValue(Of String)(ItemModel.PaymentProviderPassword, value, "PaymentProviderPassword") Then Me.RaisePropertyChanged("PaymentProviderPassword")
                Me.PropertyModified(Of String)("PaymentProviderPassword", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentProviderPassword_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProviderPassword", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProviderPassword", "Payment Provider Password")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPassword_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProviderPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty value hides the field in View mode, so its row appears only
                        ' when a value is stored.
                        If Me.PaymentProviderPassword = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPassword_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProviderPassword")
            If ToolTip = "" Then ToolTip = "Enter PaymentProviderPassword"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Text column with MaxLength 100 and the usual Nothing-skipping setter.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderRef", MaxLength:=100)>
    Public Property PaymentProviderRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentProviderRef
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentProviderRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.PaymentProviderRef
                If Me.ChangePropertyValue(Of String)(ItemModel.PaymentProviderRef, value, "PaymentProviderRef") Then Me.RaisePropertyChanged("PaymentProviderRef")
                Me.PropertyModified(Of String)("PaymentProviderRef", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentProviderRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentProviderRef", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PaymentProviderRef", "Payment Provider Ref")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentProviderRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.PaymentProviderRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentProviderRef_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("PaymentProviderRef")
            If ToolTip = "" Then ToolTip = "Enter PaymentProviderRef"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid column. Unlike APIKey1 and APIKey2 it has no IsChecked companion and no
    ''' empty rule for visibility.
    ''' </summary>
    <VSEditor("tblCustomer", "APIKey0")>
    Public Property APIKey0 As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.APIKey0
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Guid)("APIKey0")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.APIKey0
            If Me.ChangePropertyValue(Of Guid)(ItemModel.APIKey0, value, "APIKey0") Then Me.RaisePropertyChanged("APIKey0")
            Me.PropertyModified(Of Guid)("APIKey0", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property APIKey0_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("APIKey0", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("APIKey0", "APIKey 0")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property APIKey0_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("APIKey0")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Shown in View mode regardless of its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property APIKey0_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("APIKey0")
            If ToolTip = "" Then ToolTip = "Enter APIKey0"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid: Nothing means no key is stored. A companion APIKey1_IsChecked property
    ''' reports that state.
    ''' </summary>
    <VSEditor("tblCustomer", "APIKey1")>
    Public Property APIKey1 As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Either branch returns ItemModel.APIKey1 unchanged, so Nothing passes through as
                ' Nothing.
                If ItemModel.APIKey1.HasValue Then
                    Return ItemModel.APIKey1
                Else
                    Return Nothing
                End If
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                ' GetValue is asked for Guid? so the lookup row can yield Nothing as well as a
                ' value.
                Return Me.LKCustomerViewModel.GetValue(Of Guid?)("APIKey1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            Dim OldValue As Guid? = ItemModel.APIKey1
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.APIKey1, value, "APIKey1") Then Me.RaisePropertyChanged("APIKey1")
            Me.PropertyModified(Of Guid?)("APIKey1", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property APIKey1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("APIKey1", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("APIKey1", "APIKey 1")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Reports whether APIKey1 holds a value, read through the APIKey1 getter and so through the
    ''' same source order.
    ''' </summary>
    Public Property APIKey1_IsChecked As Boolean
        Get
            Return APIKey1.HasValue
        End Get
        Set(value As Boolean)
            ' HasValue is read before any change so the modification record gets the prior checked
            ' state.
            Dim OldValue As Boolean = APIKey1.HasValue
            If Not value Then
                ' Unchecking clears the key through the APIKey1 property, so that setter's own
                ' notification and modification tracking run as well.
                APIKey1 = Nothing
            Else
                APIKey1 = Nothing
            End If
            Me.RaisePropertyChanged("APIKey1_IsChecked")
            ' Visible is re-raised too because the View-mode rule below depends on HasValue.
            Me.RaisePropertyChanged("APIKey1_Visible")
            ' Recorded under the name APIKey1_IsChecked, separately from the APIKey1 record made
            ' by the inner setter.
            Me.PropertyModified(Of Boolean)("APIKey1_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property APIKey1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("APIKey1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a key with no value hides the field; other modes show it.
                        If Not Me.APIKey1.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property APIKey1_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("APIKey1")
            If ToolTip = "" Then ToolTip = "Enter APIKey1"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' A second nullable Guid, handled like APIKey1.
    ''' </summary>
    <VSEditor("tblCustomer", "APIKey2")>
    Public Property APIKey2 As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.APIKey2.HasValue Then
                    Return ItemModel.APIKey2
                Else
                    Return Nothing
                End If
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Guid?)("APIKey2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            Dim OldValue As Guid? = ItemModel.APIKey2
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.APIKey2, value, "APIKey2") Then Me.RaisePropertyChanged("APIKey2")
            Me.PropertyModified(Of Guid?)("APIKey2", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property APIKey2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("APIKey2", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("APIKey2", "APIKey 2")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Reports and records the HasValue state of APIKey2 in the same way as APIKey1_IsChecked.
    ''' </summary>
    Public Property APIKey2_IsChecked As Boolean
        Get
            Return APIKey2.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = APIKey2.HasValue
            If Not value Then
                APIKey2 = Nothing
            Else
                APIKey2 = Nothing
            End If
            Me.RaisePropertyChanged("APIKey2_IsChecked")
            ' Raised because APIKey2_Visible depends on HasValue in View mode.
            Me.RaisePropertyChanged("APIKey2_Visible")
            Me.PropertyModified(Of Boolean)("APIKey2_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property APIKey2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("APIKey2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.APIKey2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property APIKey2_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("APIKey2")
            If ToolTip = "" Then ToolTip = "Enter APIKey2"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Boolean column following the IsTestDatabase pattern.
    ''' </summary>
    <VSEditor("tblCustomer", "Allocated")>
    Public Property Allocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Allocated
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of Boolean)("Allocated")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ItemModel.Allocated
            If Me.ChangePropertyValue(Of Boolean)(ItemModel.Allocated, value, "Allocated") Then Me.RaisePropertyChanged("Allocated")
            Me.PropertyModified(Of Boolean)("Allocated", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Allocated_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Allocated", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Allocated", "Allocated")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Allocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Allocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Shown in View mode whether True or False.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Allocated_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Allocated")
            If ToolTip = "" Then ToolTip = "Enter Allocated"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Read-only text for display. The UserGetFormattedValue hook can supply it. Otherwise a stored
    ''' date is formatted as a two-digit day, an abbreviated month and a two-digit year, and no date
    ''' gives an empty string.
    ''' </summary>
    Public ReadOnly Property ArchivedDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ArchivedDate", FormattedValue) Then
                ' The UI culture, not the formatting culture, supplies the month abbreviations.
                ' The same date therefore reads differently for users with different display
                ' languages.
                If ArchivedDate.HasValue Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblCustomer", "ArchivedDate")>
    Public Property ArchivedDate As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ArchivedDate.HasValue Then
                    Return ItemModel.ArchivedDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                Return Me.LKCustomerViewModel.GetValue(Of DateTime?)("ArchivedDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            ' Requires a loaded ItemModel, like the other setters.
            Dim OldValue As DateTime? = ItemModel.ArchivedDate
            If Me.ChangePropertyValue(Of DateTime?)(ItemModel.ArchivedDate, value, "ArchivedDate") Then
                ' ArchivedDate_Formatted is derived from this value, so it is re-raised with
                ' ArchivedDate; otherwise a binding to the formatted text would keep the old date.
                Me.RaisePropertyChanged("ArchivedDate")
                Me.RaisePropertyChanged("ArchivedDate_Formatted")
            End If
            Me.PropertyModified(Of DateTime?)("ArchivedDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ArchivedDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ArchivedDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The IsChecked pair lets a check box switch the date on and off. Its getter is simply whether
    ''' a date is stored.
    ''' </summary>
    Public Property ArchivedDate_IsChecked As Boolean
        Get
            Return ArchivedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ArchivedDate.HasValue
            If Not value Then
                ArchivedDate = Nothing
            Else
                ' Checking stores today's date from the local clock with the time cut to midnight.
                ' It goes through the ArchivedDate setter, so the formatted text is refreshed too.
                ArchivedDate = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("ArchivedDate_IsChecked")
            ' Re-raised because the View-mode visibility below depends on whether a date exists.
            Me.RaisePropertyChanged("ArchivedDate_Visible")
            Me.PropertyModified(Of Boolean)("ArchivedDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' When viewing, a record with no archived date hides the field.
                        If Not Me.ArchivedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ArchivedDate_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ArchivedDate")
            If ToolTip = "" Then ToolTip = "Enter ArchivedDate"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Created only by the full constructor when IncludeContact is True. DisplayName reads
    ''' ContactName from it, so it must exist whenever DisplayName falls through to the contact.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel

    ''' <summary>
    ''' Resolution order: the design placeholder, then the GetAbbrv hook, then the lookup row's
    ''' abbreviation if a lookup is loaded. Failing those, an abbreviation is computed from
    ''' DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    If LKViewModel Is Nothing Then
                        ' Goes through DisplayName, which may in turn read the contact's name.
                        Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Abbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: the GetDisplayName hook, then the contact's name when no lookup is loaded,
    ''' otherwise the lookup row's DisplayName.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Dim Dsc As String = GetDisplayName()
            If Dsc = "" Then
                If LKViewModel Is Nothing Then
                    ' ContactViewModel is read without a null check, so this branch requires a
                    ' view model built with IncludeContact True. A Nothing ContactName becomes "".
                    Dsc = CoreFunctions.IIf(Of String)(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
                    ' A record that is only added and has no contact name shows "Adding New
                    ' Record", so its title is not blank while it is being created.
                    If Dsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then Dsc = "Adding New Record"
                Else
                    Dsc = LKViewModel.DisplayName
                End If
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Created by DefineDependantViewModels. SetLookupValues and ClearDependencyLists use it
    ''' without a null check, so that method must run before them.
    ''' </summary>
    Public Property ProductLicenceViewModelCollection As ProductLicenceViewModelCollection

    Public Property CurrentProductLicenceViewModel As ProductLicenceViewModel
        Get
            Return m_CurrentProductLicenceViewModel
        End Get
        Set(value As ProductLicenceViewModel)
            ' Passes an empty property name to ChangePropertyValue and raises the named change
            ' itself, only when the reference actually changes.
            If Me.ChangePropertyValue(Of ProductLicenceViewModel)(m_CurrentProductLicenceViewModel, value, "") Then Me.RaisePropertyChanged("CurrentProductLicenceViewModel")
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor. It controls whether ContactViewModel is created and is passed as the
    ''' third argument to GetCustomerAsync.
    ''' </summary>
    Public Property IncludeContact As Boolean

    ''' <summary>
    ''' A positive value from the UserGetFormWidth hook wins; zero or negative falls back to 800.
    ''' The hook is called twice when it wins, so it must return the same value both times.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If Me.UserGetFormWidth() > 0 Then
                Return Me.UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth with a fallback of 890.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If Me.UserGetFormHeight() > 0 Then
                Return Me.UserGetFormHeight()
            Else
                Return 890
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKCustomerViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel. CType passes Nothing through but throws
    ''' InvalidCastException if a lookup of another type was assigned.
    ''' </summary>
    Public ReadOnly Property LKCustomerViewModel As LKCustomerViewModel
        Get
            Return CType(LKViewModel, LKCustomerViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Sets no parents and creates no contact; CustomerViewModel_DesignMode uses it.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal IncludeContact As Boolean, ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no explicit ViewModel is given, the record-card parent doubles as ParentViewModel.
        If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel

        Me.IncludeContact = IncludeContact
        If IncludeContact Then
            ' The contact view model receives the raw ViewModel argument, which may be Nothing,
            ' rather than the resolved ParentViewModel.
            Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
        End If
    End Sub

    ''' <summary>
    ''' Builds the product licence child collection with this card as parent and record-card parent.
    ''' It then subscribes to the collection's list so that additions and removals reach the
    ''' LinkedTable_CollectionChanged handler.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        ' 1 x n: CustomerID <- fkCustomerID
        Me.ProductLicenceViewModelCollection = New ProductLicenceViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
        AddHandler Me.ProductLicenceViewModelCollection.vmList.CollectionChanged, New Specialized.NotifyCollectionChangedEventHandler(AddressOf LinkedTable_CollectionChanged)
    End Sub

    ''' <summary>
    ''' Customer sets no lookup values of its own here. It only empties the child collection and
    ''' always returns True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim Success As Boolean = True

        Me.ProductLicenceViewModelCollection.ClearCollection()

        Return Success
    End Function

    Protected Overrides Sub ClearDependencyLists()
        ' Requires DefineDependantViewModels to have run, since the collection is used without a
        ' null check.
        Me.ProductLicenceViewModelCollection.ClearCollection()
    End Sub

    ''' <summary>
    ''' Copies the model's ProductLicenceModels into the child collection, skipping this when the
    ''' collection does not exist. ItemModel must already be loaded, as GetItem ensures by calling
    ''' this right after setting it.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        ' 1 x n: CustomerID <- fkCustomerID
        If Me.ProductLicenceViewModelCollection IsNot Nothing Then Me.ProductLicenceViewModelCollection.LoadDependantList(ItemModel.ProductLicenceModels)
    End Sub

    ''' <summary>
    ''' The model creates the child record first, so it belongs to ItemModel and travels with it on
    ''' save. The collection then wraps it in a view model, and Modified marks the card as changed.
    ''' </summary>
    Public Function AddProductLicence() As ProductLicenceViewModel
        Dim vmd As ProductLicenceModel = ItemModel.AddProductLicence()
        Dim vm As ProductLicenceViewModel = Me.ProductLicenceViewModelCollection.Add(vmd)
        Me.Modified = True
        Return vm
    End Function


    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
        ' Goes through the CustomerID setter, so change notification and modification tracking
        ' apply to the new ID; ItemModel must be loaded.
        Me.CustomerID = ID
    End Sub


    ''' <summary>
    ''' Filled by LoadLookups. It is Nothing until then, and an empty list if the product lookup
    ''' call failed.
    ''' </summary>
    Public Property ProductLK As List(Of LKProductViewModel)

    ''' <summary>
    ''' Builds a new filtered list on each read, dropping products whose Archive flag is True.
    ''' Returns Nothing until LoadLookups has filled ProductLK.
    ''' </summary>
    Public ReadOnly Property AvailableProductLK As List(Of LKProductViewModel)
        Get
            If Me.ProductLK IsNot Nothing Then
                Return Me.ProductLK.Where( _
                    Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the designer an instance with an empty model and an empty lookup row, so the bindings
    ''' resolve.
    ''' </summary>
    Public Shared ReadOnly Property CustomerViewModel_DesignMode() As CustomerViewModel
        Get
            Dim vmd As New CustomerViewModel
            vmd.ItemModel = New CustomerModel
            Dim vmL As New LKCustomerViewModel
            vmL.LKCustomerModel = New LKCustomerModel
            vmd.LKViewModel = vmL

            Return vmd
        End Get
    End Property

    ''' <summary>
    ''' Stores the ID that the parameterless overload reads, then delegates to it.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Dim srtn As ServerReplyContext = Await Me.GetItem(IncludeDependantsMask)
        Return srtn
    End Function


    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim sMrtn As ServerModelReplyContext(Of CustomerModel)

        ' The mask is stored before the UpdateRequired check and passed later to GetCustomerAsync.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' UpdateRequired decides whether a fetch is needed at all. When it returns False, an empty
        ' reply is returned and nothing below runs.
        If Me.UpdateRequired() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded before the record so the product lists exist before the record's
        ' bindings refresh. LoadLookups always returns True, so the flag stays set.
        Me.LookupsLoaded = Await Me.LoadLookups

        Me.BeforeGetItem()
        Dim CustomerPrxy As New CustomerProxy
        sMrtn = Await CustomerPrxy.GetCustomerAsync(Me.ID, Me.IncludeDependantsMask, Me.IncludeContact, False)
        If sMrtn.Success = True Then
            ' A successful call with no model means the ID matched nothing. The reply is turned
            ' into a failure with a not-found message so callers see a single error path.
            If sMrtn.Model Is Nothing Then
                sMrtn.ResultInformation = ""
                sMrtn.Success = False
                sMrtn.ErrorContext = New ErrorContext(String.Format("Customer with ID {0} not found", Me.ID), "", "")
                Return sMrtn.ToServerReplyContext
            End If

            ' The order matters. The model must be set before LoadLinkedTables reads its
            ' ProductLicenceModels, and AfterGetItem then sees the filled children.
            Me.ItemModel = sMrtn.Model

            Me.LoadLinkedTables()

            Me.AfterGetItem()
            ' An empty property name tells bindings that every property may have changed,
            ' refreshing the whole card at once.
            Me.RaisePropertyChanged("")
            ' Cleared last so that the load itself does not count as an edit.
            Me.Modified = False
        End If
        Return sMrtn.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Fetches only the light lookup row, and only when none is held. Using disposes the proxy
    ''' after the call. LoadLookups runs after a successful fetch and does nothing if lookups are
    ''' already loaded.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Cannot combine with GetItem above because of need to allow Business to modify the LK?
        If Me.LKViewModel Is Nothing Then

            Using PprOxy As New CustomerProxy
                Dim DLMrtn As ServerLKModelReplyContext(Of Models.LKCustomerModel) = Await PprOxy.CustomerLookupItemAsync(Me.ID, False)
                If DLMrtn.Success Then
                    Me.LKViewModel = New LKCustomerViewModel With {.LKCustomerModel = DLMrtn.Model}
                    Await Me.LoadLookups()
                End If
                Return DLMrtn
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave is checked first. On failure nothing is shown or sent and its reply is
        ' returned.
        Dim srtn As ServerReplyContext = Me.OKToSave

        If srtn.Success Then
            Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)
            ' A failed BeforeUpdateUserCode stops the save before the server call but still
            ' reaches EndScreenUpdate.
            srtn = Await Me.BeforeUpdateUserCode

            If srtn.Success Then
                Dim CustomerPrxy As New CustomerProxy

                ' With no added, modified or deleted state nothing is sent, and the reply from
                ' BeforeUpdateUserCode is returned.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then
                    Me.UpdateStages += 1
                    srtn = Await CustomerPrxy.UpdateCustomerAsync(Me.ItemModel, False)

                    ' UpdateStages counts the stage before the call and UpdateProgress advances
                    ' after it, whether or not the call succeeded.
                    Me.UpdateProgress += 1
                    If srtn.Success Then
                        ' Get the associated LK table - may have be changed by Business
                        ' Not all LVBV sub-classes use LKCustomerVIewModelCollection,  but this does no harm.
                        Dim lvbvCollection As LKCustomerViewModelCollection = Nothing
                        ' The console's displayed lookup collection is used only when it holds
                        ' customers. For any other type lvbvCollection stays Nothing and the list
                        ' refresh below is skipped.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKCustomerViewModelCollection Then
                            lvbvCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKCustomerViewModelCollection)
                        End If

                        srtn = Await Me.AfterUpdateUserCode()
                        If srtn.Success Then
                            ' Modified is cleared once AfterUpdateUserCode succeeds, before the
                            ' sync and lookup refresh run.
                            Me.Modified = False

                            ' The sync and lookup update run even when no customer list is on
                            ' display. Only the list refresh and the product licence sync depend
                            ' on the list.
                            Await UpdateLKData(CustomerPrxy, lvbvCollection)
                            If lvbvCollection IsNot Nothing Then
                                lvbvCollection.RefreshLookupList()

                                Dim ProductLicnceProxy As New ProductLicenceProxy
                                ' Each licence in the filtered list that has a model pushes its
                                ' own sync data through one shared proxy. The dependant list is
                                ' refreshed after the loop.
                                For Each PrdctLcncIVBV As ProductLicenceViewModel In Me.ProductLicenceViewModelCollection.vmFilteredList
                                    If PrdctLcncIVBV.ItemModel IsNot Nothing Then
                                        Await PrdctLcncIVBV.UpdateLKData(ProductLicnceProxy)
                                    End If
                                Next
                                Me.ProductLicenceViewModelCollection.RefreshDependantList()
                            End If

                            Me.RaisePropertyChanged("LKViewModel")

                            ' Runs last, after the sync steps that read the model's added,
                            ' modified and deleted flags.
                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            ' Pairs with StartScreenUpdate and runs whenever OKToSave succeeded, whatever happened
            ' afterwards.
            Me.EndScreenUpdate()
        End If
        Return srtn
    End Function

    ''' <summary>
    ''' Mirrors the saved record into sync storage and keeps an on-screen customer lookup list in
    ''' step. Passing Nothing for the list does the sync only.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal CustomerProxy As CustomerProxy, ByVal LKCustomerViewModelCollection As LKCustomerViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' Added and modified records both send a full sync copy built from this view model's
            ' properties, including Archive. Any field added to syncCustomerModel must also be
            ' listed here and in the other overload.
            Await CustomerProxy.UpdateCustomerToSyncAsync(True, New syncCustomerModel With {.CustomerID = Me.CustomerID, _
            .CustomerNo = Me.CustomerNo, _
            .CustomerKey = Me.CustomerKey, _
            .DatabaseMinorVersion = Me.DatabaseMinorVersion, _
            .SQLServer = Me.SQLServer, _
            .CustomerPrefix = Me.CustomerPrefix, _
            .AvailableTextMsgs = Me.AvailableTextMsgs, _
            .CustomerNoTxt = Me.CustomerNoTxt, _
            .IsTestDatabase = Me.IsTestDatabase, _
            .IsEvaluationDatabase = Me.IsEvaluationDatabase, _
            .PaymentProvider = Me.PaymentProvider, _
            .PaymentProviderAPIUrl = Me.PaymentProviderAPIUrl, _
            .PaymentProviderPortalUrl = Me.PaymentProviderPortalUrl, _
            .PaymentProviderClientKey = Me.PaymentProviderClientKey, _
            .PaymentProviderServiceKey = Me.PaymentProviderServiceKey, _
            .PaymentProviderPassword = Me.PaymentProviderPassword, _
            .PaymentProviderRef = Me.PaymentProviderRef, _
            .APIKey0 = Me.APIKey0, _
            .APIKey1 = Me.APIKey1, _
            .APIKey2 = Me.APIKey2, _
            .Allocated = Me.Allocated, _
            .Archive = Me.Archive, _
            .ArchivedDate = Me.ArchivedDate _
        }, False)

            If LKCustomerViewModelCollection IsNot Nothing Then
                ' The lookup row is re-fetched from the server instead of being built locally, so
                ' the list shows the server's version of the row.
                Dim LKCustomerSMRtn As ServerLKModelReplyContext(Of LKCustomerModel) = Await CustomerProxy.CustomerLookupItemAsync(Me.CustomerID, False)
                If LKCustomerSMRtn.Success AndAlso LKCustomerSMRtn.Model IsNot Nothing Then
                    Dim LKCustomerUDmd As LKCustomerModel = LKCustomerSMRtn.Model
                    ' A new record appends a lookup entry. An existing one replaces the model of
                    ' the entry whose ID matches, and nothing happens if none matches.
                    If Me.ItemModel.WasAdded Then
                        If LKCustomerViewModelCollection.vmLK IsNot Nothing Then
                            LKCustomerViewModelCollection.vmLK.Add(New LKCustomerViewModel With {.LKCustomerModel = LKCustomerUDmd})
                        End If
                    Else
                        Dim LKCustomerUIVmd As LKCustomerViewModel = (From lk In LKCustomerViewModelCollection.vmLK Where lk.ID = Me.CustomerID).FirstOrDefault
                        If LKCustomerUIVmd IsNot Nothing Then LKCustomerUIVmd.LKCustomerModel = LKCustomerUDmd
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            Dim LKCustomerUIVmd As LKCustomerViewModel = Nothing
            If LKCustomerViewModelCollection IsNot Nothing Then
                ' For a deletion, the list entry is removed first and the delete is then sent to
                ' sync; the sync delete is also sent when no list was passed.
                LKCustomerUIVmd = (From lk In LKCustomerViewModelCollection.vmLK Where lk.ID = Me.CustomerID).FirstOrDefault
                Dim LKCustomerModel As LKCustomerModel = LKCustomerUIVmd.LKCustomerModel
                LKCustomerViewModelCollection.vmLK.Remove(LKCustomerUIVmd)   ' Will automatically select last Item in collection if removed Item was selected
            End If

            Await CustomerProxy.DeleteCustomerToSyncAsync(True, Me.CustomerID, False)
        End If
    End Function

    ''' <summary>
    ''' Same sync rules as the overload above, without touching any lookup list.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal CustomerProxy As CustomerProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Await CustomerProxy.UpdateCustomerToSyncAsync(True, New syncCustomerModel With {.CustomerID = Me.CustomerID, _
            .CustomerNo = Me.CustomerNo, _
            .CustomerKey = Me.CustomerKey, _
            .DatabaseMinorVersion = Me.DatabaseMinorVersion, _
            .SQLServer = Me.SQLServer, _
            .CustomerPrefix = Me.CustomerPrefix, _
            .AvailableTextMsgs = Me.AvailableTextMsgs, _
            .CustomerNoTxt = Me.CustomerNoTxt, _
            .IsTestDatabase = Me.IsTestDatabase, _
            .IsEvaluationDatabase = Me.IsEvaluationDatabase, _
            .PaymentProvider = Me.PaymentProvider, _
            .PaymentProviderAPIUrl = Me.PaymentProviderAPIUrl, _
            .PaymentProviderPortalUrl = Me.PaymentProviderPortalUrl, _
            .PaymentProviderClientKey = Me.PaymentProviderClientKey, _
            .PaymentProviderServiceKey = Me.PaymentProviderServiceKey, _
            .PaymentProviderPassword = Me.PaymentProviderPassword, _
            .PaymentProviderRef = Me.PaymentProviderRef, _
            .APIKey0 = Me.APIKey0, _
            .APIKey1 = Me.APIKey1, _
            .APIKey2 = Me.APIKey2, _
            .Allocated = Me.Allocated, _
            .Archive = Me.Archive, _
            .ArchivedDate = Me.ArchivedDate _
        }, False)

        ElseIf Me.ItemModel.WasDeleted Then

            Await CustomerProxy.DeleteCustomerToSyncAsync(True, Me.CustomerID, False)
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the first await, so a second call made while the fetch is running
        ' returns at once instead of fetching again.
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True
            Dim ProductPrxy As New ProductProxy
            ' ConfigureAwait(False) lets the code after it resume on a thread-pool thread, so the
            ' notifications below can be raised from that thread rather than the caller's.
            Dim PLMrtn As ServerLKModelListReplyContext(Of LKProductModel) = Await ProductPrxy.ProductLookupAsync("", False).ConfigureAwait(False)
            Dim ProductLKList As New List(Of LKProductViewModel)
            If PLMrtn.Success Then
                For Each LKProductMd As LKProductModel In PLMrtn.ModelList
                    ProductLKList.Add(New LKProductViewModel With {.LKProductModel = LKProductMd})
                Next
                Me.ProductLK = ProductLKList
            Else
                ' On failure an empty list is stored, so AvailableProductLK returns an empty list
                ' rather than Nothing.
                Me.ProductLK = New List(Of LKProductViewModel)
            End If

            ' Tells bindings that the product-derived properties can now be read.
            Me.RaisePropertyChanged("AvailableProductLK")
            Me.RaisePropertyChanged("Product_DisplayName")
            Me.RaisePropertyChanged("ProductID_DisplayName")
        End If
        ' Always returns True, whether the product lookup succeeded, failed or was skipped.
        Return True
    End Function


End Class
