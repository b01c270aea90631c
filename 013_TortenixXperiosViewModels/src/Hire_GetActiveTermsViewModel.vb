' Wraps one Hire_GetActiveTermsModel row as a bindable list item with five fields: ActiveTerms,
' EarliestDate, HireID, ProgressedFrom and StartDate. For each field it offers a value, a label, a
' tooltip and a visibility flag, plus a checkbox flag on the nullable fields and display text on
' the two dates. Each value is read from and written to ItemModel, which lives in the inherited
' ItemModelBase. A write marks the model, this item and, when attached, its parent collection as
' modified, then reports the old value through PropertyModified. Labels, tooltips, formatting and
' visibility first ask the inherited User hooks and fall back to built-in defaults.
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Row view model for one entry of Hire_GetActiveTermsViewModelCollection. Its parent link and
''' attach state come from the constructor.
''' </summary>
Public Class Hire_GetActiveTermsViewModel
    Inherits ListItemBaseViewModel
    Public ReadOnly Property ParentCollection() As Hire_GetActiveTermsViewModelCollection
        Get
            ' Casts the inherited ParentListCollection. It yields Nothing when no parent was set,
            ' which is the case for items built in design mode.
            Return CType(ParentListCollection, Hire_GetActiveTermsViewModelCollection)
        End Get
    End Property
    Public Property ItemModel() As Hire_GetActiveTermsModel
        Get
            ' Reads and writes the same ItemModelBase storage as the base class. Assigning here
            ' replaces the model that every field property below reads through.
            Return CType(ItemModelBase, Hire_GetActiveTermsModel)
        End Get
        Set(ByVal value As Hire_GetActiveTermsModel)
            ItemModelBase = value
        End Set
    End Property
#Region "Properties"
    <VSEditor("", "ActiveTerms")>
    Public Property ActiveTerms() As Integer?
        Get
            ' In the designer a fixed sample value is returned, so bindings show something without
            ' a model.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no model, or with a model whose field is empty, the getter returns Nothing
            ' rather than throwing.
            If ItemModel IsNot Nothing Then
                If ItemModel.ActiveTerms.HasValue Then
                    Return ItemModel.ActiveTerms
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ActiveTerms
                ' Change notifications are raised only when ChangePropertyValue reports a change.
                ' The modified flags and PropertyModified below run on every write with a model,
                ' even when the value is the same.
                If ChangePropertyValue(ItemModel.ActiveTerms, value, "ActiveTerms") Then
                    RaisePropertyChanged("ActiveTerms")
                    ' ActiveTerms_Visible depends on the current value in Add mode, so it is
                    ' re-raised together with the value.
                    RaisePropertyChanged("ActiveTerms_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Only attached items push the dirty flag up to the parent collection. A detached
                ' item marks only itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' OldValue was captured before ChangePropertyValue ran, so the hook receives the
                ' value as it was before this write.
                PropertyModified("ActiveTerms", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActiveTerms_Label() As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label through Result. The
            ' language lookup, with its English default, is used only when that hook returns
            ' False.
            If Not UserGetLabelDsc("ActiveTerms", Result) Then
                Result = XperiosLanguage.GetLanguageString("ActiveTerms", "Active Terms")
            End If
            Return Result
        End Get
    End Property
    Public Property ActiveTerms_IsChecked() As Boolean
        Get
            ' The checkbox state is not stored anywhere. It is recomputed from whether ActiveTerms
            ' currently holds a value.
            Return ActiveTerms.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = ActiveTerms.HasValue
            ' Unchecking clears the value through the ActiveTerms setter, so the model is marked
            ' modified. Checking leaves the value as it is, so a null ActiveTerms still reads back
            ' as unchecked afterwards.
            If value = False Then
                ActiveTerms = Nothing
            End If
            RaisePropertyChanged("ActiveTerms_IsChecked")
            RaisePropertyChanged("ActiveTerms_Visible")
            PropertyModified("ActiveTerms_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActiveTerms_Visible() As Boolean
        Get
            ' Every field uses the same visibility rule. AlwaysHide and AlwaysShow are fixed.
            ' ShowInAddEdit can hide the field only in Add mode, and any other enum value hides
            ' it.
            Select Case UserCodeCheckVisibility("ActiveTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowInAddEdit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' ActiveTerms is nullable, so when it is Nothing the comparison with 0
                        ' yields Nothing, which If treats as False. In Add mode the field is
                        ' therefore hidden only for an actual 0, and a null value stays visible.
                        If ActiveTerms = 0 Then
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
    Public ReadOnly Property ActiveTerms_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("ActiveTerms")
            ' In Visual Basic a string compared with "" is also equal when it is Nothing, so a
            ' missing hook result gets the default tooltip as well.
            If Result = "" Then
                Result = "Enter ActiveTerms"
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property EarliestDate_Formatted() As String
        Get
            Dim Result As String = ""
            ' A formatted value from UserGetFormattedValue takes priority. Otherwise a date is
            ' shown as two-digit day, abbreviated month name and two-digit year in the current UI
            ' culture, and an empty date gives an empty string.
            If Not UserGetFormattedValue("EarliestDate", Result) Then
                If EarliestDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EarliestDate)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblHire", "EarliestDate")>
    Public Property EarliestDate() As Date?
        Get
            ' The design-time sample is a string literal that is converted to Date? on return.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If ItemModel.EarliestDate.HasValue Then
                    Return ItemModel.EarliestDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.EarliestDate
                ' Besides the value and its visibility, the formatted text is re-raised, because
                ' EarliestDate_Formatted is derived from this field.
                If ChangePropertyValue(ItemModel.EarliestDate, value, "EarliestDate") Then
                    RaisePropertyChanged("EarliestDate")
                    RaisePropertyChanged("EarliestDate_Formatted")
                    RaisePropertyChanged("EarliestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("EarliestDate", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property EarliestDate_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EarliestDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("EarliestDate", "Earliest Date")
            End If
            Return Result
        End Get
    End Property
    Public Property EarliestDate_IsChecked() As Boolean
        Get
            Return EarliestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = EarliestDate.HasValue
            If value = False Then
                EarliestDate = Nothing
            Else
                ' Checking the box fills in today's date at midnight through the EarliestDate
                ' setter. Unchecking clears the date, and both paths mark the model modified.
                EarliestDate = Date.Now.Date
            End If
            RaisePropertyChanged("EarliestDate_IsChecked")
            RaisePropertyChanged("EarliestDate_Visible")
            PropertyModified("EarliestDate_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property EarliestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EarliestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowInAddEdit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' In Add mode under ShowInAddEdit an empty date hides the field. In any
                        ' other view mode it is always shown.
                        Dim V = EarliestDate
                        If V Is Nothing Then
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
    Public ReadOnly Property EarliestDate_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("EarliestDate")
            If Result = "" Then
                Result = "Enter EarliestDate"
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblHire", "HireID")>
    Public Property HireID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.HireID
            Else
                ' HireID is a non-nullable Guid, so Nothing here becomes the type's default value
                ' rather than a null. Callers cannot use a null check to detect a missing model.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.HireID
                ' Unlike the other fields, no visibility event is raised here, because
                ' HireID_Visible never reads the value.
                If ChangePropertyValue(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("HireID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property HireID_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("HireID", Result) Then
                Result = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowInAddEdit
                    ' Both branches return True, so under ShowInAddEdit the HireID field is
                    ' visible in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("HireID")
            If Result = "" Then
                Result = "Enter HireID"
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblHire", "ProgressedFrom")>
    Public Property ProgressedFrom() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ProgressedFrom.HasValue Then
                    Return ItemModel.ProgressedFrom
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ProgressedFrom
                If ChangePropertyValue(ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                    RaisePropertyChanged("ProgressedFrom")
                    RaisePropertyChanged("ProgressedFrom_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ProgressedFrom", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressedFrom_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ProgressedFrom", Result) Then
                Result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return Result
        End Get
    End Property
    Public Property ProgressedFrom_IsChecked() As Boolean
        Get
            Return ProgressedFrom.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is read before the value is touched, so PropertyModified receives the
            ' checkbox state from before this call.
            Dim OldValue = ProgressedFrom.HasValue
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
    Public ReadOnly Property ProgressedFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowInAddEdit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' The same Add-mode rule as the dates applies: a Nothing ProgressedFrom
                        ' hides the field under ShowInAddEdit.
                        Dim V = ProgressedFrom
                        If V Is Nothing Then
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
    Public ReadOnly Property ProgressedFrom_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("ProgressedFrom")
            If Result = "" Then
                Result = "Enter ProgressedFrom"
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            ' This uses the same override-then-format path as EarliestDate_Formatted, applied to
            ' StartDate.
            If Not UserGetFormattedValue("StartDate", Result) Then
                If StartDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblHire", "StartDate")>
    Public Property StartDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.StartDate
                ' StartDate_Formatted and StartDate_Visible both depend on this value, so they are
                ' re-raised when it changes.
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("StartDate", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("StartDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Result
        End Get
    End Property
    Public Property StartDate_IsChecked() As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = StartDate.HasValue
            If value = False Then
                StartDate = Nothing
            Else
                ' As with EarliestDate, checking the box sets StartDate to today's date, and
                ' unchecking sets it to Nothing.
                StartDate = Date.Now.Date
            End If
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified("StartDate_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowInAddEdit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        ' Under ShowInAddEdit in Add mode, the field shows only once a start date
                        ' exists.
                        Dim V = StartDate
                        If V Is Nothing Then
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
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            ' A blank or missing user tooltip falls back to a fixed English prompt that is not
            ' passed through the language lookup.
            Dim Result As String = UserDefinedToolTip("StartDate")
            If Result = "" Then
                Result = "Enter StartDate"
            End If
            Return Result
        End Get
    End Property
#End Region
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing for an item without a parent collection, such as one built in design
            ' mode. Otherwise it hands back the collection's updateable owner.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            ' Forwards the collection's container view model, with the same Nothing guard as
            ' above.
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
    Public Sub New(ByVal ParentCollection As Hire_GetActiveTermsViewModelCollection, ByVal Attach As Boolean)

        ' In design mode no parent is stored and the item is never added to a list, so
        ' ParentCollection stays Nothing.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching registers the item in the parent's VmList. It also makes later writes set
            ' the collection's Modified flag.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' The parent link and attach state are set before InitialiseViewModel and
        ' DefineMenuToolBar run. Those calls therefore see the item already linked to its
        ' collection.
        ItemTypeDsc = "Hire_GetActiveTermss"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Shared ReadOnly Property Hire_GetActiveTermsViewModel_DesignMode As Hire_GetActiveTermsViewModel
        Get
            ' Builds a sample item for the designer from a new, empty collection. The attach flag
            ' passed here has no effect while Bootstrapper.IsDesignMode is True, because the
            ' constructor then skips the parent and list steps.
            Dim temp = New Hire_GetActiveTermsViewModel(New Hire_GetActiveTermsViewModelCollection, True)
            Dim Model = New Tortenix.Xperios.Models.Hire_GetActiveTermsModel
            ' A blank model is assigned so that ItemModel is not Nothing. Outside design mode, the
            ' getters then return that model's empty fields instead of the sample values.
            temp.ItemModelBase = Model
            Return temp
        End Get
    End Property
End Class
