' Exposes one EventDelegateModel record to the UI as bindable properties. Each column gets a value
' property plus Label, Visible and ToolTip companions, and some also get a Formatted string.
' Getters read from ItemModel when one is attached; otherwise they read the
' LKEventDelegateViewModel lookup row by column name, and in design mode they return fixed sample
' values. Setters write through ItemModel and raise notifications for the property and any derived
' Formatted property, then flag the item (and its ParentCollection while Attached) as modified and
' pass the old value to PropertyModified. Labels, visibility, tooltips and formatting each ask a
' user hook first and fall back to built-in defaults only when it declines.
Imports Tortenix.Models, Tortenix.Core, Tortenix.Core.ViewModels, Tortenix.DataProxy
Imports System.ComponentModel
Imports System.Globalization
Imports System.Collections.Generic
Imports System.Linq
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Owning collection. Setting it also updates ParentListCollection, and the column setters flag
    ''' it as modified only while the item is Attached.
    ''' </summary>
    Private m_ParentCollection As EventDelegateViewModelCollection
    ''' <summary>
    ''' Lookup lists, one per lookup view model type. The paired columns Bursary1 and Bursary2 below
    ''' both resolve to LKBursaryViewModel, so one list type serves both.
    ''' </summary>
    Private m_EventLK As List(Of LKEventViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ContactTagLK As List(Of LKContactTagViewModel)
    ''' <summary>
    ''' Selected lookup entries, each named column-then-lookup: it pairs a column of this record
    ''' with the lookup type it resolves to. For example, DepositInvoiceTransID and InvoiceTransID
    ''' both resolve to LKDLInvoiceViewModel.
    ''' </summary>
    Private m_EventID_EventLK As LKEventViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_Booker_ContactLK As LKContactViewModel
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
    Private m_DepositInvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    ''' <summary>
    ''' Overloads hides the base member of the same name with a version typed to this item's
    ''' collection.
    ''' </summary>
    Public Overloads Property ParentCollection() As EventDelegateViewModelCollection
        Get
            ' Returns the typed field directly; it is Nothing until a collection has been
            ' assigned.
            Return Me.m_ParentCollection
        End Get
        Set(ByVal value As EventDelegateViewModelCollection)
            ' Only when ChangePropertyValue reports a real change does it notify and copy the
            ' value into ParentListCollection, which keeps the typed and base parent references in
            ' step. Assigning the same collection again does nothing.
            If ChangePropertyValue(Of EventDelegateViewModelCollection)(Me.m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                ParentListCollection = value
            End If
        End Set
    End Property

    ' EventDelegate
    Public Overloads Property ItemModel() As EventDelegateModel
        Get
            ' DirectCast passes Nothing through but throws if ItemModelBase holds a model of
            ' another type, so ItemModelBase must only ever hold an EventDelegateModel.
            Return DirectCast(ItemModelBase, EventDelegateModel)
        End Get
        Set(ByVal value As EventDelegateModel)
            ' Stores into the shared base slot, which every column property below reads back
            ' through this typed accessor.
            ItemModelBase = value
        End Set
    End Property
<VSEditor("tblEventDelegate", "EventDelegate")>
    Public Overloads Property EventDelegate() As Guid
        Get
            ' Design mode returns a fixed sample so a designer can render the view without a model
            ' or lookup row.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Source order: the attached model wins, and the lookup row is only consulted for
            ' items shown without a loaded model.
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventDelegate
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' For this key column the lookup row is read under "ID", not "EventDelegate";
                    ' every other column here is read under its own name.
                    Return LKEventDelegateViewModel.GetValue(Of Guid)("ID")
                Else
                    ' Because Guid is a value type, Nothing here becomes the type's default value
                    ' rather than a null reference.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' The old value must be captured before ChangePropertyValue overwrites the model
            ' field, because PropertyModified receives it afterwards. The setter dereferences
            ' ItemModel directly, so writes require an attached model.
            Dim oldValue = ItemModel.EventDelegate
            ' ChangePropertyValue decides whether the value really differs, and the notification
            ' is raised only in that case.
            If ChangePropertyValue(Of Guid)(ItemModel.EventDelegate, value, "EventDelegate") Then RaisePropertyChanged("EventDelegate")
            ' The flags below are set even when the value did not change, so assigning an
            ' identical value still marks the item modified.
            ItemModel.MarkAsModified()
            ' The collection-level flag is set only while the item is Attached, so a detached item
            ' can change without marking any collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Reported last, after the model holds the new value, together with the value captured
            ' before the change.
            PropertyModified("EventDelegate", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property EventDelegate_Label() As String
        Get
            Dim labelString As String = ""
            ' UserGetLabelDsc fills labelString through its argument and returns True when a user
            ' override exists. Otherwise the text comes from EnsembleViewModel by column key, with
            ' the literal as the default.
            If UserGetLabelDsc("EventDelegate", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("EventDelegate", "Event Delegate")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Visible() As Boolean
        Get
            ' Hide gives False, Show gives True and Default gives True; any other enum value hides
            ' the field.
            Select Case UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    ' For this Guid column, view-only mode makes no difference: both paths under
                    ' Default return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ToolTip() As String
        Get
            ' A user-defined tooltip wins. Because VB compares a Nothing string as equal to "", a
            ' Nothing result also falls back to the generic prompt.
            Dim tooltipString As String = UserDefinedToolTip("EventDelegate")
            If tooltipString = "" Then
                tooltipString = "Enter EventDelegate"
            End If
            Return tooltipString
        End Get
    End Property
    ' EventID
<VSEditor("tblEventDelegate", "EventID")>
    Public Overloads Property EventID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same source order as EventDelegate: model first, then lookup row, then the Guid
            ' default.
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventID
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' Unlike the key column, the lookup fallback reads this column under its own
                    ' name, "EventID".
                    Return LKEventDelegateViewModel.GetValue(Of Guid)("EventID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Same capture, change and flag sequence as the other setters; keep this order so
            ' PropertyModified gets the pre-change value.
            Dim oldValue = ItemModel.EventID
            If ChangePropertyValue(Of Guid)(ItemModel.EventID, value, "EventID") Then RaisePropertyChanged("EventID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property EventID_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("EventID", labelString) = False Then
                ' The key is the bare column name, while the default text is the spaced display
                ' form, e.g. "Event ID".
                labelString = EnsembleViewModel.GetTextString("EventID", "Event ID")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventID_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("EventID")
            If tooltipString = "" Then
                tooltipString = "Enter EventID"
            End If
            Return tooltipString
        End Get
    End Property
    ' PupilID
<VSEditor("tblEventDelegate", "PupilID")>
    Public Overloads Property PupilID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilID
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' The PupilID fallback reads the "PupilID" column of the lookup row.
                    Return LKEventDelegateViewModel.GetValue(Of Guid)("PupilID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Requires ItemModel, like every setter here; the lookup row is read-only and is never
            ' written back.
            Dim oldValue = ItemModel.PupilID
            If ChangePropertyValue(Of Guid)(ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("PupilID", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("PupilID")
            If tooltipString = "" Then
                tooltipString = "Enter PupilID"
            End If
            Return tooltipString
        End Get
    End Property
    ' Debtor
<VSEditor("tblEventDelegate", "Debtor")>
    Public Overloads Property Debtor() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' The Debtor fallback reads the "Debtor" column; the result is a Guid
                    ' reference, not display text.
                    Return LKEventDelegateViewModel.GetValue(Of Guid)("Debtor")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            Dim oldValue = ItemModel.Debtor
            If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
            ItemModel.MarkAsModified()
            ' Marks the owning collection only while Attached; the item's own Modified flag is set
            ' regardless.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Debtor", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("Debtor", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("Debtor")
            If tooltipString = "" Then
                tooltipString = "Enter Debtor"
            End If
            Return tooltipString
        End Get
    End Property
    ' Booker
<VSEditor("tblEventDelegate", "Booker")>
    Public Overloads Property Booker() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Booker
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' The Booker fallback reads the "Booker" column of the lookup row.
                    Return LKEventDelegateViewModel.GetValue(Of Guid)("Booker")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            Dim oldValue = ItemModel.Booker
            If ChangePropertyValue(Of Guid)(ItemModel.Booker, value, "Booker") Then RaisePropertyChanged("Booker")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Booker", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Booker_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("Booker", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("Booker")
            If tooltipString = "" Then
                tooltipString = "Enter Booker"
            End If
            Return tooltipString
        End Get
    End Property
    ' Status
    ''' <summary>Return formatted Status</summary>
    ''' <returns>Formatted value</returns>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A user hook may supply the text. Otherwise single-letter codes map to display text,
            ' e.g. "C" gives "Cancelled" and "W" gives "Waiting List". A Nothing status, or any
            ' code not listed below, yields "".
            If UserGetFormattedValue("Status", formattedValue) = False Then
                If Me.Status Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case Me.Status
                        Case "A"
                            formattedValue = "Active"
                        Case "C"
                            formattedValue = "Cancelled"
                        Case "E"
                            formattedValue = "Evaluation Required"
                        Case "I"
                            formattedValue = "Invited from Waiting List"
                        Case "M"
                            formattedValue = "Modification Requested"
                        Case "O"
                            formattedValue = "OfferedPlace"
                        Case "P"
                            formattedValue = "Rejected - Pending Cancellation"
                        Case "R"
                            formattedValue = "RequestedCancellation"
                        Case "W"
                            formattedValue = "Waiting List"
                    Case Else
                        formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property
<VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
    Public Overloads Property Status() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode sample "A" formats as "Active".
                Return "A"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' Status is a reference type, so a lookup row without a value can return
                    ' Nothing, which Status_Formatted turns into "".
                    Return LKEventDelegateViewModel.GetValue(Of String)("Status")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely, with no notification and no modified
            ' flags, so this setter cannot clear Status to Nothing; an empty string is still
            ' accepted.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.Status
            If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
                ' Status_Formatted is derived from Status, so it is announced alongside it so
                ' bound labels refresh.
                RaisePropertyChanged("Status_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Status", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Status_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("Status", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then
                        ' In view-only mode an empty status hides the field, and since VB treats
                        ' Nothing as equal to "", a Nothing status hides it too. In edit mode it
                        ' stays visible so a value can be entered.
                        If Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("Status")
            If tooltipString = "" Then
                ' The fallback prompt is used whenever no user tooltip is defined for the column.
                tooltipString = "Enter Status"
            End If
            Return tooltipString
        End Get
    End Property
    ' StartDate
    ''' <summary>Return formatted StartDate</summary>
    ''' <returns>Formatted value</returns>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            ' Starts empty so that, if the user hook declines, the default formatting below
            ' supplies the text.
            Dim formattedValue As String = ""
            If UserGetFormattedValue("StartDate", formattedValue) = False Then
                ' Always formats, even an unset date, using the UI culture's month names. For
                ' example, 5 March 2024 gives "05-Mar-24" under an English culture, and the Date
                ' default gives "01-Jan-01".
                formattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
            End If
            Return formattedValue
        End Get
    End Property
<VSEditor("tblEventDelegate", "StartDate")>
    Public Overloads Property StartDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' The design sample is parsed by CDate using the current culture.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    Return LKEventDelegateViewModel.GetValue(Of Date)("StartDate")
                Else
                    ' Nothing becomes Date's default value (1 January of year 1), which
                    ' StartDate_Visible treats as empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date)
            Dim oldValue = ItemModel.StartDate
            If ChangePropertyValue(Of Date)(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                ' The formatted text depends on the date, so it is announced only when the date
                ' actually changed.
                RaisePropertyChanged("StartDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("StartDate", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("StartDate", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then
                        ' Comparing a Date with Nothing compares against the type's default value,
                        ' so an unset start date hides the field, but only in view-only mode.
                        If StartDate = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("StartDate")
            If tooltipString = "" Then
                tooltipString = "Enter StartDate"
            End If
            Return tooltipString
        End Get
    End Property
    ' FinishDate
    ''' <summary>Return formatted FinishDate</summary>
    ''' <returns>Formatted value</returns>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("FinishDate", formattedValue) = False Then
                ' Only a present FinishDate is formatted and a null one leaves "", unlike
                ' StartDate_Formatted, which always prints a value.
                If Me.FinishDate.HasValue Then formattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.FinishDate)
            End If
            Return formattedValue
        End Get
    End Property
<VSEditor("tblEventDelegate", "FinishDate")>
    Public Overloads Property FinishDate() As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                ' Both branches return the model's value unchanged: a present date is returned as
                ' is, and a null stays null. The nullable type lets FinishDate be truly absent,
                ' unlike StartDate.
                If ItemModel.FinishDate.HasValue = True Then
                    Return ItemModel.FinishDate
                Else
                    Return Nothing
                End If
            Else
                If Me.LKEventDelegateViewModel IsNot Nothing Then
                    ' The lookup fallback reads a nullable Date, so a missing finish date stays
                    ' null rather than becoming a default date.
                    Return LKEventDelegateViewModel.GetValue(Of Date?)("FinishDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            ' oldValue is nullable too, so PropertyModified can receive a null prior value.
            Dim oldValue = ItemModel.FinishDate
            If ChangePropertyValue(Of Date?)(ItemModel.FinishDate, value, "FinishDate") Then
                RaisePropertyChanged("FinishDate")
                RaisePropertyChanged("FinishDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("FinishDate", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FinishDate_Label() As String
        Get
            Dim labelString As String = ""
            If UserGetLabelDsc("FinishDate", labelString) = False Then
                labelString = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            End If
            Return labelString
        End Get
    End Property
    ''' <summary>
    ''' Bridges a check box to the nullable date: checked means a FinishDate is present.
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            Return Me.FinishDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.FinishDate.HasValue
            ' Unchecking clears the date. Checking sets today's date with the time removed and
            ' replaces any date already present, so setting True on an item that already has 1
            ' March, on 5 March, leaves 5 March.
            If value = False Then
                Me.FinishDate = Nothing
            Else
                Me.FinishDate = Date.Now.Date
            End If
            ' The FinishDate setter already announced its own changes; these add the check-box
            ' state and visibility, because FinishDate_Visible depends on HasValue in view-only
            ' mode.
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")
            ' Reported as a Boolean change in addition to the FinishDate change the inner setter
            ' already reported, so each toggle makes two PropertyModified calls.
            PropertyModified("FinishDate_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then
                        ' View-only mode hides an absent finish date, while edit mode always shows
                        ' it so one can be entered.
                        If Me.FinishDate.HasValue = False Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinishDate_ToolTip() As String
        Get
            Dim tooltipString As String = UserDefinedToolTip("FinishDate")
            If tooltipString = "" Then
                ' Generic prompt used when no user tooltip exists for FinishDate.
                tooltipString = "Enter FinishDate"
            End If
            Return tooltipString
        End Get
    End Property
    ' LeaveRequestDate
    ''' <summary>Return formatted LeaveRequestDate</summary>
    ''' <returns>Formatted value</returns>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If UserGetFormattedValue("LeaveRequestDate", formattedValue) = False Then
                ' Formats the leave request date only when it has a value, in the same dd-MMM-yy
                ' UI-culture form as the other dates; a missing date gives "".
                If Me.LeaveRequestDate.HasValue Then formattedValue = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate)
            End If
            Return formattedValue
        End Get
    End Property
End Class
