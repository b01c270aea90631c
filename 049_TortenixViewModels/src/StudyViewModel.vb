' Exposes the fields of a study record to a data-bound screen. Each value comes from the loaded
' StudyModel (ItemModel) when there is one, otherwise from the LKStudyViewModel lookup row, and is
' fixed in design mode. Each field has a group of properties: the value itself, a _Label and a
' _ToolTip that prefer user-defined text, a _Visible flag driven by UserCodeCheckVisibility and
' ViewMode, and, for the dates and the status code, a _Formatted string. Setters write through
' ChangePropertyValue into ItemModel, raise PropertyChanged for the field and any _Formatted
' partner when the value changes, and call PropertyModified with the old value. Instructions is
' loaded lazily through ReadInstructions the first time it is read on a record that is not new.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Enumerations
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels


Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of StudyModel)

#Region " Variables "
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses anywhere in this partial class can react to the
    ''' collection's events. Assigning a new instance to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents StudyItemViewModelCollection As StudyItemViewModelCollection


    Private m_CurrentStudyItemViewModel As StudyItemViewModel

#Region " Lookup Variables Variables "

    ''' <summary>
    ''' The lookup collections below are also held WithEvents, so replacing a list rewires any
    ''' Handles clauses bound to it.
    ''' </summary>
    Friend WithEvents vmLK As ObservableCollection(Of ILKStudyViewModel)

    'Personal and Business costs at study level
    Friend WithEvents ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Friend WithEvents VATCodeLK As List(Of LKVATCodeViewModel)
    Friend WithEvents LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Friend WithEvents DiscountCodeLK As List(Of LKDiscountCodeViewModel)

    'Membership
    Friend WithEvents LeaveReasonLK As List(Of LKLeaveReasonViewModel)


    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel


#End Region


    Private FinanceManager As FinanceManager

    Private m_StudyMemberViewModelCollection As StudyMemberViewModelCollection

    Private m_IncomeAnalysisData As ChartDataViewModel
    Private m_MemberAnalysisData As ChartDataViewModel

    ''' <summary>
    ''' Flags for whether each analysis chart is shown. Like any Boolean field, they start as False
    ''' until something sets them.
    ''' </summary>
    Private m_ShowIncomeAnalysisChart As Boolean
    Private m_ShowMemberAnalysisChart As Boolean
#End Region


#Region " Table Properties "

#Region " Key Fields "

    ''' <summary>
    ''' Key field. The lookup fallback reads the column "ID", not "Study", so a study known only
    ''' through LKStudyViewModel still reports its key.
    ''' </summary>
    <VSEditor("tblStudy", "Study")>
    Public Property Study As Guid
        Get
            ' Design mode returns a fixed Guid so a designer can render the screen without a
            ' loaded record or lookup row.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Values are taken from ItemModel first, then from the lookup row. With neither,
            ' Return Nothing gives the default Guid value, because Guid is a structure and cannot
            ' be Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Study
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified can receive it. The
            ' setter reads ItemModel directly, so it expects a loaded model rather than the lookup
            ' fallback.
            Dim oldVal As Guid = ItemModel.Study
            ' PropertyChanged is raised only when ChangePropertyValue reports a change.
            ' PropertyModified below runs on every assignment, even one that repeats the current
            ' value.
            If ChangePropertyValue(ItemModel.Study, value, "Study") Then
                Me.RaisePropertyChanged("Study")
            End If
            PropertyModified("Study", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property Study_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            ' UserGetLabelDsc fills sLabel and returns True when a user-defined caption exists.
            ' Otherwise the text comes from EnsembleViewModel.GetTextString, which is given the
            ' field key and an English caption.
            If Not UserGetLabelDsc("Study", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Study", "Study")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property Study_Visible() As Boolean
        Get
            ' Any result from UserCodeCheckVisibility not listed falls to Case Else and hides the
            ' field. For this Guid key, DependsOnViewMode shows the field in View mode and in
            ' every other mode alike.
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Study_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("Study")
            ' In VB, = treats Nothing and the empty string as equal, so a missing user tooltip
            ' also gets the default "Enter Study" text.
            If sToolTip = "" Then
                sToolTip = "Enter Study"
            End If
            Return sToolTip

        End Get
    End Property

#End Region

#Region " Columns "

    ''' <summary>
    ''' The VSEditor MaxLength of 50 is the only length limit shown. The setter itself neither
    ''' truncates nor checks length.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public Property StudyDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StudyDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyDsc
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of String)("StudyDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, with no change, no notification and no
            ' PropertyModified call. A binding can therefore clear the text only to an empty
            ' string, never to Nothing.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.StudyDsc
                If ChangePropertyValue(ItemModel.StudyDsc, value, "StudyDsc") Then
                    Me.RaisePropertyChanged("StudyDsc")
                End If
                PropertyModified("StudyDsc", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyDsc_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("StudyDsc", sLabel) Then
                ' The fallback caption here is "Study", the same text the Study key uses, but it
                ' is looked up under its own key "StudyDsc".
                sLabel = EnsembleViewModel.GetTextString("StudyDsc", "Study")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property StudyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty description hides the field. Because the
                            ' comparison treats Nothing as empty, a record with no description, or
                            ' with neither a model nor a lookup row, is hidden too. In every other
                            ' mode the field stays visible so it can be filled in.
                            If StudyDsc = "" Then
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
    Public ReadOnly Property StudyDsc_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("StudyDsc")
            If sToolTip = "" Then
                sToolTip = "Enter StudyDsc"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' StudyCode follows the same pattern as StudyDsc, with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblStudy", "StudyCode", MaxLength:=30)>
    Public Property StudyCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StudyCode Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyCode
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of String)("StudyCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.StudyCode
                If ChangePropertyValue(ItemModel.StudyCode, value, "StudyCode") Then
                    Me.RaisePropertyChanged("StudyCode")
                End If
                PropertyModified("StudyCode", oldVal, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption "Study Code" has a space between the words, whereas the default tooltip
    ''' uses the raw key, "Enter StudyCode".
    ''' </summary>
    Public ReadOnly Property StudyCode_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("StudyCode", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("StudyCode", "Study Code")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property StudyCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or Nothing code hides the field only in View mode. Any
                            ' other view mode keeps it visible.
                            If StudyCode = "" Then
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
    Public ReadOnly Property StudyCode_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("StudyCode")
            If sToolTip = "" Then
                sToolTip = "Enter StudyCode"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a Guid, so it always has a value. Its visibility therefore never depends on
    ''' content, unlike the string and date fields.
    ''' </summary>
    <VSEditor("tblStudy", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of Guid)("ServiceType")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim oldVal As Guid = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                Me.RaisePropertyChanged("ServiceType")
            End If
            PropertyModified("ServiceType", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("ServiceType", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            ' Under DependsOnViewMode, ServiceType is shown in every mode, including View,
            ' whatever its value.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("ServiceType")
            If sToolTip = "" Then
                sToolTip = "Enter ServiceType"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the whole string. Otherwise the date is formatted with the
    ''' UI culture as a two-digit day, an abbreviated month name and a two-digit year, so month
    ''' names follow the user's language.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("StartDate", sValue) Then
                ' A missing value comes back as the default Date rather than Nothing, so this
                ' still produces a formatted string for a study with no start date.
                sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return sValue

        End Get
    End Property
    <VSEditor("tblStudy", "StartDate")>
    Public Property StartDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate parses this literal using the current culture's rules, giving the designer
                ' a fixed sample date.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of DateTime)("StartDate")
            End If
            ' Return Nothing from a Date property yields the default Date value, which
            ' StartDate_Visible compares against.
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldVal As Date = ItemModel.StartDate
            If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                Me.RaisePropertyChanged("StartDate")
                ' StartDate_Formatted is computed from StartDate, so it is notified alongside it
                ' to keep bound text current.
                Me.RaisePropertyChanged("StartDate_Formatted")

            End If
            ' This runs even when the value is unchanged, like the other setters.
            PropertyModified("StartDate", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property StartDate_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("StartDate", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a Date with Nothing tests for the default Date value, so
                            ' an unset start date hides the field in View mode.
                            If StartDate = Nothing Then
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
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("StartDate")
            If sToolTip = "" Then
                sToolTip = "Enter StartDate"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' EndDate mirrors StartDate: the same format, the same source order and the same default-date
    ''' visibility rule.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("EndDate", sValue) Then
                sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return sValue

        End Get
    End Property
    <VSEditor("tblStudy", "EndDate")>
    Public Property EndDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of DateTime)("EndDate")
            End If
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldVal As Date = ItemModel.EndDate
            If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                Me.RaisePropertyChanged("EndDate")
                ' The formatted partner is refreshed with the value so displayed text does not go
                ' stale.
                Me.RaisePropertyChanged("EndDate_Formatted")

            End If
            PropertyModified("EndDate", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property EndDate_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("EndDate", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("EndDate", "End Date")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An end date left at the default Date value is hidden in View mode
                            ' but stays visible for editing.
                            If EndDate = Nothing Then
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
    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("EndDate")
            If sToolTip = "" Then
                sToolTip = "Enter EndDate"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' Instructions allows up to 10000 characters per its MaxLength. It is the only field here that
    ''' is loaded on demand rather than with the rest of the record.
    ''' </summary>
    <VSEditor("tblStudy", "Instructions", MaxLength:=10000)>
    Public Property Instructions As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Instructions Value)"
            End If
            If ItemModel IsNot Nothing Then
                ' A record in the AddNew state has nothing stored yet, so no read is attempted and
                ' the in-memory text is returned.
                If ItemModel.ObjectState <> ObjectStateEnum.AddNew Then
                    ' The _Read flag stops the text loading again after the first time. The
                    ' _Reading flag stops a second load from starting while one is already in
                    ' progress, so a nested read of this property during ReadInstructions does not
                    ' call it again.
                    If Not ItemModel.Instructions_Read AndAlso Not ItemModel.Instructions_Reading Then
                        ReadInstructions()
                    End If
                End If
                Return ItemModel.Instructions
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of String)("Instructions")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.Instructions
                If ChangePropertyValue(ItemModel.Instructions, value, "Instructions") Then
                    Me.RaisePropertyChanged("Instructions")
                End If
                ' Instructions_Modified is set on every non-Nothing assignment, even an unchanged
                ' one. The model thereby records that the lazily loaded text was written,
                ' separately from the PropertyModified call.
                ItemModel.Instructions_Modified = True
                PropertyModified("Instructions", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Instructions_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("Instructions", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This goes through the Instructions getter, so checking visibility in
                            ' View mode can itself trigger ReadInstructions on a record whose text
                            ' is not yet loaded.
                            If Instructions = "" Then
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
    Public ReadOnly Property Instructions_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("Instructions")
            If sToolTip = "" Then
                sToolTip = "Enter Instructions"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status into display text: "L" gives "Live", "P" gives "Pending", and
    ''' Nothing or any other code gives an empty string. UserGetFormattedValue can supply the text
    ''' first and take precedence.
    ''' </summary>
    Public ReadOnly Property StudyStatus_Formatted() As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("StudyStatus", sValue) Then
                If StudyStatus Is Nothing Then
                    sValue = ""
                Else
                    Select Case StudyStatus
                        Case "L"
                            sValue = "Live"
                        Case "P"
                            sValue = "Pending"
                        Case Else
                            sValue = ""
                    End Select
                End If
            End If
            Return sValue

        End Get
    End Property
    ''' <summary>
    ''' A MaxLength of 1 matches the single-letter codes decoded by StudyStatus_Formatted.
    ''' </summary>
    <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
    Public Property StudyStatus As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns "L", so StudyStatus_Formatted shows "Live" in the designer.
                Return "L"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyStatus
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of String)("StudyStatus")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.StudyStatus
                If ChangePropertyValue(ItemModel.StudyStatus, value, "StudyStatus") Then
                    Me.RaisePropertyChanged("StudyStatus")
                    ' The formatted text is derived from this value, so it is notified too.
                    Me.RaisePropertyChanged("StudyStatus_Formatted")

                End If
                PropertyModified("StudyStatus", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyStatus_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("StudyStatus", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("StudyStatus", "Study Status")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property StudyStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a status of Nothing or "" hides the field. An unknown
                            ' code such as "X" stays visible even though StudyStatus_Formatted
                            ' shows it as empty.
                            If StudyStatus = "" Then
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
    Public ReadOnly Property StudyStatus_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("StudyStatus")
            If sToolTip = "" Then
                sToolTip = "Enter StudyStatus"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' VATCode is a Guid like ServiceType, so under DependsOnViewMode it is visible in every mode.
    ''' </summary>
    <VSEditor("tblStudy", "VATCode")>
    Public Property VATCode As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of Guid)("VATCode")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim oldVal As Guid = ItemModel.VATCode
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                Me.RaisePropertyChanged("VATCode")
            End If
            PropertyModified("VATCode", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property VATCode_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("VATCode", sLabel) Then
                ' Unlike most captions, the fallback text here is the raw key "VATCode", with no
                ' space added.
                sLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("VATCode")
            If sToolTip = "" Then
                sToolTip = "Enter VATCode"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' Formatted like the other dates using the UI culture. A user override from
    ''' UserGetFormattedValue takes precedence.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy_Formatted() As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("PaymentDueBy", sValue) Then
                sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            End If
            Return sValue

        End Get
    End Property
    <VSEditor("tblStudy", "PaymentDueBy")>
    Public Property PaymentDueBy As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentDueBy
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of DateTime)("PaymentDueBy")
            End If
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldVal As Date = ItemModel.PaymentDueBy
            If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                Me.RaisePropertyChanged("PaymentDueBy")
                Me.RaisePropertyChanged("PaymentDueBy_Formatted")

            End If
            PropertyModified("PaymentDueBy", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property PaymentDueBy_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("PaymentDueBy", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("PaymentDueBy", "Payment Due By")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset due date, meaning the default Date value, is hidden in View
                            ' mode but still shown in other modes.
                            If PaymentDueBy = Nothing Then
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
    Public ReadOnly Property PaymentDueBy_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("PaymentDueBy")
            If sToolTip = "" Then
                sToolTip = "Enter PaymentDueBy"
            End If
            Return sToolTip

        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag. In design mode it always reads as False.
    ''' </summary>
    <VSEditor("tblStudy", "OfferInstallments")>
    Public Property OfferInstallments As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.OfferInstallments
            ElseIf Me.LKStudyViewModel IsNot Nothing Then
                Return Me.LKStudyViewModel.GetValue(Of Boolean)("OfferInstallments")
            End If
            ' Nothing converts to False for a Boolean, so with neither a model nor a lookup row
            ' the study reads as not offering installments.
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldVal As Boolean = ItemModel.OfferInstallments
            If ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then
                Me.RaisePropertyChanged("OfferInstallments")
            End If
            PropertyModified("OfferInstallments", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property OfferInstallments_Label() As String
        Get
            'Returns the label
            Dim sLabel As String = ""

            If Not UserGetLabelDsc("OfferInstallments", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("OfferInstallments", "Offer Installments")
            End If
            Return sLabel

        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Visible() As Boolean
        Get
            ' A Boolean always has a value, so DependsOnViewMode shows this field in every mode.
            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependsOnViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_ToolTip() As String
        Get
            'Returns the tooltip
            Dim sToolTip As String = UserDefinedToolTip("OfferInstallments")
            If sToolTip = "" Then
                sToolTip = "Enter OfferInstallments"
            End If
            Return sToolTip

        End Get
    End Property


    ''' <summary>
    ''' Short text for the record. GetAbbrv is tried first. If that returns empty, the lookup view
    ''' model's own AbbrvDsc is used, or, when there is no lookup view model, an abbreviation
    ''' computed from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get

            If Bootstrapper.isDesignMode Then
                ' Design mode always shows "AB".
                Return ("AB")
            End If

            Dim sAbbrv As String = GetAbbrv()
            ' Only an empty result moves on to the fallbacks, and = treats a Nothing from GetAbbrv
            ' as empty too.
            If sAbbrv = "" Then
                ' This checks LKViewModel, a separate member from the LKStudyViewModel used by the
                ' field getters.
                If Me.LKViewModel Is Nothing Then
                    sAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    sAbbrv = Me.LKViewModel.AbbrvDsc
                End If
            End If

            Return sAbbrv

        End Get
    End Property


#End Region

#End Region


End Class
