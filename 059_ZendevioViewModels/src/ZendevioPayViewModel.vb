' Exposes one tblZendevioPay row to a bound UI, wrapping a ZendevioPayModel that it reads and
' writes directly. Each column has a value property plus label, tooltip and visibility companions,
' and money and date columns also have formatted text; each companion first asks a user-code hook
' and falls back to a built-in default. Each column setter, once a model is present, captures the
' old value, applies the change, raises notifications if it changed, marks the model, the item and
' (when attached) the parent collection as modified, and then reports the old value through
' PropertyModified. GetItemAsync fetches the row by key through ZendevioPayProxy, installs the
' model, refreshes every binding and clears Modified. SaveDataAsync runs a before-update hook, the
' proxy update and an after-update hook in that order, and clears Modified only when all three
' succeed.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models


Partial Public Class ZendevioPayViewModel


    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


#Region "Properties"

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. DirectCast passes Nothing through for a
    ''' detached item but throws if the base holds a collection of another type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ZendevioPayViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ZendevioPayViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase, so whatever the base holds and what the column
    ''' properties below read are the same object. Setting it swaps the model without raising
    ''' per-column notifications; GetItemAsync raises a blanket refresh afterwards for that reason.
    ''' </summary>
    Public Property ItemModel As ZendevioPayModel
        Get
            Return DirectCast(ItemModelBase, ZendevioPayModel)
        End Get
        Set(value As ZendevioPayModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Amount"

    ''' <summary>
    ''' Display text for Amount. User code gets first say through UserGetFormattedValue, which fills
    ''' Result and returns True when it supplies text.
    ''' </summary>
    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("Amount", Result) Then
                ' With no provider, "c" uses the thread's current culture, so 1234.5 becomes
                ' "$1,234.50" under en-US. The date properties below use CurrentUICulture instead.
                Result = String.Format("{0:c}", Amount)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the Amount column of tblZendevioPay for the editor.
    ''' </summary>
    <VSEditor("tblZendevioPay", "Amount")>
    Public Property Amount As Decimal
        Get
            ' The design surface gets a fixed value so bound controls render something without a
            ' loaded model.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Amount
            Else
                ' For a Decimal, Nothing is 0D, so an item with no model reads as zero, and
                ' Amount_Visible hides it in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so PropertyModified can receive the
                ' previous value.
                Dim OldValue As Decimal = ItemModel.Amount
                ' Only an actual change raises notifications. Amount_Formatted is raised as well
                ' because its text is derived from Amount.
                If ChangePropertyValue(Of Decimal)(ItemModel.Amount, value, "Amount") Then
                    RaisePropertyChanged("Amount")
                    RaisePropertyChanged("Amount_Formatted")
                End If
                ' These dirty-flag steps run whether or not the value changed, so assigning the
                ' same amount still marks the model, the item and an attached collection as
                ' modified.
                ItemModel.MarkAsModified()
                ' Only attached items push the dirty state up to their collection. A detached item
                ' may have no collection, and it is never reached here.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The last argument is passed True on every call in this class. The old value lets
                ' user code compare it with the new one.
                PropertyModified(Of Decimal)("Amount", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text: the user-code description wins, otherwise the language lookup is keyed by
    ''' "Amount" with "Amount" as its default text.
    ''' </summary>
    Public ReadOnly Property Amount_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Amount", Result) Then
                Result = ZendevioLanguage.GetLanguageString("Amount", "Amount")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two tiers: user code can force it on or off, and UseDefault falls
    ''' through to the rule for the current view mode.
    ''' </summary>
    Public ReadOnly Property Amount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In read-only View mode a zero amount is hidden. In any other mode
                            ' the field is shown so it can be edited.
                            If Amount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any enum value not handled above hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User code may supply a tooltip. VB string equality treats Nothing as equal to "", so a
    ''' Nothing result also falls back to the default text.
    ''' </summary>
    Public ReadOnly Property Amount_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Amount")
            If Result = "" Then Result = "Enter Amount"
            Return Result
        End Get
    End Property

#End Region

#Region "CustomerID"

    ''' <summary>
    ''' Same setter pattern as Amount, but no formatted companion exists, so only CustomerID is
    ''' raised.
    ''' </summary>
    <VSEditor("tblZendevioPay", "CustomerID")>
    Public Property CustomerID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CustomerID
            Else
                ' For a Guid, Nothing yields the default Guid, so an unloaded item reports that
                ' value rather than failing.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.CustomerID
                If ChangePropertyValue(Of Guid)(ItemModel.CustomerID, value, "CustomerID") Then
                    RaisePropertyChanged("CustomerID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("CustomerID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("CustomerID", Result) Then
                Result = ZendevioLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike Amount, UseDefault shows this field in every view mode; the inner Select has only a
    ''' Case Else.
    ''' </summary>
    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("CustomerID")
            If Result = "" Then Result = "Enter CustomerID"
            Return Result
        End Get
    End Property

#End Region

#Region "DispersalDate"

    ''' <summary>
    ''' The text stays empty when there is no date and user code supplies none, so a blank cell
    ''' shows rather than a formatted minimum date.
    ''' </summary>
    Public ReadOnly Property DispersalDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("DispersalDate", Result) Then
                If DispersalDate.HasValue Then
                    ' Formats as a two-digit day, the month abbreviation and a two-digit year; the
                    ' abbreviation follows the UI culture, not the formatting culture.
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DispersalDate)
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column. Nothing means no dispersal date has been recorded.
    ''' </summary>
    <VSEditor("tblZendevioPay", "DispersalDate")>
    Public Property DispersalDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches yield the model's value. A model holding no date comes back as
                ' Nothing.
                If ItemModel.DispersalDate.HasValue Then
                    Return ItemModel.DispersalDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.DispersalDate
                If ChangePropertyValue(Of Date?)(ItemModel.DispersalDate, value, "DispersalDate") Then
                    RaisePropertyChanged("DispersalDate")
                    RaisePropertyChanged("DispersalDate_Formatted")
                    ' Visibility is raised here because in View mode it depends on whether a date
                    ' is present.
                    RaisePropertyChanged("DispersalDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("DispersalDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DispersalDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DispersalDate", Result) Then
                Result = ZendevioLanguage.GetLanguageString("DispersalDate", "Dispersal Date")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for the nullable date. It reads as checked exactly when a date is
    ''' present.
    ''' </summary>
    Public Property DispersalDate_IsChecked As Boolean
        Get
            Return DispersalDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = DispersalDate.HasValue
            ' Both branches assign through DispersalDate, so its setter does the model update, the
            ' dirty flags and its own PropertyModified call before the notifications below.
            If Not value Then
                DispersalDate = Nothing
            Else
                ' Checking always stores today at midnight, and it replaces any date already
                ' present.
                DispersalDate = Date.Now.Date
            End If
            RaisePropertyChanged("DispersalDate_IsChecked")
            RaisePropertyChanged("DispersalDate_Visible")
            ' This call reports only the checkbox's old state; the date change was already
            ' reported by the DispersalDate setter.
            PropertyModified(Of Boolean)("DispersalDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when no date is set. In other modes it is shown so a date
    ''' can be entered.
    ''' </summary>
    Public ReadOnly Property DispersalDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DispersalDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not DispersalDate.HasValue Then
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

    Public ReadOnly Property DispersalDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DispersalDate")
            If Result = "" Then Result = "Enter DispersalDate"
            Return Result
        End Get
    End Property

#End Region

#Region "DispersalRef"

    ''' <summary>
    ''' The attribute carries a maximum length of 100 alongside the table and column names.
    ''' </summary>
    <VSEditor("tblZendevioPay", "DispersalRef", MaxLength:=100)>
    Public Property DispersalRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DispersalRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DispersalRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no change, no dirty flag. To clear the
            ' reference, the caller has to assign "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.DispersalRef
                If ChangePropertyValue(Of String)(ItemModel.DispersalRef, value, "DispersalRef") Then
                    RaisePropertyChanged("DispersalRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("DispersalRef", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DispersalRef_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DispersalRef", Result) Then
                Result = ZendevioLanguage.GetLanguageString("DispersalRef", "Dispersal Ref")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DispersalRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DispersalRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Because Nothing = "" is True in VB, this hides the field in View
                            ' mode both when the reference is empty and when it is Nothing.
                            If DispersalRef = "" Then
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

    Public ReadOnly Property DispersalRef_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DispersalRef")
            If Result = "" Then Result = "Enter DispersalRef"
            Return Result
        End Get
    End Property

#End Region

#Region "Fee"

    ''' <summary>
    ''' Same user-code-first pattern as Amount_Formatted, with a current-culture currency fallback.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("Fee", Result) Then
                Result = String.Format("{0:c}", Fee)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Decimal column with the same read, write and design-mode behaviour as Amount; an unloaded
    ''' item reads 0D.
    ''' </summary>
    <VSEditor("tblZendevioPay", "Fee")>
    Public Property Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Fee
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.Fee
                If ChangePropertyValue(Of Decimal)(ItemModel.Fee, value, "Fee") Then
                    RaisePropertyChanged("Fee")
                    RaisePropertyChanged("Fee_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("Fee", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Fee_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Fee", Result) Then
                Result = ZendevioLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A zero fee is hidden in View mode, so an unloaded item (which reads
                            ' 0D) never shows a fee there.
                            If Fee = 0 Then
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

    Public ReadOnly Property Fee_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Fee")
            If Result = "" Then Result = "Enter Fee"
            Return Result
        End Get
    End Property

#End Region

#Region "IsTestTransaction"

    ''' <summary>
    ''' Boolean flag column. Both the design-mode and no-model paths report False explicitly.
    ''' </summary>
    <VSEditor("tblZendevioPay", "IsTestTransaction")>
    Public Property IsTestTransaction As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IsTestTransaction
            Else
                ' Nothing would also give False for a Boolean; the literal states that intent
                ' directly.
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.IsTestTransaction
                If ChangePropertyValue(Of Boolean)(ItemModel.IsTestTransaction, value, "IsTestTransaction") Then
                    RaisePropertyChanged("IsTestTransaction")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Boolean)("IsTestTransaction", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IsTestTransaction_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("IsTestTransaction", Result) Then
                Result = ZendevioLanguage.GetLanguageString("IsTestTransaction", "Is Test Transaction")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Always visible under UseDefault. A False value is still shown in View mode, unlike zero
    ''' amounts or empty references.
    ''' </summary>
    Public ReadOnly Property IsTestTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsTestTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IsTestTransaction_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("IsTestTransaction")
            If Result = "" Then Result = "Enter IsTestTransaction"
            Return Result
        End Get
    End Property

#End Region

#Region "OrgTransDate"

    ''' <summary>
    ''' Mirrors DispersalDate_Formatted: user text first, otherwise UI-culture "dd-MMM-yy", and
    ''' empty when there is no date.
    ''' </summary>
    Public ReadOnly Property OrgTransDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("OrgTransDate", Result) Then
                If OrgTransDate.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OrgTransDate)
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column handled exactly like DispersalDate, including the raising of its
    ''' formatted and visibility companions.
    ''' </summary>
    <VSEditor("tblZendevioPay", "OrgTransDate")>
    Public Property OrgTransDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.OrgTransDate.HasValue Then
                    Return ItemModel.OrgTransDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.OrgTransDate
                If ChangePropertyValue(Of Date?)(ItemModel.OrgTransDate, value, "OrgTransDate") Then
                    RaisePropertyChanged("OrgTransDate")
                    RaisePropertyChanged("OrgTransDate_Formatted")
                    RaisePropertyChanged("OrgTransDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("OrgTransDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OrgTransDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("OrgTransDate", Result) Then
                Result = ZendevioLanguage.GetLanguageString("OrgTransDate", "Org Trans Date")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for OrgTransDate. Unchecking stores Nothing; checking stores today's date
    ''' through the OrgTransDate setter.
    ''' </summary>
    Public Property OrgTransDate_IsChecked As Boolean
        Get
            Return OrgTransDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = OrgTransDate.HasValue
            If Not value Then
                OrgTransDate = Nothing
            Else
                ' Checking replaces an existing date with today even when the box was already
                ' checked.
                OrgTransDate = Date.Now.Date
            End If
            RaisePropertyChanged("OrgTransDate_IsChecked")
            RaisePropertyChanged("OrgTransDate_Visible")
            PropertyModified(Of Boolean)("OrgTransDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in View mode when there is no date. Shown otherwise so a date can be entered.
    ''' </summary>
    Public ReadOnly Property OrgTransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrgTransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not OrgTransDate.HasValue Then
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

    Public ReadOnly Property OrgTransDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("OrgTransDate")
            If Result = "" Then Result = "Enter OrgTransDate"
            Return Result
        End Get
    End Property

#End Region

#Region "ZendevioID"

    ''' <summary>
    ''' Guid column. Same setter pattern as CustomerID, with no formatted or visibility side
    ''' effects.
    ''' </summary>
    <VSEditor("tblZendevioPay", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ZendevioID
                If ChangePropertyValue(Of Guid)(ItemModel.ZendevioID, value, "ZendevioID") Then
                    RaisePropertyChanged("ZendevioID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("ZendevioID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ZendevioID", Result) Then
                Result = ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' No value test applies here: under UseDefault the field shows in every mode.
    ''' </summary>
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ZendevioID")
            If Result = "" Then Result = "Enter ZendevioID"
            Return Result
        End Get
    End Property

#End Region

#Region "ZendevioPay"

    ''' <summary>
    ''' This Guid is the key that the parameterless GetItemAsync passes to the proxy.
    ''' </summary>
    <VSEditor("tblZendevioPay", "ZendevioPay")>
    Public Property ZendevioPay As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioPay
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ZendevioPay
                If ChangePropertyValue(Of Guid)(ItemModel.ZendevioPay, value, "ZendevioPay") Then
                    RaisePropertyChanged("ZendevioPay")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("ZendevioPay", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioPay_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ZendevioPay", Result) Then
                Result = ZendevioLanguage.GetLanguageString("ZendevioPay", "Zendevio Pay")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ZendevioPay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPay")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioPay_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ZendevioPay")
            If Result = "" Then Result = "Enter ZendevioPay"
            Return Result
        End Get
    End Property

#End Region

#Region "StripeRef"

    ''' <summary>
    ''' String column with the same rules as DispersalRef, including the 100-character limit in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblZendevioPay", "StripeRef", MaxLength:=100)>
    Public Property StripeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StripeRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StripeRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before any change or dirty marking, so the stored
            ' reference cannot be set to Nothing through this property.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.StripeRef
                If ChangePropertyValue(Of String)(ItemModel.StripeRef, value, "StripeRef") Then
                    RaisePropertyChanged("StripeRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("StripeRef", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StripeRef_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("StripeRef", Result) Then
                Result = ZendevioLanguage.GetLanguageString("StripeRef", "Stripe Ref")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property StripeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StripeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both count as empty here, so View mode hides the
                            ' field for either.
                            If StripeRef = "" Then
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

    Public ReadOnly Property StripeRef_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("StripeRef")
            If Result = "" Then Result = "Enter StripeRef"
            Return Result
        End Get
    End Property

#End Region

#Region "TransDate"

    ''' <summary>
    ''' TransDate is not nullable, so it is always formatted. An unloaded item shows the formatted
    ''' minimum date unless user code overrides the text.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("TransDate", Result) Then
                ' Uses the same UI-culture "dd-MMM-yy" format as the nullable date columns.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable date column. Date.MinValue, not Nothing, represents the absent value.
    ''' </summary>
    <VSEditor("tblZendevioPay", "TransDate")>
    Public Property TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            Else
                ' With no model the getter returns Date.MinValue, which TransDate_Visible treats
                ' as no date in View mode.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date = ItemModel.TransDate
                If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
                    RaisePropertyChanged("TransDate")
                    RaisePropertyChanged("TransDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date)("TransDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TransDate", Result) Then
                Result = ZendevioLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing with Date.MinValue stands in for the HasValue test used by
                            ' the nullable date columns.
                            If TransDate = Date.MinValue Then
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

    Public ReadOnly Property TransDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("TransDate")
            If Result = "" Then Result = "Enter TransDate"
            Return Result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Passes through to the collection's parent view model. A detached item with no collection
    ''' yields Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through for the container view model, again returning Nothing when there is no
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region "Constructors"


    ''' <summary>
    ''' ItemModel is typed as the base model interface and stored in ItemModelBase unchecked.
    ''' Passing anything other than a ZendevioPayModel makes the typed ItemModel property throw on
    ''' its next read.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ZendevioPayViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As Tortenix.Xperios.Core.IBaseModel, Optional ByVal LKViewModel As Tortenix.Core.ViewModels.ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New
        ' The fields are assigned before InitialiseViewModel and DefineMenuToolBar run, so both
        ' see the parent, the model, the lookup view model and the attach state.
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel


        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching requires a non-null collection: Me.ParentCollection is then Nothing and
        ' reading VmList throws. Detached items are not added to the list.
        If Attach Then Me.ParentCollection.VmList.Add(Me)


        ' Set before initialisation so the item type description is already in place when
        ' InitialiseViewModel runs.
        Me.ItemTypeDsc = "ZendevioPays"
        Me.InitialiseViewModel()

        ' Runs last, after the view model is initialised.
        DefineMenuToolBar()

    End Sub


#End Region

#Region "Design Mode"


    ''' <summary>
    ''' Each read builds a fresh view model attached to a new, empty collection, so the designer
    ''' never shares state between instances.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioPayViewModel_DesignMode() As ZendevioPayViewModel
        Get
            ' The constructor is given no model, so one is assigned right after to keep the column
            ' getters off their no-model paths outside design mode.
            Dim VM As New ZendevioPayViewModel(New ZendevioPayViewModelCollection, True, Nothing, Nothing, True)
            Dim ItemModel As New ZendevioPayModel
            ' Writes the base field directly, the same store that the typed ItemModel property
            ' reads.
            VM.ItemModelBase = ItemModel
            Return VM
        End Get
    End Property


#End Region

#Region "Data Methods"

#Region "Retrieve"


    ''' <summary>
    ''' Skips the server entirely when a model is already present, returning a new reply context.
    ''' Otherwise it loads by the current ZendevioPay key.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext

        Return Await GetItemAsync()
    End Function


    ''' <summary>
    ''' Overload that supplies the key from the current item and forwards to the keyed version.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The key comes from the ZendevioPay property. With no model loaded that property
        ' returns Guid.Empty.
        Dim ReplyData As ServerReplyContext = Await GetItemAsync(ZendevioPay, IncludeDependantsMask)
        Return ReplyData
    End Function


    ''' <summary>
    ''' Load sequence: store the mask, ask whether an update is needed, load lookups for a
    ''' standalone item, run the before hook, fetch, then install the model and refresh.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' Stored on the instance so the hooks and linked-table loading that run later in this call
        ' can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, the method returns a new reply context and leaves the model
        ' and Modified untouched.
        Dim UpdateReqd As Boolean = Await UpdateRequiredAsync()
        If Not UpdateReqd Then Return New ServerReplyContext

        ' Only items without a parent collection load their own lookups here; items in a
        ' collection skip this step.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync
        End If

        ' Runs before the fetch, so a hook sees the old model, if any.
        BeforeGetItem()
        ' UseMaster is passed to the proxy constructor, and a new proxy is created for each call.
        Dim ItemReplyCTX = Await New DataProxy.ZendevioPayProxy(UseMaster).GetZendevioPayAsync(ID)
        If ItemReplyCTX.Success Then
            ' The proxy can report success with no model. That case is turned into a failure that
            ' carries a not-found message naming the ID, and the current model is left in place.
            If ItemReplyCTX.Model Is Nothing Then
                ItemReplyCTX.ResultInformation = ""
                ItemReplyCTX.Success = False
                ItemReplyCTX.ErrorContext = New ErrorContext($"ZendevioPay with ID {ID} not found", "", "")

                Return ItemReplyCTX.ToServerReplyContext
            Else
                ' The model is replaced without calling the column setters, so no per-column
                ' notifications or dirty flags come from this assignment.
                ItemModel = ItemReplyCTX.Model
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                ' An empty property name tells INotifyPropertyChanged listeners that all
                ' properties changed, so every binding re-reads from the new model.
                RaisePropertyChanged("")

                ' Cleared after the linked-table load and the after hook, so anything they change
                ' during loading does not leave the freshly loaded item dirty.
                Modified = False
            End If

        End If

        ' A proxy failure falls through to here unchanged, with the previous model and Modified
        ' still in place.
        Return ItemReplyCTX.ToServerReplyContext


    End Function


    ''' <summary>
    ''' Returns an empty reply at once; nothing is fetched.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Called by GetItemAsync after the model is installed. For this item it completes immediately
    ''' with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext())
    End Function

#End Region

#Region "Save"


    ''' <summary>
    ''' Three stages run in order, and each must report Success before the next starts. The first
    ''' failure goes straight to ExitPoint and its reply is returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim ReplyData As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        ' A failing before-update hook cancels the save before the proxy is called.
        If Not ReplyData.Success Then GoTo ExitPoint

        ' Sends the whole current model to the proxy's update call.
        ReplyData = Await New DataProxy.ZendevioPayProxy(UseMaster).UpdateZendevioPayAsync(ItemModel)
        If Not ReplyData.Success Then GoTo ExitPoint

        ReplyData = Await AfterUpdateUserCodeAsync()
        If Not ReplyData.Success Then GoTo ExitPoint

        ' Reached only when all three stages succeeded. On any failure Modified stays True so the
        ' changes remain pending.
        Me.Modified = False

' The single exit returns the reply from whichever stage ran last, whether it succeeded or failed.
ExitPoint:

        Return ReplyData

    End Function

#End Region

#End Region

#Region "MenuToolBar"



#End Region

#Region "Lookups"


    ''' <summary>
    ''' Load Lookups if not already loaded
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)

        ' Sets the flag each time it is called, without checking it first, and fetches no lookup
        ' data.
        LookupsLoaded = True


        ' Always completes with True, so the GetItemAsync path for standalone items records
        ' LookupsLoaded as True.
        Return Await System.Threading.Tasks.Task.FromResult(True)
    End Function

#End Region


End Class
