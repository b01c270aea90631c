' Wraps one annual teacher statistics row (Confirmed, DiarisedTotal and SessionTotal counts, plus
' Lesson and Location text) as a bindable list item over its ItemModel. Each field follows the
' same pattern: a value property that reads from and writes to the model, and companion Label,
' Visible and ToolTip properties, with an IsChecked property for the nullable counts. Every write
' flows through ChangePropertyValue and PropertyModified, and also flags the model, this item and,
' when attached, the parent collection as modified. The constructor links the item to its
' collection before initialisation, and design mode returns fixed placeholder values instead of
' touching a model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' The item is stateless apart from the inherited base. ParentListCollection, Attached,
''' ItemModelBase and Modified all live in ListItemBaseViewModel, so every property here reads or
''' changes that shared state.
''' </summary>
Public Class Diary_SelectAnnualTeacherStatsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Returns ParentListCollection typed as this row's collection. It is Nothing in design mode,
    ''' because the constructor skips the assignment there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectAnnualTeacherStatsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' This typed view of ItemModelBase is shadowed so the field properties can reach the model's
    ''' columns directly. Reading and writing go to the same base field, so the two never disagree.
    ''' </summary>
    Public Shadows Property ItemModel As Diary_SelectAnnualTeacherStatsModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Diary_SelectAnnualTeacherStatsModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Design mode returns 1 so the layout has something to show. Otherwise a missing model or a
    ''' missing column both come back as Nothing.
    ''' </summary>
    <Core.VSEditor("#tmpSummary", "Confirmed")>
    Public Property Confirmed As Integer?
        Get
            If IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            If ItemModel.Confirmed Is Nothing Then Return Nothing
            Return ItemModel.Confirmed
        End Get
        Set(value As Integer?)
            ' The old value is captured before ChangePropertyValue runs so that PropertyModified
            ' gets the value before the edit. For example, changing 3 to 5 reports 3 as the
            ' initial value.
            If ItemModel Is Nothing Then Exit Property
            Dim initialvalue = ItemModel.Confirmed
            ' Change notifications for the value and its visibility fire only when
            ' ChangePropertyValue returns True. Visibility is included because VisibleWithValue
            ' depends on the value.
            If ChangePropertyValue(ItemModel.Confirmed, value, NameOf(Confirmed)) Then
                RaisePropertyChanged(NameOf(Confirmed))
                RaisePropertyChanged(NameOf(Confirmed_Visible))
            End If
            ' The modified bookkeeping below runs on every set once a model exists, whether or not
            ' ChangePropertyValue reported a change.
            ItemModel.MarkAsModified()
            ' Only attached items propagate the dirty flag to the collection. A detached item
            ' built with Attach False never touches ParentCollection here.
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(NameOf(Confirmed), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property Confirmed_Label As String
        Get
            Dim strLabel As String = ""
            ' A user-defined label, returned through the ByRef argument, wins. Otherwise the
            ' language lookup is used, with the quoted text as its default.
            If UserGetLabelDsc(NameOf(Confirmed), strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString(NameOf(Confirmed), "Confirmed")
        End Get
    End Property
    ''' <summary>
    ''' Checked simply means the count has a value. Unchecking clears the count, while checking it
    ''' leaves the count as it is but still raises the notifications.
    ''' </summary>
    Public Property Confirmed_IsChecked As Boolean
        Get
            Return Confirmed.HasValue
        End Get
        Set(value As Boolean)
            Dim initialvalue = Confirmed.HasValue
            ' The clear goes through the Confirmed setter, so it also marks the model and the
            ' collection as modified. For example, if Confirmed is 4 and this is set to False,
            ' Confirmed becomes Nothing, IsChecked then reads False, and True is reported as the
            ' initial value.
            If value = False Then Confirmed = Nothing
            RaisePropertyChanged(NameOf(Confirmed_IsChecked))
            RaisePropertyChanged(NameOf(Confirmed_Visible))
            PropertyModified(NameOf(Confirmed_IsChecked), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property Confirmed_Visible As Boolean
        Get
            ' Visibility comes from UserCodeCheckVisibility. NeverVisble hides the field and
            ' AlwaysVisible shows it. VisibleWithValue shows it in every mode except View, where
            ' the value itself decides. Any other result hides it.
            Select Case UserCodeCheckVisibility(NameOf(Confirmed))
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisble
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Confirmed = False Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Confirmed_ToolTip As String
        Get
            ' When UserDefinedToolTip returns "", or Nothing (which VB treats as equal to ""), the
            ' fixed English prompt is used instead.
            Dim strToolTip As String = UserDefinedToolTip(NameOf(Confirmed))
            If strToolTip = "" Then
                strToolTip = "Enter Confirmed"
            End If
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' This has the same read, write and modified-flag flow as Confirmed, applied to the
    ''' DiarisedTotal column.
    ''' </summary>
    <Core.VSEditor("#tmpSummary", "DiarisedTotal")>
    Public Property DiarisedTotal As Integer?
        Get
            If IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            If ItemModel.DiarisedTotal Is Nothing Then Return Nothing
            Return ItemModel.DiarisedTotal
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then Exit Property
            Dim initialvalue = ItemModel.DiarisedTotal
            If ChangePropertyValue(ItemModel.DiarisedTotal, value, NameOf(DiarisedTotal)) Then
                RaisePropertyChanged(NameOf(DiarisedTotal))
                RaisePropertyChanged(NameOf(DiarisedTotal_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(NameOf(DiarisedTotal), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property DiarisedTotal_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc(NameOf(DiarisedTotal), strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString(NameOf(DiarisedTotal), "Diarised Total")
        End Get
    End Property
    Public Property DiarisedTotal_IsChecked As Boolean
        Get
            Return DiarisedTotal.HasValue
        End Get
        Set(value As Boolean)
            Dim initialvalue = DiarisedTotal.HasValue
            ' Unchecking routes through the DiarisedTotal setter, so the cleared value is recorded
            ' as a modification just like a direct edit.
            If value = False Then DiarisedTotal = Nothing
            RaisePropertyChanged(NameOf(DiarisedTotal_IsChecked))
            RaisePropertyChanged(NameOf(DiarisedTotal_Visible))
            PropertyModified(NameOf(DiarisedTotal_IsChecked), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property DiarisedTotal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiarisedTotal))
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisble
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If DiarisedTotal = False Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiarisedTotal_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(DiarisedTotal))
            If strToolTip = "" Then
                strToolTip = "Enter DiarisedTotal"
            End If
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Lesson is free text with an editor MaxLength of 200. Design mode shows a bracketed
    ''' placeholder string instead of model data.
    ''' </summary>
    <Core.VSEditor("#tmpSummary", "Lesson", MaxLength:=200)>
    Public Property Lesson As String
        Get
            If IsDesignMode Then
                Return "(Lesson Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.Lesson
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the text can be emptied with "" but not set back to
            ' Nothing through this property.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim initialvalue = ItemModel.Lesson
            If ChangePropertyValue(ItemModel.Lesson, value, NameOf(Lesson)) Then
                RaisePropertyChanged(NameOf(Lesson))
                RaisePropertyChanged(NameOf(Lesson_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(NameOf(Lesson), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property Lesson_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc(NameOf(Lesson), strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString(NameOf(Lesson), "Lesson")
        End Get
    End Property
    Public ReadOnly Property Lesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Lesson))
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisble
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a Lesson that is Nothing or "" hides the field, because VB
                        ' string equality treats both as empty.
                        If Lesson = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Lesson_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(Lesson))
            If strToolTip = "" Then
                strToolTip = "Enter Lesson"
            End If
            Return strToolTip
        End Get
    End Property


    <Core.VSEditor("#tmpSummary", "Location", MaxLength:=200)>
    Public Property Location As String
        Get
            If IsDesignMode Then
                Return "(Location Value)"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            Return ItemModel.Location
        End Get
        Set(value As String)
            ' Like Lesson, Location ignores Nothing on write. It has no IsChecked companion, so it
            ' can only be cleared to "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim initialvalue = ItemModel.Location
            If ChangePropertyValue(ItemModel.Location, value, NameOf(Location)) Then
                RaisePropertyChanged(NameOf(Location))
                RaisePropertyChanged(NameOf(Location_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(NameOf(Location), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property Location_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc(NameOf(Location), strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString(NameOf(Location), "Location")
        End Get
    End Property
    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Location))
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisble
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing Location is hidden only in View mode under
                        ' VisibleWithValue. Other modes still show the field so it can be filled
                        ' in.
                        If Location = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Location_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(Location))
            If strToolTip = "" Then
                strToolTip = "Enter Location"
            End If
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' SessionTotal repeats the nullable count pattern. Its IsChecked, Visible and ToolTip
    ''' companions below behave the same way as those for Confirmed.
    ''' </summary>
    <Core.VSEditor("#tmpSummary", "SessionTotal")>
    Public Property SessionTotal As Integer?
        Get
            If IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            End If
            If ItemModel.SessionTotal Is Nothing Then Return Nothing
            Return ItemModel.SessionTotal
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then Exit Property
            Dim initialvalue = ItemModel.SessionTotal
            If ChangePropertyValue(ItemModel.SessionTotal, value, NameOf(SessionTotal)) Then
                RaisePropertyChanged(NameOf(SessionTotal))
                RaisePropertyChanged(NameOf(SessionTotal_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(NameOf(SessionTotal), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property SessionTotal_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc(NameOf(SessionTotal), strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString(NameOf(SessionTotal), "Session Total")
        End Get
    End Property
    Public Property SessionTotal_IsChecked As Boolean
        Get
            Return SessionTotal.HasValue
        End Get
        Set(value As Boolean)
            Dim initialvalue = SessionTotal.HasValue
            ' Setting IsChecked to True does not give SessionTotal a value. It remains Nothing
            ' until it is assigned directly.
            If value = False Then SessionTotal = Nothing
            RaisePropertyChanged(NameOf(SessionTotal_IsChecked))
            RaisePropertyChanged(NameOf(SessionTotal_Visible))
            PropertyModified(NameOf(SessionTotal_IsChecked), initialvalue, True)
        End Set
    End Property
    Public ReadOnly Property SessionTotal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SessionTotal))
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisble
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWithValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SessionTotal = False Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SessionTotal_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(SessionTotal))
            If strToolTip = "" Then
                strToolTip = "Enter SessionTotal"
            End If
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Both parent accessors return Nothing when the item has no collection, as happens in design
    ''' mode. Otherwise they defer to the collection's own parents.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Attach decides two things: whether the item is added to the collection's VmList, and whether
    ''' later edits flag the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectAnnualTeacherStatsViewModelCollection, Attach As Boolean)
        ' In design mode no parent is stored and nothing is added to VmList, yet the item type
        ' description and initialisation below still run.
        If IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "Diary_SelectAnnualTeacherStatss"
        ' The parent link and attachment are set before InitialiseViewModel and DefineMenuToolBar,
        ' so both calls can already reach the collection.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a fresh item inside a new, empty collection with a blank model. In design
    ''' mode the field getters return their placeholders, so the model's contents are never read.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectAnnualTeacherStatsViewModel_DesignMode As Diary_SelectAnnualTeacherStatsViewModel
        Get
            Return New Diary_SelectAnnualTeacherStatsViewModel(New Diary_SelectAnnualTeacherStatsViewModelCollection, True) With {
           .ItemModelBase = New Diary_SelectAnnualTeacherStatsModel()
           }
        End Get
    End Property

End Class
