' Row view model for one entry of an active-terms list. It wraps a
' TuitionApplicant_GetActiveTermsModel held in ItemModelBase and exposes each of its fields to the
' UI. Each field has a value property plus companion Label, Visible and ToolTip properties, and
' some also have IsChecked or Formatted. Value setters write through to the model with
' ChangePropertyValue and raise notifications only when it reports a change. They also flag the
' model, this row and, when attached, the parent collection as modified, then report the old value
' to PropertyModified. Label, visibility, tooltip and formatting each consult a user hook first
' and fall back to built-in defaults.
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Globalization
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

''' <summary>
''' One list item bound to a parent TuitionApplicant_GetActiveTermsViewModelCollection; the value
''' getters read live from ItemModel and keep no copy of their own.
''' </summary>
Public Class TuitionApplicant_GetActiveTermsViewModel
    Inherits ListItemBaseViewModel

#Region "Dynamic Attributes"

    ''' <summary>
    ''' Typed view of the base ParentListCollection, which the constructor assigns only outside
    ''' design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_GetActiveTermsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Assigning a new model changes what every field property reads and writes, but this setter
    ''' raises no property notifications itself.
    ''' </summary>
    Public Property ItemModel As TuitionApplicant_GetActiveTermsModel
        Get
            Return ItemModelBase
        End Get
        Set(value As TuitionApplicant_GetActiveTermsModel)
            ItemModelBase = value
        End Set
    End Property


    <VSEditor("", "ActiveTerms")>
    Public Property ActiveTerms As Integer?
        Get
            ' Design mode returns a fixed sample so the designer has something to show without a
            ' model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' Returns the model value only when it has one, so a missing model and an
                    ' empty field both give Nothing.
                    If (Me.ItemModel.ActiveTerms.HasValue) Then
                        Return Me.ItemModel.ActiveTerms
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' With no ItemModel the assignment is dropped: nothing changes and nothing is flagged.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so PropertyModified gets the prior
                ' value.
                Dim OldValue As Integer? = Me.ItemModel.ActiveTerms
                If (ChangePropertyValue(Me.ItemModel.ActiveTerms, value, "ActiveTerms")) Then
                    RaisePropertyChanged("ActiveTerms")
                    ' Visibility in edit mode depends on this value, so bindings for
                    ' ActiveTerms_Visible are refreshed too.
                    RaisePropertyChanged("ActiveTerms_Visible")
                End If
                ' These steps run even when ChangePropertyValue reports no change, so assigning
                ' the current value again still marks the row and its collection modified.
                Me.ItemModel.MarkAsModified()
                ' A detached item never touches the collection's Modified flag.
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActiveTerms", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' A user-supplied label wins; otherwise the language lookup for key "ActiveTerms" is used,
    ''' with "Active Terms" as its default text.
    ''' </summary>
    Public ReadOnly Property ActiveTerms_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActiveTerms", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActiveTerms", "Active Terms")
            End If
            Return LabelDsc
        End Get
    End Property


    Public Property ActiveTerms_IsChecked As Boolean
        Get
            ' Checked means the field currently holds a value.
            Return (ActiveTerms.HasValue)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActiveTerms.HasValue
            ' Unchecking clears the value through the ActiveTerms setter, so the modified flags
            ' and notifications follow. Checking leaves the value as it is, so the box stays
            ' unchecked until a number is entered.
            If value = False Then
                ActiveTerms = Nothing
            End If
            RaisePropertyChanged("ActiveTerms_IsChecked")
            RaisePropertyChanged("ActiveTerms_Visible")
            PropertyModified("ActiveTerms_IsChecked", OldValue, True)
        End Set
    End Property


    Public ReadOnly Property ActiveTerms_Visible As Boolean
        Get
            ' Hide and Show from the user hook decide directly. CheckTable shows the field outside
            ' edit mode and applies a value test in edit mode. Any other result hides it.
            Select Case UserCodeCheckVisibility("ActiveTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckTable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In edit mode a value of 0 hides the field, while 3 shows it. When
                        ' ActiveTerms is Nothing the comparison yields Nothing, which If treats as
                        ' False, so the field stays visible.
                        If ActiveTerms = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ActiveTerms_ToolTip As String
        Get
            ' If the user hook gives an empty string (or Nothing, which VB compares equal to ""),
            ' the built-in prompt is used.
            Dim ToolTipString As String = UserDefinedToolTip("ActiveTerms")
            If ToolTipString = "" Then ToolTipString = "Enter ActiveTerms"
            Return ToolTipString
        End Get
    End Property


    Public ReadOnly Property EarliestDate_Formatted As String
        Get
            ' Value is filled by UserGetFormattedValue when it handles the field; otherwise it
            ' stays empty unless a date exists.
            Dim Value As String = ""
            If Not UserGetFormattedValue("EarliestDate", Value) Then
                If EarliestDate.HasValue Then
                    ' Formats as a two-digit day, abbreviated month name and two-digit year with
                    ' the current UI culture, so a fifth day of a month shows as "05-" followed by
                    ' that culture's month abbreviation.
                    Return EarliestDate.Value.ToString("dd-MMM-yy", CultureInfo.CurrentUICulture.DateTimeFormat)
                End If
            End If
            Return Value
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "EarliestDate")>
    Public Property EarliestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The sample text is converted implicitly to Date? by VB.
                Return "01-Jan-2000"
            Else
                If Me.ItemModel IsNot Nothing Then
                    If (Me.ItemModel.EarliestDate.HasValue) Then
                        Return Me.ItemModel.EarliestDate
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Date? = Me.ItemModel.EarliestDate
                If (ChangePropertyValue(Me.ItemModel.EarliestDate, value, "EarliestDate")) Then
                    RaisePropertyChanged("EarliestDate")
                    ' EarliestDate_Formatted is derived from this value, so its binding must be
                    ' told as well.
                    RaisePropertyChanged("EarliestDate_Formatted")
                    RaisePropertyChanged("EarliestDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("EarliestDate", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property EarliestDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("EarliestDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EarliestDate", "Earliest Date")
            End If
            Return LabelDsc
        End Get
    End Property


    Public Property EarliestDate_IsChecked As Boolean
        Get
            Return (EarliestDate.HasValue)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = EarliestDate.HasValue
            ' Unchecking clears the date. Checking sets today's date with the time part stripped,
            ' and replaces any date already present.
            If value = False Then
                EarliestDate = Nothing
            Else
                ' Goes through the EarliestDate setter, so the change is recorded like a user
                ' edit.
                EarliestDate = Date.Now.Date
            End If
            RaisePropertyChanged("EarliestDate_IsChecked")
            RaisePropertyChanged("EarliestDate_Visible")
            PropertyModified("EarliestDate_IsChecked", OldValue, True)
        End Set
    End Property


    Public ReadOnly Property EarliestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EarliestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckTable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In edit mode an empty date hides the field; any date shows it.
                        If Not EarliestDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property EarliestDate_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("EarliestDate")
            ' Falls back to a fixed prompt when no user tooltip is defined.
            If ToolTipString = "" Then ToolTipString = "Enter EarliestDate"
            Return ToolTipString
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public Property ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If (Me.ItemModel.ProgressedFrom.HasValue) Then
                        Return Me.ItemModel.ProgressedFrom
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ProgressedFrom
                ' Notifications are raised only on an actual change, and only the value and its
                ' Visible companion depend on it.
                If (ChangePropertyValue(Me.ItemModel.ProgressedFrom, value, "ProgressedFrom")) Then
                    RaisePropertyChanged("ProgressedFrom")
                    RaisePropertyChanged("ProgressedFrom_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                ' Same flagging as the other setters: the collection only when attached, the row
                ' always.
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("ProgressedFrom", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The language key is the field name and "Progressed From" is the default text.
            If Not UserGetLabelDsc("ProgressedFrom", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return LabelDsc
        End Get
    End Property


    Public Property ProgressedFrom_IsChecked As Boolean
        Get
            ' Checked state mirrors whether a reference is present.
            Return (ProgressedFrom.HasValue)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ProgressedFrom.HasValue
            If value = False Then
                ProgressedFrom = Nothing
            Else
                ProgressedFrom = Nothing
            End If
            RaisePropertyChanged("ProgressedFrom_IsChecked")
            RaisePropertyChanged("ProgressedFrom_Visible")
            PropertyModified("ProgressedFrom_IsChecked", OldValue, True)
        End Set
    End Property


    Public ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckTable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In edit mode a missing reference hides the field.
                        If Not ProgressedFrom.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("ProgressedFrom")
            If ToolTipString = "" Then ToolTipString = "Enter ProgressedFrom"
            Return ToolTipString
        End Get
    End Property


    Public ReadOnly Property StartDate_Formatted As String
        Get
            ' Same two-step formatting as EarliestDate_Formatted: the user hook first, then the
            ' culture-aware "dd-MMM-yy" pattern, and an empty string when no date exists.
            Dim Value As String = ""
            If Not UserGetFormattedValue("StartDate", Value) Then
                If StartDate.HasValue Then
                    Return StartDate.Value.ToString("dd-MMM-yy", CultureInfo.CurrentUICulture.DateTimeFormat)
                End If
            End If
            Return Value
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If Me.ItemModel IsNot Nothing Then
                    If (Me.ItemModel.StartDate.HasValue) Then
                        Return Me.ItemModel.StartDate
                    End If
                End If
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Date? = Me.ItemModel.StartDate
                ' Changing StartDate refreshes its formatted text and edit-mode visibility.
                If (ChangePropertyValue(Me.ItemModel.StartDate, value, "StartDate")) Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this row is attached.
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("StartDate", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property


    Public Property StartDate_IsChecked As Boolean
        Get
            Return (StartDate.HasValue)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = StartDate.HasValue
            ' As with EarliestDate, checking stamps today's date and unchecking clears it.
            If value = False Then
                StartDate = Nothing
            Else
                StartDate = Date.Now.Date
            End If
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified("StartDate_IsChecked", OldValue, True)
        End Set
    End Property


    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckTable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In edit mode the field shows only when a start date is set.
                        If Not StartDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("StartDate")
            ' Built-in prompt when the user hook returns nothing usable.
            If ToolTipString = "" Then ToolTipString = "Enter StartDate"
            Return ToolTipString
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable, so unlike the other fields it has no IsChecked or Formatted companion and
    ''' cannot be cleared.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' No HasValue test is needed because the model field always holds a Guid.
                    Return Me.ItemModel.TuitionApplicant
                End If
                ' Without a model, Nothing converts to the default Guid.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.TuitionApplicant
                ' Only the value itself is re-announced, since TuitionApplicant_Visible does not
                ' depend on it.
                If (ChangePropertyValue(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant")) Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified("TuitionApplicant", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckTable
                    ' Under CheckTable this field is visible in both edit and other modes; only
                    ' the Hide result or an unknown enum value hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("TuitionApplicant")
            If ToolTipString = "" Then ToolTipString = "Enter TuitionApplicant"
            Return ToolTipString
        End Get
    End Property


    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent accessors return Nothing for a row with no collection and otherwise
            ' defer to the collection's own parents.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property


    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property



#End Region

#Region "Constructors"

    ''' <summary>
    ''' Attach decides whether the row joins the collection's VmList and whether later edits flag
    ''' the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_GetActiveTermsViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' Must be set before the Attach step, because Me.ParentCollection reads it to reach
            ' VmList.
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            ' A detached row keeps the parent reference but is not listed in VmList.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "TuitionApplicant_GetActiveTermss"
        ' Initialisation and toolbar setup run last, after the parent link and ItemTypeDsc are in
        ' place.
        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Design-time instance built with a fresh collection and an empty model.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_GetActiveTermsViewModel_DesignMode As TuitionApplicant_GetActiveTermsViewModel
        Get
            Dim RetVal As New TuitionApplicant_GetActiveTermsViewModel(New TuitionApplicant_GetActiveTermsViewModelCollection, True)
            Dim ItemModel As New TuitionApplicant_GetActiveTermsModel
            ' Assigned directly to ItemModelBase; in design mode the getters return samples
            ' anyway, but the model keeps ItemModel from being Nothing.
            RetVal.ItemModelBase = ItemModel
            Return RetVal
        End Get
    End Property


#End Region

End Class
