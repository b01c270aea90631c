' Exposes the columns of an ApplicationModel to a bound view, each as a data property plus
' companion _Label, _Visible and _ToolTip properties, and for some a _Formatted or _IsChecked
' property. Data getters read through ItemModel, which is the base class's ItemModelBase cast to
' ApplicationModel. Setters write to the model, raise change notifications, and flag as modified
' the model, the parent collection while Attached, and this item; they then report the old value
' to PropertyModified. Each companion first asks a user hook (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and falls back to built-in
' text or rules only when the hook declines. ItemModel must be assigned before any data setter
' runs, and ParentCollection must be assigned before an attached item is edited.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Common Properties"

    ''' <summary>
    ''' Backing field for ParentCollection; it is written only through the property setter, which
    ''' keeps the base class's ParentListCollection in step with it.
    ''' </summary>
    Private m_ParentCollection As ApplicationViewModelCollection
    Public Property ParentCollection() As ApplicationViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As ApplicationViewModelCollection)
            ' ChangePropertyValue gets an empty name here, so the notification is raised by hand
            ' on the next line; a True result means the value really changed, and only then are
            ' listeners told and the base class updated.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Hands the same collection to the base class as ParentListCollection, so after
                ' each change the base and this typed property refer to one object.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    Public Property ItemModel As ApplicationModel
        Get
            ' The model is held by the base class as ItemModelBase; DirectCast passes Nothing
            ' through as Nothing and throws InvalidCastException if the base holds a model of
            ' another type.
            Return DirectCast(ItemModelBase, ApplicationModel)
        End Get
        Set(ByVal value As ApplicationModel)
            ' Writing goes to the base class's storage, so ItemModel and ItemModelBase read back
            ' the same object.
            ItemModelBase = value
        End Set
    End Property

#End Region 'Common Properties

#Region "Data Properties"

#Region "tblApplication Properties"

    'ApplicationID
    <VSEditor("tblApplication", "ApplicationID")> _
    Public Property ApplicationID() As Guid
        Get
            ' In design mode the getter returns a fixed placeholder before ItemModel is touched,
            ' so a designer surface can render with no model loaded.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationID
            Else
                ' Returning Nothing from a non-nullable Guid property yields the type's default
                ' value, not a null reference.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' lastValue must be read before ChangePropertyValue, because that call may put the new
            ' value into the model, and PropertyModified later needs the old one. ItemModel is
            ' dereferenced without a check, so a model must be in place before this setter runs.
            Dim lastValue = ItemModel.ApplicationID
            If ChangePropertyValue(ItemModel.ApplicationID, value, "ApplicationID") Then
                RaisePropertyChanged("ApplicationID")
            End If
            ' These steps sit outside the If, so they run even when the new value equals the old
            ' one: the model, the parent collection (only while Attached) and this item are all
            ' flagged modified, and PropertyModified is told of the assignment.
            ItemModel.MarkAsModified()
            ' ParentCollection is dereferenced only when Attached is True, so a detached item can
            ' be edited while ParentCollection is still Nothing.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ApplicationID", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationID_Label() As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc has the first say: when it returns True, dsc holds the label it
            ' filled in. Otherwise the text comes from EnsembleViewModel.GetTextString, keyed by
            ' the field name, with the spaced caption as the fallback text.
            If UserGetLabelDsc("ApplicationID", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("ApplicationID", "Application ID")
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationID_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility decides first: AlwaysFalse and AlwaysTrue force the answer,
            ' ReturnVal hands the choice to the property's own mode check, and any other result
            ' hides the field.
            Select Case UserCodeCheckVisibility("ApplicationID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationID_ToolTip() As String
        Get
            ' UserDefinedToolTip may supply an override. VB's = treats Nothing as equal to an
            ' empty string, so both a missing and an empty override fall back to the generated
            ' "Enter ..." text.
            Dim tip As String = UserDefinedToolTip("ApplicationID")
            If tip = "" Then
                tip = "Enter ApplicationID"
            End If
            Return tip
        End Get
    End Property

    'ApplicationDateTime
    Public ReadOnly Property ApplicationDateTime_Formatted() As String
        Get
            Dim fmt As String = ""
            ' UserGetFormattedValue may supply the display text through fmt. When it returns
            ' False, the date is formatted with the current UI culture as a two-digit day, the
            ' culture's abbreviated month name and a two-digit year, joined by hyphens.
            If Not UserGetFormattedValue("ApplicationDateTime", fmt) Then
                fmt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return fmt
        End Get
    End Property

    ''' <summary>
    ''' VSEditor tags the property with the table name and column name; this Date column passes no
    ''' MaxLength, unlike the string columns below.
    ''' </summary>
    <VSEditor("tblApplication", "ApplicationDateTime")> _
    Public Property ApplicationDateTime() As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate parses the placeholder text under the current culture; this branch returns
                ' before ItemModel is read.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            Else
                ' Nothing for a Date is the default Date, which equals the #12:00:00 AM# literal
                ' tested in ApplicationDateTime_Visible, so with no model the field hides in View
                ' mode.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            Dim lastValue = ItemModel.ApplicationDateTime
            If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                ' The formatted companion is raised alongside the value, because
                ' ApplicationDateTime_Formatted is computed from it and a bound display would
                ' otherwise keep showing the old text.
                RaisePropertyChanged("ApplicationDateTime")
                RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ApplicationDateTime", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ApplicationDateTime", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' The #12:00:00 AM# literal is midnight on the default date, the same
                        ' value an unset Date holds. So in View mode an unset date is hidden and
                        ' any real date is shown.
                        If ApplicationDateTime = #12:00:00 AM# Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("ApplicationDateTime")
            If tip = "" Then
                tip = "Enter ApplicationDateTime"
            End If
            Return tip
        End Get
    End Property

    'ApplicationStatus
    <VSEditor("tblApplication", "ApplicationStatus", MaxLength:=1)> _
    Public Property ApplicationStatus() As String
        Get
            ' MaxLength:=1 on this property's VSEditor tag declares a one-character column; the
            ' getter itself does no trimming or length check.
            If Bootstrapper.isDesignMode Then
                Return "(ApplicationStatus Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationStatus
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored outright: no model write, no notification and no modified
            ' flags. An empty string is not Nothing, so assigning "" does go through and flags the
            ' item.
            If value IsNot Nothing Then
                Dim lastValue = ItemModel.ApplicationStatus
                If ChangePropertyValue(ItemModel.ApplicationStatus, value, "ApplicationStatus") Then
                    RaisePropertyChanged("ApplicationStatus")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ApplicationStatus", lastValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationStatus_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ApplicationStatus", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("ApplicationStatus", "Application Status")
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' In VB this comparison is also True when the value is Nothing, so a
                        ' missing model, a Nothing status and an empty status all hide the field
                        ' in View mode.
                        If ApplicationStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationStatus_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("ApplicationStatus")
            If tip = "" Then
                tip = "Enter ApplicationStatus"
            End If
            Return tip
        End Get
    End Property

    'ApplicationStages
    <VSEditor("tblApplication", "ApplicationStages", MaxLength:=100)> _
    Public Property ApplicationStages() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ApplicationStages Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationStages
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' The same Nothing guard as ApplicationStatus applies, so a null assignment leaves the
            ' model and every modified flag untouched; MaxLength:=100 on the tag states this
            ' column's width.
            If value IsNot Nothing Then
                Dim lastValue = ItemModel.ApplicationStages
                If ChangePropertyValue(ItemModel.ApplicationStages, value, "ApplicationStages") Then
                    RaisePropertyChanged("ApplicationStages")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ApplicationStages", lastValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationStages_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ApplicationStages", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("ApplicationStages", "Application Stages")
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationStages_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationStages")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' Example: in View mode, ApplicationStages holding "A,B" shows the field,
                        ' while "" or Nothing hides it; in any other mode the field shows whatever
                        ' the text.
                        If ApplicationStages = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationStages_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("ApplicationStages")
            If tip = "" Then
                tip = "Enter ApplicationStages"
            End If
            Return tip
        End Get
    End Property

    'ZendevioContactID
    <VSEditor("tblApplication", "ZendevioContactID")> _
    Public Property ZendevioContactID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ZendevioContactID.HasValue Then
                    Return ItemModel.ZendevioContactID
                Else
                    Return Nothing
                End If
            Else
                ' With no model the nullable result has no value, so ZendevioContactID_IsChecked
                ' reads False and the field hides in View mode.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the String setters, this one has no Nothing guard: assigning Nothing is how
            ' the ID is cleared, and clearing still flags the item modified.
            Dim lastValue = ItemModel.ZendevioContactID
            If ChangePropertyValue(ItemModel.ZendevioContactID, value, "ZendevioContactID") Then
                RaisePropertyChanged("ZendevioContactID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ZendevioContactID", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioContactID_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ZendevioContactID", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
        End Get
    End Property

    Public Property ZendevioContactID_IsChecked() As Boolean
        Get
            ' The check state is derived, not stored: it is True exactly when ZendevioContactID
            ' holds a value.
            Return ZendevioContactID.HasValue
        End Get
        Set(value As Boolean)
            ' lastValue records whether an ID was set before the change. PropertyModified stores
            ' that Boolean under the _IsChecked name, separately from the ID change that the
            ' ZendevioContactID setter records.
            Dim lastValue = ZendevioContactID.HasValue
            ' Setting True changes no ID here; only False acts, by clearing the value. Checking
            ' the box therefore leaves ZendevioContactID empty until an ID is assigned.
            If Not value Then
                ' Assigning through the ZendevioContactID property, not the model, so the ID's own
                ' notification, modified flags and PropertyModified run as well.
                ZendevioContactID = Nothing
            Else
            End If
            RaisePropertyChanged("ZendevioContactID_IsChecked")
            ' ZendevioContactID_Visible depends on HasValue, so it is raised together with the
            ' check state.
            RaisePropertyChanged("ZendevioContactID_Visible")
            PropertyModified("ZendevioContactID_IsChecked", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' In View mode, an ID with no value hides the field; in every other mode
                        ' it shows whether or not an ID is set.
                        If Not ZendevioContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("ZendevioContactID")
            If tip = "" Then
                tip = "Enter ZendevioContactID"
            End If
            Return tip
        End Get
    End Property

    'Booker
    <VSEditor("tblApplication", "Booker")> _
    Public Property Booker() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Booker follows the ZendevioContactID setter: there is no Nothing guard, the old
            ' value is saved first, and the flags are set even for an unchanged value.
            Dim lastValue = ItemModel.Booker
            If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                RaisePropertyChanged("Booker")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Booker", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Booker", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
        End Get
    End Property

    Public Property Booker_IsChecked() As Boolean
        Get
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            ' This follows the same rule as ZendevioContactID_IsChecked. The old HasValue is
            ' recorded under Booker_IsChecked, and the change goes through the Booker setter.
            Dim lastValue = Booker.HasValue
            If Not value Then
                ' Unchecking clears Booker through its own setter, which records a Booker entry in
                ' PropertyModified before the Booker_IsChecked entry below, so one uncheck yields
                ' two records.
                Booker = Nothing
            Else
            End If
            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified("Booker_IsChecked", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' In View mode an unset Booker is hidden; under ReturnVal, other modes
                        ' show it.
                        If Not Booker.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("Booker")
            If tip = "" Then
                tip = "Enter Booker"
            End If
            Return tip
        End Get
    End Property

    'BookerEmail
    <VSEditor("tblApplication", "BookerEmail", MaxLength:=100)> _
    Public Property BookerEmail() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BookerEmail Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.BookerEmail
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' BookerEmail keeps the String rule: Nothing is dropped, while any other text,
            ' including an empty string, is written and flags the item.
            If value IsNot Nothing Then
                Dim lastValue = ItemModel.BookerEmail
                If ChangePropertyValue(ItemModel.BookerEmail, value, "BookerEmail") Then
                    RaisePropertyChanged("BookerEmail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("BookerEmail", lastValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BookerEmail_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("BookerEmail", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("BookerEmail", "Booker Email")
            End If
        End Get
    End Property

    Public ReadOnly Property BookerEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' An email of "" or Nothing hides the field in View mode; nothing here
                        ' checks the text's format.
                        If BookerEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BookerEmail_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("BookerEmail")
            If tip = "" Then
                tip = "Enter BookerEmail"
            End If
            Return tip
        End Get
    End Property

    'Debtor
    <VSEditor("tblApplication", "Debtor")> _
    Public Property Debtor() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' The old Guid? is stored including the no-value case, so PropertyModified can receive
            ' Nothing as the previous value.
            Dim lastValue = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Debtor", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
        End Get
    End Property

    Public Property Debtor_IsChecked() As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            ' This follows Booker_IsChecked. Example: with Debtor set, assigning False clears
            ' Debtor through its setter, which notifies Debtor and flags the item. It then raises
            ' Debtor_IsChecked and Debtor_Visible; IsChecked now reads False, and Visible reads
            ' False in View mode under ReturnVal.
            Dim lastValue = Debtor.HasValue
            If Not value Then
                Debtor = Nothing
            Else
            End If
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' View mode hides an unset Debtor; any other mode shows it under
                        ' ReturnVal.
                        If Not Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("Debtor")
            If tip = "" Then
                tip = "Enter Debtor"
            End If
            Return tip
        End Get
    End Property

    'ApplicationRef
    <VSEditor("tblApplication", "ApplicationRef", MaxLength:=20)> _
    Public Property ApplicationRef() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ApplicationRef Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' The Nothing guard applies here too; MaxLength:=20 on the VSEditor tag states this
            ' column's limit.
            If value IsNot Nothing Then
                Dim lastValue = ItemModel.ApplicationRef
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    RaisePropertyChanged("ApplicationRef")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ApplicationRef", lastValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ApplicationRef", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' An empty or Nothing reference hides the field in View mode, by the same
                        ' VB comparison rule as the other string fields.
                        If ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim tip As String = UserDefinedToolTip("ApplicationRef")
            If tip = "" Then
                tip = "Enter ApplicationRef"
            End If
            Return tip
        End Get
    End Property

    'TransValue
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("TransValue", fmt) Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for the date above. Example: 1234.5 gives "£1,234.50" under en-GB and
                ' "$1,234.50" under en-US.
                fmt = String.Format("{0:c}", TransValue)
            End If
            Return fmt
        End Get
    End Property

    <VSEditor("tblApplication", "TransValue")> _
    Public Property TransValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns the constant 1 without reading the model.
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            Else
                ' Nothing for a Decimal is 0, so with no model the value reads 0 and
                ' TransValue_Formatted shows a zero amount in the culture's currency format.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim lastValue = ItemModel.TransValue
            ' Both TransValue and TransValue_Formatted are raised only on a real change; the
            ' modified flags that follow are set regardless.
            If ChangePropertyValue(ItemModel.TransValue, value, "TransValue") Then
                RaisePropertyChanged("TransValue")
                RaisePropertyChanged("TransValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TransValue", lastValue, True)
        End Set
    End Property

    Public ReadOnly Property TransValue_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransValue", dsc) Then
                Return dsc
            Else
                Return EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnVal
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' A zero amount counts as empty: in View mode 0 hides the field, and any
                        ' other amount, negative included, shows it.
                        If TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'tblApplication Properties


#End Region 'Data Properties

#Region "Child Collections"

    ''' <summary>
    ''' WithEvents lets methods of this class handle the collection's events with Handles clauses;
    ''' assigning a new collection moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents ApplicationLineViewModelCollection As ApplicationLineViewModelCollection

    ''' <summary>
    ''' Holds one ApplicationLineViewModel; it is Nothing until assigned.
    ''' </summary>
    Private m_CurrentApplicationLineViewModel As ApplicationLineViewModel

#End Region 'Child Collections

#Region "Lookup Lists"

    ''' <summary>
    ''' Lookup lists, one field per lookup view model type; each is Nothing until a list is
    ''' assigned.
    ''' </summary>
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)

    Private m_VATCodeLK As List(Of LKVATCodeViewModel)

    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Private m_BursaryLK As List(Of LKBursaryViewModel)

    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)

    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

    Private m_SubjectLK As List(Of LKSubjectViewModel)

    'InterestSource
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    'CardTransaction
    Private m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel

    'CardSchedule
    Private m_CardSchedule_CardScheduleLK As LKCardScheduleViewModel

    'DLInvoice
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

#End Region 'Lookup Lists

#End Region 'Properties


End Class
