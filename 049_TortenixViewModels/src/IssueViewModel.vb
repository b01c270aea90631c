' Wraps one issue record for data binding. Each column property reads from the typed IssueModel
' when one is set, otherwise from the LKIssueViewModel row by column name, and returns fixed
' sample values in design mode. Setters write to the model and raise PropertyChanged only when
' ChangePropertyValue reports a change. They then mark the model, this view model and an attached
' ParentCollection as modified, and pass the old value to PropertyModified. Most columns have
' _Label, _Visible and _ToolTip companions that ask user hooks first and fall back to built-in
' defaults, and the date and status columns also offer _Formatted text. Setters read the old value
' from ItemModel first, so a model must be set before any column is assigned.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection. Every column setter reaches the collection through it
    ''' when Attached is True, so edits made to this item set the collection's own Modified flag.
    ''' </summary>
    Private m_ParentCollection As IssueViewModelCollection
    Public Property ParentCollection() As IssueViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As IssueViewModelCollection)
            ' ChangePropertyValue decides whether the stored reference changed. Only then is the
            ' change announced and the base class's ParentListCollection given the same
            ' collection, which keeps both references pointing at one object. Assigning the
            ' current collection again does nothing at all.
            If Me.ChangePropertyValue(Of IssueViewModelCollection)(m_ParentCollection, value) Then
                Me.RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#Region "Others"
    ''' <summary>
    ''' Shadows the base member to give it the IssueModel type. Getter and setter both go through
    ''' MyBase.ItemModelBase, so base-class code and this class share one model object. Every column
    ''' getter tests it for Nothing before falling back to the lookup row.
    ''' </summary>
    Public Shadows Property ItemModel As IssueModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As IssueModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region " Fields "

    ''' <summary>
    ''' The getter tries its sources in a fixed order: the design-mode sample, then ItemModel, then
    ''' the LKIssueViewModel row, and finally Nothing, which for a Guid yields Guid.Empty. The
    ''' lookup row is read under the key "ID" here, while the other columns use their own column
    ''' names as keys.
    ''' </summary>
    <VSEditor("tblIssue", "IssueID")>
    Public Property IssueID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                ' Returned before ItemModel is touched, so the designer can render the property
                ' without a loaded model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueID
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified can report it.
            ' Because this reads ItemModel directly, assigning the property while no model is set
            ' raises NullReferenceException.
            Dim oldValue As Guid = ItemModel.IssueID
            If Me.ChangePropertyValue(Of Guid)(ItemModel.IssueID, value, "IssueID") Then
                Me.RaisePropertyChanged("IssueID")
            End If
            ' These steps run whether or not ChangePropertyValue reported a change. Assigning the
            ' current value again therefore still marks the model, this view model and an attached
            ' parent collection as modified, and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' Attached guards the access to ParentCollection, so a detached item flags only
            ' itself.
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid)("IssueID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueID_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label and returns True when a user-defined label exists.
            ' Otherwise the text comes from EnsembleViewModel.GetTextString, keyed by the column
            ' name with "Issue ID" as the default text.
            If Not Me.UserGetLabelDsc("IssueID", label) Then label = EnsembleViewModel.GetTextString("IssueID", "Issue ID")
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueID_Visible As Boolean
        Get
            ' User code decides first, and Hidden and Visible are final answers. For NotSpecified
            ' this column is shown in every view mode, since both branches return True. Any other
            ' enum value hides it.
            Select Case Me.UserCodeCheckVisibility("IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueID_ToolTip As String
        Get
            ' An empty result falls back to a fixed prompt. VB's string = treats Nothing as equal
            ' to "", so a tooltip of Nothing takes the fallback too.
            Dim toolTip As String = Me.UserDefinedToolTip("IssueID")
            If toolTip = "" Then toolTip = "Enter IssueID"
            Return toolTip
        End Get
    End Property

    <VSEditor("tblIssue", "IssueSummary", MaxLength:=100)>
    Public Property IssueSummary As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueSummary Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' With a model present, its value is returned as is, including Nothing. The lookup
                ' row is consulted only when there is no model at all.
                Return ItemModel.IssueSummary
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of String)("IssueSummary")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A value of Nothing is ignored completely: nothing is stored, no PropertyChanged is
            ' raised and no modified flag is set. An empty string, by contrast, is stored and
            ' flagged like any other text.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.IssueSummary
                If Me.ChangePropertyValue(Of String)(ItemModel.IssueSummary, value, "IssueSummary") Then
                    Me.RaisePropertyChanged("IssueSummary")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("IssueSummary", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSummary_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("IssueSummary", label) Then label = EnsembleViewModel.GetTextString("IssueSummary", "Issue Summary")
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueSummary_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueSummary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with no user rule, an empty summary hides the field.
                        ' Because VB compares Nothing equal to "", a Nothing summary is hidden as
                        ' well. For example, a summary of "" gives False in View mode but True in
                        ' any other view mode.
                        If IssueSummary = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSummary_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("IssueSummary")
            If toolTip = "" Then toolTip = "Enter IssueSummary"
            Return toolTip
        End Get
    End Property

    <VSEditor("tblIssue", "IssueNo")>
    Public Property IssueNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueNo
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Integer)("IssueNo")
            Else
                ' 0 is the value returned when there is no source. In View mode IssueNo_Visible
                ' treats 0 as empty, so an item whose number is 0 is hidden there.
                Return 0
            End If
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.IssueNo
            If Me.ChangePropertyValue(Of Integer)(ItemModel.IssueNo, value, "IssueNo") Then
                Me.RaisePropertyChanged("IssueNo")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Integer)("IssueNo", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueNo_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("IssueNo", label) Then label = EnsembleViewModel.GetTextString("IssueNo", "Issue No")
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: with NotSpecified in View mode, IssueNo 0 gives False and
                        ' IssueNo 7 gives True. Outside View mode both give True.
                        If IssueNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueNo_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("IssueNo")
            If toolTip = "" Then toolTip = "Enter IssueNo"
            Return toolTip
        End Get
    End Property

    <VSEditor("tblIssue", "CustomerID")>
    Public Property CustomerID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Wrapping the sample in New Guid? makes HasValue True in the designer, so
                ' CustomerID_IsChecked and CustomerID_Visible both read True there.
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the model's value unchanged, so the result is the same
                ' whether or not it has a value.
                If ItemModel.CustomerID.HasValue Then
                    Return ItemModel.CustomerID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid?)("CustomerID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, this one accepts Nothing and stores it. Clearing the
            ' customer this way is how CustomerID_IsChecked removes the value, and it flags the
            ' item as modified like any other edit.
            Dim oldValue As Guid? = ItemModel.CustomerID
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.CustomerID, value, "CustomerID") Then
                Me.RaisePropertyChanged("CustomerID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid?)("CustomerID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("CustomerID", label) Then label = EnsembleViewModel.GetTextString("CustomerID", "Customer ID")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Has no storage of its own; its state is derived entirely from whether CustomerID currently
    ''' has a value.
    ''' </summary>
    Public Property CustomerID_IsChecked As Boolean
        Get
            Return CustomerID.HasValue
        End Get
        Set(value As Boolean)
            ' Only False has an effect: it clears CustomerID through its setter, which also sets
            ' the modified flags. True changes nothing, so the getter keeps returning False until
            ' a CustomerID is actually assigned. Both notifications are raised in every case so
            ' bound controls re-read the checkbox.
            Dim oldValue As Boolean = CustomerID.HasValue
            If Not value Then
                CustomerID = Nothing
            End If
            Me.RaisePropertyChanged("CustomerID_IsChecked")
            ' CustomerID_Visible depends on HasValue in View mode, so it must be re-read once the
            ' checkbox has cleared the value.
            Me.RaisePropertyChanged("CustomerID_Visible")
            Me.PropertyModified(Of Boolean)("CustomerID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: with NotSpecified in View mode, a CustomerID of Nothing gives
                        ' False and any set Guid gives True. Outside View mode the field is always
                        ' shown.
                        If Not CustomerID.HasValue Then Return False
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
            Dim toolTip As String = Me.UserDefinedToolTip("CustomerID")
            If toolTip = "" Then toolTip = "Enter CustomerID"
            Return toolTip
        End Get
    End Property

    <VSEditor("tblIssue", "RaisedByZendevioID")>
    Public Property RaisedByZendevioID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.RaisedByZendevioID.HasValue Then
                    Return ItemModel.RaisedByZendevioID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Guid?)("RaisedByZendevioID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid? = ItemModel.RaisedByZendevioID
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.RaisedByZendevioID, value, "RaisedByZendevioID") Then
                Me.RaisePropertyChanged("RaisedByZendevioID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Guid?)("RaisedByZendevioID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RaisedByZendevioID_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("RaisedByZendevioID", label) Then label = EnsembleViewModel.GetTextString("RaisedByZendevioID", "Raised By Zendevio ID")
            Return label
        End Get
    End Property

    Public Property RaisedByZendevioID_IsChecked As Boolean
        Get
            Return RaisedByZendevioID.HasValue
        End Get
        Set(value As Boolean)
            ' HasValue is read before anything is cleared, so PropertyModified receives the
            ' checked state as it was before the call.
            Dim oldValue As Boolean = RaisedByZendevioID.HasValue
            ' This works the same way as CustomerID_IsChecked. Only False has an effect, and it
            ' clears RaisedByZendevioID through its setter.
            If Not value Then
                RaisedByZendevioID = Nothing
            End If
            Me.RaisePropertyChanged("RaisedByZendevioID_IsChecked")
            Me.RaisePropertyChanged("RaisedByZendevioID_Visible")
            Me.PropertyModified(Of Boolean)("RaisedByZendevioID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RaisedByZendevioID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as CustomerID_Visible: in View mode with no user rule, a
                        ' missing value hides the field.
                        If Not RaisedByZendevioID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RaisedByZendevioID_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("RaisedByZendevioID")
            If toolTip = "" Then toolTip = "Enter RaisedByZendevioID"
            Return toolTip
        End Get
    End Property

    <VSEditor("tblIssue", "RaisedByName", MaxLength:=50)>
    Public Property RaisedByName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RaisedByName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RaisedByName
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of String)("RaisedByName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here in the same way as in IssueSummary's setter.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.RaisedByName
                If Me.ChangePropertyValue(Of String)(ItemModel.RaisedByName, value, "RaisedByName") Then
                    Me.RaisePropertyChanged("RaisedByName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("RaisedByName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RaisedByName_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("RaisedByName", label) Then label = EnsembleViewModel.GetTextString("RaisedByName", "Raised By Name")
            Return label
        End Get
    End Property

    Public ReadOnly Property RaisedByName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, both "" and Nothing hide the field, because VB string
                        ' comparison treats them as equal.
                        If RaisedByName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RaisedByName_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("RaisedByName")
            If toolTip = "" Then toolTip = "Enter RaisedByName"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_Formatted As String
        Get
            Dim formatted As String = ""
            ' UserGetFormattedValue may supply the display text. Otherwise the date is formatted
            ' with the current UI culture as a two-digit day, an abbreviated month name and a
            ' two-digit year. Month names follow the UI language and the time of day is dropped.
            If Not Me.UserGetFormattedValue("IssueDateTime", formatted) Then formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueDateTime)
            Return formatted
        End Get
    End Property

    <VSEditor("tblIssue", "IssueDateTime")>
    Public Property IssueDateTime As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueDateTime
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of DateTime)("IssueDateTime")
            Else
                ' DateTime.MinValue stands for "no value"; IssueDateTime_Visible compares against
                ' it to hide the field in View mode.
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            Dim oldValue As DateTime = ItemModel.IssueDateTime
            If Me.ChangePropertyValue(Of DateTime)(ItemModel.IssueDateTime, value, "IssueDateTime") Then
                Me.RaisePropertyChanged("IssueDateTime")
                ' IssueDateTime_Formatted is computed from this property and has no setter of its
                ' own, so its change must be announced here or bound text would go stale.
                Me.RaisePropertyChanged("IssueDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of DateTime)("IssueDateTime", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property IssueDateTime_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("IssueDateTime", label) Then label = EnsembleViewModel.GetTextString("IssueDateTime", "Issue Date Time")
            Return label
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: with NotSpecified in View mode, a value of DateTime.MinValue,
                        ' meaning no model and no lookup row, gives False. Any other date gives
                        ' True.
                        If IssueDateTime = DateTime.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("IssueDateTime")
            If toolTip = "" Then toolTip = "Enter IssueDateTime"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_Formatted As String
        Get
            Dim formatted As String = ""
            ' Same formatting rule as IssueDateTime_Formatted, applied to LastUpdateDateTime.
            If Not Me.UserGetFormattedValue("LastUpdateDateTime", formatted) Then formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastUpdateDateTime)
            Return formatted
        End Get
    End Property

    <VSEditor("tblIssue", "LastUpdateDateTime")>
    Public Property LastUpdateDateTime As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastUpdateDateTime
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of DateTime)("LastUpdateDateTime")
            Else
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            Dim oldValue As DateTime = ItemModel.LastUpdateDateTime
            If Me.ChangePropertyValue(Of DateTime)(ItemModel.LastUpdateDateTime, value, "LastUpdateDateTime") Then
                Me.RaisePropertyChanged("LastUpdateDateTime")
                ' Keeps LastUpdateDateTime_Formatted in step with the value it is derived from.
                Me.RaisePropertyChanged("LastUpdateDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of DateTime)("LastUpdateDateTime", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastUpdateDateTime_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("LastUpdateDateTime", label) Then label = EnsembleViewModel.GetTextString("LastUpdateDateTime", "Last Update Date Time")
            Return label
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastUpdateDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with IssueDateTime, DateTime.MinValue counts as empty and hides the
                        ' field in View mode.
                        If LastUpdateDateTime = DateTime.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("LastUpdateDateTime")
            If toolTip = "" Then toolTip = "Enter LastUpdateDateTime"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property IssueStatus_Formatted As String
        Get
            Dim formatted As String = ""
            ' Without a user-formatted value, the one-letter status code maps to fixed text. For
            ' example, "T" gives "With Technical Team" and "C" gives "Closed". Nothing or any
            ' unlisted code gives "".
            If Not Me.UserGetFormattedValue("IssueStatus", formatted) Then
                If IssueStatus Is Nothing Then
                    formatted = ""
                Else
                    Select Case IssueStatus
                        Case "A"
                            formatted = "Awaiting Software Release"
                        Case "C"
                            formatted = "Closed"
                        Case "H"
                            formatted = "With Help Desk"
                        Case "R"
                            formatted = "Resolved"
                        Case "T"
                            formatted = "With Technical Team"
                        Case "U"
                            formatted = "With User"
                        Case Else
                            formatted = ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblIssue", "IssueStatus", MaxLength:=1)>
    Public Property IssueStatus As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode code "A" makes IssueStatus_Formatted show "Awaiting Software
                ' Release" in the designer.
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IssueStatus
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of String)("IssueStatus")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here, as in the other string setters.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.IssueStatus
                If Me.ChangePropertyValue(Of String)(ItemModel.IssueStatus, value, "IssueStatus") Then
                    Me.RaisePropertyChanged("IssueStatus")
                    ' The status text is derived from the code, so it is announced together with
                    ' it.
                    Me.RaisePropertyChanged("IssueStatus_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("IssueStatus", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueStatus_Label As String
        Get
            Dim label As String = ""
            ' Falls back to GetTextString with "Issue Status" as the default when no user label is
            ' defined.
            If Not Me.UserGetLabelDsc("IssueStatus", label) Then label = EnsembleViewModel.GetTextString("IssueStatus", "Issue Status")
            Return label
        End Get
    End Property

#End Region

#Region " Foreign Key Lookups "

    ''' <summary>
    ''' Declared WithEvents, so methods declared with Handles vmLK receive the collection's events.
    ''' Assigning a new collection to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents vmLK As ObservableCollection(Of ILKIssueViewModel)

    ''' <summary>
    ''' One list of lookup view models for each related lookup type: severity, classification, team
    ''' and area.
    ''' </summary>
    Private m_IssueSeverityLK As List(Of LKIssueSeverityViewModel)
    Private m_IssueClassificationLK As List(Of LKIssueClassificationViewModel)
    Private m_IssueTeamLK As List(Of LKIssueTeamViewModel)
    Private m_IssueAreaLK As List(Of LKIssueAreaViewModel)

    ''' <summary>
    ''' One single lookup view model for CustomerID and one for each of the lookup list types above.
    ''' </summary>
    Private m_CustomerID_CustomerLK As LKCustomerViewModel   'LKCustomerViewModel

    Private m_IssueSeverity_IssueSeverityLK As LKIssueSeverityViewModel   'LKIssueSeverityViewModel

    Private m_IssueClassification_IssueClassificationLK As LKIssueClassificationViewModel   'LKIssueClassificationViewModel
    Private m_IssueTeam_IssueTeamLK As LKIssueTeamViewModel   'LKIssueTeamViewModel
    Private m_IssueArea_IssueAreaLK As LKIssueAreaViewModel   'LKIssueAreaViewModel


#End Region

#Region " Calculated Fields "

    '----------   Property Initialization Fields

    Friend WithEvents IssueEventViewModelCollection As IssueEventViewModelCollection


#End Region


End Class
