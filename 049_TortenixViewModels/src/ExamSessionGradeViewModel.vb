Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel


''' <summary>
''' A row is either attached, in which case it sits in the parent collection's vmList and reports
''' its dirty state there, or stands alone. A row without a collection loads and keeps its own
''' lookup lists, and many members below branch on ParentCollection or Attached for this reason.
''' </summary>
Public Class ExamSessionGradeViewModel
    Inherits ListModifyItemBaseViewModel



#Region "Auto Generated - All views of this table"
#Region "ViewModel Items for table View ExamSessionGrade"

#Region "ViewModel Items for table ExamSessionGrade"

    ''' <summary>
    ''' Backing field for ParentCollection. It is Nothing for a row created without a collection,
    ''' and then lookup lists, parent view models and Modified propagation all fall back to this
    ''' instance's own state.
    ''' </summary>
    Private m_ParentCollection As ExamSessionGradeViewModelCollection
    Public Property ParentCollection As ExamSessionGradeViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ExamSessionGradeViewModelCollection)
            ' ChangePropertyValue is given an empty property name, so the notification for
            ' ParentCollection is raised explicitly here. The base ParentListCollection is updated
            ' only when a change is reported, which keeps both references pointing at the same
            ' collection.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base item model with the typed ExamSessionGradeModel. DirectCast throws
    ''' InvalidCastException if ItemModelBase holds any other model type, and it yields Nothing
    ''' while no row is loaded; every column getter checks for that case before touching the model.
    ''' </summary>
    Public Shadows Property ItemModel As ExamSessionGradeModel
        Get
            Return DirectCast(MyBase.ItemModelBase, ExamSessionGradeModel)
        End Get
        Set(value As ExamSessionGradeModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "ExamSessionGrade: Examination Categories"

    ''' <summary>
    ''' The getter resolves its value in this order: designer placeholder, loaded model, lookup view
    ''' model, then the Guid default. Every editable column below repeats the same order, so a
    ''' change to one fallback should be made in all of them.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamSessionGrade")>
    Public Property ExamSessionGrade As Guid
        Get
            ' At design time a fixed placeholder GUID is returned, so the designer shows a value
            ' without needing a model or a lookup row.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ExamSessionGrade
            If LKExamSessionGradeViewModel IsNot Nothing Then
                ' In the lookup view model the row's own key is read from the column named ID. The
                ' other columns are read under their own names.
                Return LKExamSessionGradeViewModel.GetValue(Of Guid)("ID")
            Else
                ' Returning Nothing from a Guid property gives the default Guid value rather than
                ' a null reference. Callers therefore cannot tell a missing row from an unset key
                ' by this value alone.
                Return Nothing
            End If

        End Get
        Set(value As Guid)
            ' Lookup the old value
            Dim oldValue As Guid = ItemModel.ExamSessionGrade

            ' The old value is captured before ChangePropertyValue runs, so PropertyModified below
            ' receives the value from before the edit. The steps after this If run whether or not
            ' a change was reported, so MarkAsModified, both Modified flags and PropertyModified
            ' fire even when the assigned value equals the current one. Assigning needs ItemModel
            ' to be loaded, because both the old value and the new one go through it.
            If ChangePropertyValue(ItemModel.ExamSessionGrade, value, "ExamSessionGrade") Then
                RaisePropertyChanged("ExamSessionGrade")
            End If

            ' Mark the base list item as modified and update the modified flags

            ItemModel.MarkAsModified()
            ' An attached row pushes its dirty state up to the collection, so the collection-level
            ' flag reflects it. A row that is not attached only flags itself, on the next line.
            If Attached Then ParentCollection.Modified = True
            MyBase.Modified = True


            ' Mark as modified
            MyBase.PropertyModified("ExamSessionGrade", oldValue, True)



        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc may fill customText by reference with a user-defined caption. Only when it
    ''' returns False is GetTextString asked for the text under key ExamSessionGrade, with the
    ''' English string passed as its default.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSessionGrade", customText) = False Then
                customText = GetTextString("ExamSessionGrade", "Exam Session Grade")
            End If
            Return customText
        End Get
    End Property

    ''' <summary>
    ''' Every _Visible property follows this rule: the user hook decides first, Hide gives False,
    ''' Show gives True, and any value other than these three gives False. UseCode defers to the
    ''' view mode. For this column both view-mode branches return True, so under UseCode the field
    ''' is always shown.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' A user-defined tooltip wins. When UserDefinedToolTip returns no text, a generic prompt
    ''' naming the column is used instead.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_ToolTip As String
        Get
            Dim customText As String = UserDefinedToolTip("ExamSessionGrade")
            If customText = "" Then customText = "Enter ExamSessionGrade"
            Return customText
        End Get
    End Property


#End Region

#Region "ExamSession: Examination Categories"

    ''' <summary>
    ''' Foreign key to the exam session. ExamSession_ExamSessionLK matches this value against the
    ''' session lookup list, so every ExamSession_ read-only property below follows changes to it.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamSession")>
    Public Property ExamSession As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ExamSession
            If LKExamSessionGradeViewModel IsNot Nothing Then
                Return LKExamSessionGradeViewModel.GetValue(Of Guid)("ExamSession")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)
            ' Lookup the old value
            Dim oldValue As Guid = ItemModel.ExamSession

            ' Changing this key does not clear the cached lookup row itself. On its next read,
            ' ExamSession_ExamSessionLK compares the cached row's ID with this value and rescans
            ' when they differ.
            If ChangePropertyValue(ItemModel.ExamSession, value, "ExamSession") Then
                RaisePropertyChanged("ExamSession")
            End If

            ' Mark the base list item as modified and update the modified flags

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            MyBase.Modified = True


            ' Mark as modified
            MyBase.PropertyModified("ExamSession", oldValue, True)



        End Set
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession", customText) = False Then
                customText = GetTextString("ExamSession", "Exam Session")
            End If
            Return customText
        End Get
    End Property

    ''' <summary>
    ''' Under UseCode the session key is shown in both View and edit modes. Cost differs: its View
    ''' mode hides a zero value.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    Public ReadOnly Property ExamSession_ToolTip As String
        Get
            Dim customText As String = UserDefinedToolTip("ExamSession")
            If customText = "" Then customText = "Enter ExamSession"
            Return customText
        End Get
    End Property


#End Region

#Region "ExamBoardGrade: Examination Categories"

    ''' <summary>
    ''' Foreign key to the exam board grade. It plays for ExamBoardGrade_ExamBoardGradeLK the role
    ''' that ExamSession plays for the session lookup, including the fallback to the lookup view
    ''' model's ExamBoardGrade column.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "ExamBoardGrade")>
    Public Property ExamBoardGrade As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ExamBoardGrade
            If LKExamSessionGradeViewModel IsNot Nothing Then
                Return LKExamSessionGradeViewModel.GetValue(Of Guid)("ExamBoardGrade")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)
            ' Lookup the old value
            Dim oldValue As Guid = ItemModel.ExamBoardGrade

            ' As in the other setters, the row and its collection are flagged dirty and
            ' PropertyModified is told the old key. The ExamBoardGrade_ display properties pick up
            ' the new grade on their next read, through the cache check in
            ' ExamBoardGrade_ExamBoardGradeLK.
            If ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then
                RaisePropertyChanged("ExamBoardGrade")
            End If

            ' Mark the base list item as modified and update the modified flags

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            MyBase.Modified = True


            ' Mark as modified
            MyBase.PropertyModified("ExamBoardGrade", oldValue, True)



        End Set
    End Property

    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamBoardGrade", customText) = False Then
                customText = GetTextString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return customText
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    Public ReadOnly Property ExamBoardGrade_ToolTip As String
        Get
            Dim customText As String = UserDefinedToolTip("ExamBoardGrade")
            If customText = "" Then customText = "Enter ExamBoardGrade"
            Return customText
        End Get
    End Property


#End Region


    ''' <summary>
    ''' A user formatter supplied through UserGetFormattedValue wins. Otherwise the current
    ''' culture's standard currency format is used, so 12.5 shows as £12.50 under an en-GB culture,
    ''' and the symbol and separators change with the culture.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim customText As String = ""
            If UserGetFormattedValue("Cost", customText) = False Then
                Return String.Format("{0:c}", Me.Cost)
            Else
                Return customText
            End If
        End Get
    End Property

    <VSEditor("tblExamSessionGrade", "Cost")>
    Public Property Cost As Decimal
        Get
            ' Returning 1 at design time keeps Cost_Visible true in the designer, because that
            ' property hides a zero Cost in View mode.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Cost
            If LKExamSessionGradeViewModel IsNot Nothing Then
                Return LKExamSessionGradeViewModel.GetValue(Of Decimal)("Cost")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Decimal)
            ' Lookup the old value
            Dim oldValue As Decimal = ItemModel.Cost

            ' Cost_Formatted is derived from Cost, so it is raised alongside Cost. Without this, a
            ' bound formatted label would keep showing the old amount after an edit.
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                RaisePropertyChanged("Cost")
                RaisePropertyChanged("Cost_Formatted")
            End If

            ' Mark the base list item as modified and update the modified flags

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            MyBase.Modified = True


            ' Mark as modified
            MyBase.PropertyModified("Cost", oldValue, True)



        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("Cost", customText) = False Then
                customText = GetTextString("Cost", "Cost")
            End If
            Return customText
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A zero amount is hidden only in View mode. For example, with no
                            ' model and no lookup row, Cost returns Nothing, which is 0 for a
                            ' Decimal, so the field disappears when viewed but stays visible while
                            ' editing.
                            If Cost = 0 Then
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

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim customText As String = UserDefinedToolTip("Cost")
            If customText = "" Then customText = "Enter Cost"
            Return customText
        End Get
    End Property


    ''' <summary>
    ''' Yes/no column, read and written like the keys. UpdateLKData copies it into the sync model
    ''' together with AccompanistCost.
    ''' </summary>
    <VSEditor("tblExamSessionGrade", "OfferAccompanist")>
    Public Property OfferAccompanist As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.OfferAccompanist
            If LKExamSessionGradeViewModel IsNot Nothing Then
                Return LKExamSessionGradeViewModel.GetValue(Of Boolean)("OfferAccompanist")
            Else
                ' Nothing is False for a Boolean property, so a row with neither a model nor a
                ' lookup view model reads as False here.
                Return Nothing
            End If

        End Get
        Set(value As Boolean)
            ' Lookup the old value
            Dim oldValue As Boolean = ItemModel.OfferAccompanist

            If ChangePropertyValue(ItemModel.OfferAccompanist, value, "OfferAccompanist") Then
                RaisePropertyChanged("OfferAccompanist")
            End If

            ' Mark the base list item as modified and update the modified flags

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            MyBase.Modified = True


            ' Mark as modified
            MyBase.PropertyModified("OfferAccompanist", oldValue, True)



        End Set
    End Property

    Public ReadOnly Property OfferAccompanist_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("OfferAccompanist", customText) = False Then
                customText = GetTextString("OfferAccompanist", "Offer Accompanist")
            End If
            Return customText
        End Get
    End Property

    Public ReadOnly Property OfferAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    Public ReadOnly Property OfferAccompanist_ToolTip As String
        Get
            Dim customText As String = UserDefinedToolTip("OfferAccompanist")
            If customText = "" Then customText = "Enter OfferAccompanist"
            Return customText
        End Get
    End Property


    ''' <summary>
    ''' Same formatting rule as Cost_Formatted, applied to AccompanistCost. The override key passed
    ''' to UserGetFormattedValue is the column name.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Formatted As String
        Get
            Dim customText As String = ""
            If UserGetFormattedValue("AccompanistCost", customText) = False Then
                Return String.Format("{0:c}", Me.AccompanistCost)
            Else
                Return customText
            End If
        End Get
    End Property

    <VSEditor("tblExamSessionGrade", "AccompanistCost")>
    Public Property AccompanistCost As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.AccompanistCost
            If LKExamSessionGradeViewModel IsNot Nothing Then
                Return LKExamSessionGradeViewModel.GetValue(Of Decimal)("AccompanistCost")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Decimal)
            ' Lookup the old value
            Dim oldValue As Decimal = ItemModel.AccompanistCost

            ' AccompanistCost and its formatted text are announced only when ChangePropertyValue
            ' reports a change. The modified flags below are set on every assignment.
            If ChangePropertyValue(ItemModel.AccompanistCost, value, "AccompanistCost") Then
                RaisePropertyChanged("AccompanistCost")
                RaisePropertyChanged("AccompanistCost_Formatted")
            End If

            ' Mark the base list item as modified and update the modified flags

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            MyBase.Modified = True


            ' Mark as modified
            MyBase.PropertyModified("AccompanistCost", oldValue, True)



        End Set
    End Property

    Public ReadOnly Property AccompanistCost_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("AccompanistCost", customText) = False Then
                customText = GetTextString("AccompanistCost", "Accompanist Cost")
            End If
            Return customText
        End Get
    End Property

    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Works like Cost_Visible: in View mode a stored accompanist cost of 0
                            ' hides the field, while any non-zero amount such as 0.01 shows it.
                            If AccompanistCost = 0 Then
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

    Public ReadOnly Property AccompanistCost_ToolTip As String
        Get
            Dim customText As String = UserDefinedToolTip("AccompanistCost")
            If customText = "" Then customText = "Enter AccompanistCost"
            Return customText
        End Get
    End Property



    ''' <summary>
    ''' A positive width from the user hook is used, and zero or a negative value falls back to 800.
    ''' UserGetFormWidth is called twice when its result is positive, so it must return the same
    ''' value on both calls.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth with a default height of 380. For example, a hook result of 0 gives
    ''' 380, and 500 gives 500.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 380
            End If
        End Get
    End Property


    Private Property vmLK As ObservableCollection(Of ILKExamSessionGradeViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel, which InitLookupViewModel fills with an
    ''' LKExamSessionGradeViewModel. The column getters use it whenever no ItemModel is loaded.
    ''' </summary>
    Public Shadows ReadOnly Property LKExamSessionGradeViewModel As LKExamSessionGradeViewModel
        Get
            Return DirectCast(MyBase.LKViewModel, LKExamSessionGradeViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Both parent accessors pass straight through to the parent collection. They give Nothing for
    ''' a row without a collection, so callers must handle Nothing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region
#End Region

    ''' <summary>
    ''' With Attach True the row adds itself to the collection's vmList, so ParentCollection must
    ''' not be Nothing in that case. With Attach False the collection is still kept for lookups and
    ''' parent access, but the row is not added to it.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ExamSessionGradeViewModelCollection, ByVal Attach As Boolean)
        ' Assigned through the property, so the base ParentListCollection is set as well, before
        ' Attached or the list registration is touched.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            ParentCollection.vmList.Add(Me)
        End If

        ViewModelInitialisation()
    End Sub


    ''' <summary>
    ''' The row starts on the first tab and gets its ItemTypeDsc. The menu toolbar is defined only
    ''' outside design mode, so the designer factory near the end builds a row without one.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "ExamSessionGrades"

        If Bootstrapper.isDesignMode = False Then
            DefineMenuToolBar()
        End If


    End Sub


    ''' <summary>
    ''' GetItem calls this hook after the model is loaded. It is empty for this table, so nothing is
    ''' built between loading the model and AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub


    ''' <summary>
    ''' Creates the lookup view model around a new LKExamSessionGradeModel and hands it to the base
    ''' class. The typed LKExamSessionGradeViewModel property casts it back for the column getters.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim newVM As New LKExamSessionGradeViewModel
        newVM.LKExamSessionGradeModel = New LKExamSessionGradeModel
        MyBase.LKViewModel = newVM
    End Sub

#Region "Auto Generated - All views of this table"

#Region "ViewModel lookups for ExamSession"

    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
    ''' <summary>
    ''' Session lookup list. A row with a ParentCollection reads the collection's list, so all such
    ''' rows share one copy; only a row without a collection uses its own m_ExamSessionLK.
    ''' </summary>
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamSessionLK
            Return m_ExamSessionLK
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            ' The private field is passed to ChangePropertyValue even when a parent collection
            ' exists, but the getter keeps returning the collection's list in that case. A stored
            ' list is therefore only read back while ParentCollection is Nothing. On a reported
            ' change, ExamSession is announced so bindings re-resolve that key.
            If ChangePropertyValue(m_ExamSessionLK, value, "") Then RaisePropertyChanged("ExamSession")
        End Set
    End Property

    Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            ' A list supplied by the base GetAvailableLK takes precedence and is copied with
            ' ToList. Otherwise archived sessions are filtered out: a lookup list of three
            ' sessions with one marked Archive gives a new list of two. With no list at all the
            ' result is Nothing, not an empty list.
            Dim lk = GetAvailableLK(Of LKExamSessionViewModel)()
            If lk IsNot Nothing Then Return lk.ToList()
            If ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSessionLK.Where(Function(x As LKExamSessionViewModel) Not x.Archive).ToList()
        End Get
    End Property

#End Region


#Region "ViewModel lookups for ExamBoardGrade"

    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    ''' <summary>
    ''' Same sharing rule as ExamSessionLK, applied to the exam board grade lookup list.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardGradeLK
            Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            ' On a reported change, ExamBoardGrade is announced. As with the session list, the
            ' stored value is only read back when the row has no parent collection.
            If ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then RaisePropertyChanged("ExamBoardGrade")
        End Set
    End Property

    ''' <summary>
    ''' Filtering works exactly as in AvailableExamSessionLK: the base-supplied list if there is
    ''' one, otherwise the non-archived grades, otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If lk IsNot Nothing Then Return lk.ToList()
            If ExamBoardGradeLK Is Nothing Then Return Nothing Else Return ExamBoardGradeLK.Where(Function(x As LKExamBoardGradeViewModel) Not x.Archive).ToList()
        End Get
    End Property

#End Region

#End Region

#Region "LookUp Propertys Auto Generated from Lookup Viev"


    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel
    ''' <summary>
    ''' Resolves ExamSession to its lookup row and caches that row in m_ExamSession_ExamSessionLK.
    ''' Each ExamSession_ read-only property calls this getter twice, once for the Nothing check and
    ''' once for the value, and the cache keeps the second call from rescanning the list.
    ''' </summary>
    Public Property ExamSession_ExamSessionLK() As LKExamSessionViewModel
        Get
            ' When the parent record card's runtime type is exactly ExamSessionViewModel, that
            ' card's own lookup view model is returned and neither the list nor the cache is
            ' consulted. GetType Is compares exact types, so a subclass does not match.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamSessionViewModel) Then
                Return DirectCast(ParentCollection.ParentRecordCardViewModel, ExamSessionViewModel).LKExamSessionViewModel
            End If

            ' A row inside a collection whose session list is still Nothing gets Nothing, for
            ' instance before the collection has loaded its lookups. The cache is left untouched
            ' in this case.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ExamSessionLK Is Nothing Then
                Return Nothing
            End If

            ' For a row without a collection, ExamSessionLK reads the private field, so this
            ' branch covers such a row before LoadLookups has stored a list.
            If ParentCollection Is Nothing AndAlso ExamSessionLK Is Nothing Then
                Return Nothing
            End If
            ' The cached row is reused while its ID still equals ExamSession. The list is scanned
            ' linearly only when the cache is empty or the key has changed. With no matching row,
            ' the cache is cleared and the result is Nothing.
            If m_ExamSession_ExamSessionLK Is Nothing OrElse m_ExamSession_ExamSessionLK.ID <> ExamSession Then
                ' Clearing before the scan means that a key missing from the list leaves the cache
                ' empty, rather than leaving it pointing at the row for the previous key.
                m_ExamSession_ExamSessionLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' The collection's list is scanned directly; it is the same list that
                    ' ExamSessionLK returns here. The first row with a matching ID wins, so later
                    ' rows with the same ID are never returned.
                    For Each m In ParentCollection.ExamSessionLK
                        If m.ID = ExamSession Then
                            m_ExamSession_ExamSessionLK = m
                            Exit For
                        End If
                    Next
                Else
                    For Each m In ExamSessionLK
                        If m.ID = ExamSession Then
                            m_ExamSession_ExamSessionLK = m
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_ExamSession_ExamSessionLK
        End Get
        Set(value As LKExamSessionViewModel)
            ' The setter stores the row in the cache first, then copies its ID into ExamSession
            ' when the two differ. That assignment runs the ExamSession setter with all its
            ' notifications and flags. Assigning Nothing only clears the cache and leaves
            ' ExamSession unchanged, so the next read rescans using the current key.
            m_ExamSession_ExamSessionLK = value
            If m_ExamSession_ExamSessionLK IsNot Nothing Then
                If ExamSession <> m_ExamSession_ExamSessionLK.ID Then
                    ExamSession = m_ExamSession_ExamSessionLK.ID
                    ' The ExamSession setter above has already raised the modified flags. This
                    ' line additionally flags the collection for an attached row, or the row
                    ' itself otherwise.
                    If Attached Then ParentCollection.Modified = True Else MyBase.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSession_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            ' Returns the matched session's DisplayName, or Nothing when ExamSession has no match
            ' in the lookup data. The designer gets a fixed placeholder text instead.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Read-only pass-through of a session column. This getter performs no length check.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSession_ExamSessionDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExamSessionDsc Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ExamSessionDsc
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ExamSessionDsc", customText) = False Then
                ' The user override is keyed by the prefixed name ExamSession_ExamSessionDsc,
                ' while GetTextString is asked for the bare column name ExamSessionDsc.
                customText = GetTextString("ExamSessionDsc", "Exam Session")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty description hides the field in View mode. With no matching
                            ' session the getter returns Nothing, and VB's = comparison treats
                            ' Nothing as equal to an empty string, so the field is hidden in that
                            ' case as well.
                            If ExamSession_ExamSessionDsc = "" Then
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

#Region "ExamSession.ExamSessionCode lookup & properties for LK View"
    ''' <summary>
    ''' Session code pass-through. Like the other ExamSession_ columns, it reads the cached lookup
    ''' row and gives Nothing when ExamSession is unmatched.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
    Public ReadOnly Property ExamSession_ExamSessionCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExamSessionCode Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ExamSessionCode
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ExamSessionCode", customText) = False Then
                customText = GetTextString("ExamSessionCode", "Exam Session Code")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_ExamSessionCode = "" Then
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

#End Region
    <VSEditor("tblExamSession", "ServiceType")>
    Public ReadOnly Property ExamSession_ServiceType() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Non-nullable Guid pass-through. An unmatched session yields the default Guid, and
            ' under UseCode the field is shown in both modes regardless of its value.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ServiceType
        End Get
    End Property


    Public ReadOnly Property ExamSession_ServiceType_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ServiceType", customText) = False Then
                customText = GetTextString("ServiceType", "Service Type")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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


#Region "ExamSession.StartDate lookup & properties for LK View"
    <VSEditor("tblExamSession", "StartDate")>
    Public ReadOnly Property ExamSession_StartDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' When no session row matches, Nothing converts to the default Date, which equals
            ' Date.MinValue. ExamSession_StartDate_Visible uses that value to hide the field in
            ' View mode.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.StartDate
        End Get
    End Property

    Public ReadOnly Property ExamSession_StartDate_Formatted() As String
        Get

            Dim customText As String = ""
            If UserGetFormattedValue("ExamSession_StartDate", customText) = False Then
                ' The date is formatted with the current UI culture as a two-digit day,
                ' abbreviated month name and two-digit year, separated by hyphens, with the month
                ' name in the culture's language. An unmatched session therefore shows
                ' Date.MinValue in this format unless a user formatter is supplied.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_StartDate)
            Else
                Return customText
            End If
        End Get
    End Property


    Public ReadOnly Property ExamSession_StartDate_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_StartDate", customText) = False Then
                customText = GetTextString("StartDate", "Start Date")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Date.MinValue is what the getter yields for an unmatched session, so
                            ' such rows hide the start date in View mode. A session whose start
                            ' date is really Date.MinValue is hidden the same way.
                            If ExamSession_StartDate = Date.MinValue Then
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

#End Region

#Region "ExamSession.EndDate lookup & properties for LK View"
    ''' <summary>
    ''' Follows the StartDate pattern for the session's end date, including the Date.MinValue check
    ''' in its Visible property and the culture-based formatting.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>
    Public ReadOnly Property ExamSession_EndDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.EndDate
        End Get
    End Property

    Public ReadOnly Property ExamSession_EndDate_Formatted() As String
        Get

            Dim customText As String = ""
            If UserGetFormattedValue("ExamSession_EndDate", customText) = False Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_EndDate)
            Else
                Return customText
            End If
        End Get
    End Property


    Public ReadOnly Property ExamSession_EndDate_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_EndDate", customText) = False Then
                customText = GetTextString("EndDate", "End Date")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_EndDate = Date.MinValue Then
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

#End Region
    ''' <summary>
    ''' Long text pass-through. Its Visible property hides the field in View mode when the text is
    ''' empty or when no session matches.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_FullDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FullDsc Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.FullDsc
        End Get
    End Property


    Public ReadOnly Property ExamSession_FullDsc_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_FullDsc", customText) = False Then
                customText = GetTextString("FullDsc", "Full")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_FullDsc = "" Then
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

    ''' <summary>
    ''' Audience text, handled exactly like FullDsc, including the View-mode empty check.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Audience() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Audience Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.Audience
        End Get
    End Property


    Public ReadOnly Property ExamSession_Audience_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_Audience", customText) = False Then
                customText = GetTextString("Audience", "Audience")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_Audience = "" Then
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

#Region "ExamSession.ActivitySection lookup & properties for LK View"
    <VSEditor("tblExamSession", "ActivitySection")>
    Public ReadOnly Property ExamSession_ActivitySection() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nullable Guid. Here Nothing stays a null value rather than becoming a default Guid,
            ' and null is returned both for an unmatched session and for a session with no
            ' activity section.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ActivitySection
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivitySection_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ActivitySection", customText) = False Then
                customText = GetTextString("ActivitySection", "Activity Section")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Because the property is Guid?, Is Nothing is a real null test. The
                            ' non-nullable Guid columns such as ServiceType have no such check and
                            ' are shown in both modes under UseCode.
                            If ExamSession_ActivitySection Is Nothing Then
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

#End Region
#Region "ExamSession.ActivityLevel lookup & properties for LK View"
    ''' <summary>
    ''' Activity level uses the same nullable handling as ActivitySection, so a missing level hides
    ''' the field in View mode.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public ReadOnly Property ExamSession_ActivityLevel() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivityLevel_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ActivityLevel", customText) = False Then
                customText = GetTextString("ActivityLevel", "Activity Level")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_ActivityLevel Is Nothing Then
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

#End Region
    ''' <summary>
    ''' Text pass-through for minimum requirements. It is hidden in View mode when empty or when the
    ''' session is unmatched.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_MinimumRequirements() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MinimumRequirements Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.MinimumRequirements
        End Get
    End Property


    Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_MinimumRequirements", customText) = False Then
                customText = GetTextString("MinimumRequirements", "Minimum Requirements")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_MinimumRequirements = "" Then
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

    ''' <summary>
    ''' Instructions text, read and hidden under the same rule as MinimumRequirements.
    ''' </summary>
    <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Instructions Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.Instructions
        End Get
    End Property


    Public ReadOnly Property ExamSession_Instructions_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_Instructions", customText) = False Then
                customText = GetTextString("Instructions", "Instructions")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_Instructions = "" Then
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

#Region "ExamSession.Cost lookup & properties for LK View"
    ''' <summary>
    ''' Session-level cost, separate from this row's own Cost column. Design mode returns 1, as Cost
    ''' does, which keeps the field visible in the designer.
    ''' </summary>
    <VSEditor("tblExamSession", "Cost")>
    Public ReadOnly Property ExamSession_Cost() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.Cost
        End Get
    End Property

    Public ReadOnly Property ExamSession_Cost_Formatted() As String
        Get

            Dim customText As String = ""
            If UserGetFormattedValue("ExamSession_Cost", customText) = False Then
                ' Uses the culture's currency format like Cost_Formatted, but the user formatter
                ' is consulted under the key ExamSession_Cost.
                Return String.Format("{0:c}", ExamSession_Cost)
            Else
                Return customText
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_Cost_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_Cost", customText) = False Then
                ' GetTextString is asked for the bare key Cost, the same key Cost_Label uses. Both
                ' labels therefore share one localised text, while their user overrides stay
                ' separate.
                customText = GetTextString("Cost", "Cost")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A zero session cost hides the field in View mode. This includes the
                            ' 0 that the getter returns for an unmatched session.
                            If ExamSession_Cost = 0 Then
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

#End Region
#Region "ExamSession.LedgerCode lookup & properties for LK View"
    ''' <summary>
    ''' Ledger code pass-through. As a non-nullable Guid it has no empty check and is shown in both
    ''' modes under UseCode.
    ''' </summary>
    <VSEditor("tblExamSession", "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.LedgerCode
        End Get
    End Property


    Public ReadOnly Property ExamSession_LedgerCode_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_LedgerCode", customText) = False Then
                customText = GetTextString("LedgerCode", "Ledger Code")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

#End Region
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' With L as the design-time status, ExamSession_ExamSessionStatus_Formatted reads
                ' Live in the designer.
                Return "L"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ExamSessionStatus
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted() As String
        Get
            Dim customText As String = ""
            If UserGetFormattedValue("ExamSession_ExamSessionStatus", customText) = False Then

                ' A user formatter wins; when there is none, a missing status returns an empty
                ' string at once. Otherwise the code is mapped L to Live, P to Pending, and any
                ' other value to an empty string. For example, status P with no user formatter
                ' returns Pending.
                If ExamSession_ExamSessionStatus Is Nothing Then
                    Return ""
                End If
                Select Case ExamSession_ExamSessionStatus
                    Case "L"
                        customText = "Live"
                    Case "P"
                        customText = "Pending"
                    Case Else
                        customText = ""
                End Select
            End If

            Return customText
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ExamSessionStatus", customText) = False Then
                customText = GetTextString("ExamSessionStatus", "Exam Session Status")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unmatched session yields Nothing here, which compares equal to an
                            ' empty string, so the status is hidden in View mode.
                            If ExamSession_ExamSessionStatus = "" Then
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

#Region "ExamSession.ExamBoard lookup & properties for LK View"
    ''' <summary>
    ''' Exam board key taken from the session row. Under UseCode it is shown in both modes.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ExamBoard
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamBoard_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ExamBoard", customText) = False Then
                customText = GetTextString("ExamBoard", "Exam Board")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

#End Region
#Region "ExamSession.VATCode lookup & properties for LK View"
    ''' <summary>
    ''' VAT code key taken from the session row. GetTextString receives VATCode both as the key and
    ''' as the default text.
    ''' </summary>
    <VSEditor("tblExamSession", "VATCode")>
    Public ReadOnly Property ExamSession_VATCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.VATCode
        End Get
    End Property


    Public ReadOnly Property ExamSession_VATCode_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_VATCode", customText) = False Then
                customText = GetTextString("VATCode", "VATCode")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

#End Region
#Region "ExamSession.AdditionalInformationForm lookup & properties for LK View"
    ''' <summary>
    ''' Nullable form key. Its Visible property hides it in View mode when the session has no form
    ''' or when no session matches.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_AdditionalInformationForm", customText) = False Then
                customText = GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_AdditionalInformationForm Is Nothing Then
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

#End Region
#Region "ExamSession.OpenDate lookup & properties for LK View"
    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.OpenDate
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Formatted() As String
        Get

            Dim customText As String = ""
            If UserGetFormattedValue("ExamSession_OpenDate", customText) = False Then
                ' Open date follows the StartDate pattern: culture-formatted text under the same
                ' pattern, Date.MinValue when unmatched, and that value hidden in View mode.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
            Else
                Return customText
            End If
        End Get
    End Property


    Public ReadOnly Property ExamSession_OpenDate_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_OpenDate", customText) = False Then
                customText = GetTextString("OpenDate", "Open Date")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_OpenDate = Date.MinValue Then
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

#End Region
#Region "ExamSession.CloseDate lookup & properties for LK View"
    ''' <summary>
    ''' Close date is handled exactly like the open date above, with its own override keys
    ''' ExamSession_CloseDate for formatting, label and visibility.
    ''' </summary>
    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.CloseDate
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Formatted() As String
        Get

            Dim customText As String = ""
            If UserGetFormattedValue("ExamSession_CloseDate", customText) = False Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
            Else
                Return customText
            End If
        End Get
    End Property


    Public ReadOnly Property ExamSession_CloseDate_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_CloseDate", customText) = False Then
                customText = GetTextString("CloseDate", "Close Date")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_CloseDate = Date.MinValue Then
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

#End Region
    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' Both design mode and an unmatched session give Nothing here, which is False for
                ' a Boolean. Under UseCode this flag is shown in both modes.
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestSubject
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestSubject_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestSubject", customText) = False Then
                customText = GetTextString("RequestSubject", "Request Subject")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' RequestGrade flag from the session row. It is False when no session matches and shown in
    ''' both modes under UseCode.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestGrade
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestGrade_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestGrade", customText) = False Then
                customText = GetTextString("RequestGrade", "Request Grade")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' RequestTimeSlot flag, read and shown the same way as the other Boolean session columns.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestTimeSlot
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestTimeSlot", customText) = False Then
                customText = GetTextString("RequestTimeSlot", "Request Time Slot")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' RequestUnavailableDates flag. It is False both for an unmatched session and at design time.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestUnavailableDates
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestUnavailableDates", customText) = False Then
                customText = GetTextString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' RequestTeacherPermission flag, taken from the cached session row with the same Boolean
    ''' defaults.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestTeacherPermission
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestTeacherPermission", customText) = False Then
                customText = GetTextString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' RequestPrerequisite flag. The related PrerequisiteQuestion text below is read independently,
    ''' with no check against this flag.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestPrerequisite
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestPrerequisite", customText) = False Then
                customText = GetTextString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' Prerequisite question text. It is hidden in View mode when empty or when no session matches.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PrerequisiteQuestion Value)"
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.PrerequisiteQuestion
        End Get
    End Property


    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_PrerequisiteQuestion", customText) = False Then
                customText = GetTextString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamSession_PrerequisiteQuestion = "" Then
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

    ''' <summary>
    ''' Boolean flag read like the other Request columns. Under UseCode it is shown in both modes.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.RequestPrerequisiteDate
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", customText) = False Then
                customText = GetTextString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' ImageExists flag from the session row. It is False when there is no match.
    ''' </summary>
    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.ImageExists
        End Get
    End Property


    Public ReadOnly Property ExamSession_ImageExists_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_ImageExists", customText) = False Then
                customText = GetTextString("ImageExists", "Image Exists")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

    ''' <summary>
    ''' The session's Archive flag. AvailableExamSessionLK filters the list on this same Archive
    ''' field of each lookup row.
    ''' </summary>
    <VSEditor("tblExamSession", "Archive")>
    Public ReadOnly Property ExamSession_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing Else Return ExamSession_ExamSessionLK.Archive
        End Get
    End Property


    Public ReadOnly Property ExamSession_Archive_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamSession_Archive", customText) = False Then
                customText = GetTextString("Archive", "Archive")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamSession_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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


    Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    ''' <summary>
    ''' Resolves the grade lookup row in the same way as ExamSession_ExamSessionLK. It returns the
    ''' parent record card's own lookup view model when that card is exactly an
    ''' ExamBoardGradeViewModel, and Nothing when the relevant list is missing. Otherwise it returns
    ''' the cached or freshly scanned row whose ID equals ExamBoardGrade.
    ''' </summary>
    Public Property ExamBoardGrade_ExamBoardGradeLK() As LKExamBoardGradeViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
                Return DirectCast(ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
            End If

            If ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
                Return Nothing
            End If

            If ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
                Return Nothing
            End If
            ' The cache is reused only while its ID still matches ExamBoardGrade. Otherwise it is
            ' cleared and the first matching row is taken, leaving Nothing when none matches.
            If m_ExamBoardGrade_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGrade_ExamBoardGradeLK.ID <> ExamBoardGrade Then
                m_ExamBoardGrade_ExamBoardGradeLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each m In ParentCollection.ExamBoardGradeLK
                        If m.ID = ExamBoardGrade Then
                            m_ExamBoardGrade_ExamBoardGradeLK = m
                            Exit For
                        End If
                    Next
                Else
                    For Each m In ExamBoardGradeLK
                        If m.ID = ExamBoardGrade Then
                            m_ExamBoardGrade_ExamBoardGradeLK = m
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_ExamBoardGrade_ExamBoardGradeLK
        End Get
        Set(value As LKExamBoardGradeViewModel)
            ' As in the session setter, the cache is set first and ExamBoardGrade is written only
            ' when the IDs differ, so reassigning the current grade changes nothing but the cache.
            m_ExamBoardGrade_ExamBoardGradeLK = value
            If m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing Then
                If ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID Then
                    ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID
                    If Attached Then ParentCollection.Modified = True Else MyBase.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ExamBoardGrade_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            ' Returns the matched grade's DisplayName, or Nothing when ExamBoardGrade has no match
            ' in the lookup data.
            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing Else Return ExamBoardGrade_ExamBoardGradeLK.DisplayName
        End Get
    End Property

    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExamBoardGradeDsc Value)"
            End If

            ' Grade description pass-through. The two reads of ExamBoardGrade_ExamBoardGradeLK
            ' here rely on its cache.
            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing Else Return ExamBoardGrade_ExamBoardGradeLK.ExamBoardGradeDsc
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", customText) = False Then
                ' The user override key is prefixed, while GetTextString is asked for
                ' ExamBoardGradeDsc with the default caption Exam Board Grade.
                customText = GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamBoardGrade_ExamBoardGradeDsc = "" Then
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

#End Region

#Region "ExamBoardGrade.ExamBoard lookup & properties for LK View"
    ''' <summary>
    ''' Exam board of the matched grade. As a non-nullable Guid, an unmatched grade yields the
    ''' default Guid.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGrade_ExamBoard() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing Else Return ExamBoardGrade_ExamBoardGradeLK.ExamBoard
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamBoardGrade_ExamBoard", customText) = False Then
                customText = GetTextString("ExamBoard", "Exam Board")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

#End Region
    ''' <summary>
    ''' Archive flag of the matched grade. AvailableExamBoardGradeLK uses the same flag to drop
    ''' archived grades.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "Archive")>
    Public ReadOnly Property ExamBoardGrade_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If

            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing Else Return ExamBoardGrade_ExamBoardGradeLK.Archive
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_Archive_Label As String
        Get
            Dim customText As String = ""
            If UserGetLabelDsc("ExamBoardGrade_Archive", customText) = False Then
                customText = GetTextString("Archive", "Archive")
            End If
            Return customText
        End Get
    End Property


    Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCode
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

#End Region
    Public Shared ReadOnly Property ExamSessionGradeViewModel_DesignMode As ExamSessionGradeViewModel
        Get
            ' Designer factory. It builds a row attached to a brand-new collection, which puts the
            ' row in that collection's vmList, and gives it an empty ExamSessionGradeModel so the
            ' typed ItemModel cast succeeds.
            Dim vm As New ExamSessionGradeViewModel(New ExamSessionGradeViewModelCollection, True)
            Dim model As New ExamSessionGradeModel
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property


    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stores the key in the base ID, which the parameterless overload then passes to the
        ' proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function


    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When the base reports that no update is needed, an empty ServerReplyContext is returned
        ' without contacting the proxy, and the current model is kept.
        If UpdateRequired() = False Then Return New ServerReplyContext

        Dim myProxy As ExamSessionGradeProxy
        Dim ReplyContext As ServerModelReplyContext(Of ExamSessionGradeModel)

        ' Only a row without a collection loads its own lookups; rows in a collection read the
        ' collection's lists. LoadLookups returns at once after its first call, so repeated
        ' GetItem calls do not fetch the lookups again.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        ' BeforeGetItem runs before the fetch. AfterGetItem runs only after the model and linked
        ' tables are in place, and only on a successful fetch that returned a row.
        BeforeGetItem()

        myProxy = New ExamSessionGradeProxy
        ReplyContext = Await myProxy.GetExamSessionGradeAsync(ID, False)
        If ReplyContext.Success Then
            ' A successful call that returns no model is turned into a failure, with a not-found
            ' error naming the ID. ItemModel keeps its previous value.
            If ReplyContext.Model Is Nothing Then
                'No rows were returned
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New ErrorContext(String.Format("ExamSessionGrade with ID {0} not found", ID), "", "")
                Return ReplyContext.ToServerReplyContext()
            End If

            'Update the model
            ItemModel = ReplyContext.Model

            'Build the linked data
            LoadLinkedTables()

            'allow the post update code to run
            AfterGetItem()

            ' An empty property name is the INotifyPropertyChanged convention for all properties
            ' changed, so every binding refreshes after the model swap.
            MyBase.RaisePropertyChanged("")

            'Mark the list item as loaded
            ' modified -  do not trigger an update
            MyBase.Modified = False

        End If
        ' When the proxy call fails, its reply is passed back unchanged, and ItemModel, the hooks
        ' and the Modified flag are left untouched.
        Return ReplyContext.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Runs the save steps in order: OKToSave, BeforeUpdateUserCode, the proxy update,
    ''' AfterUpdateUserCode, clearing Modified and syncing the lookup table. A failure at any step
    ''' returns at once, so Modified stays set and no later step runs.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' perform code to check whether OK to save
        Dim ReplyContext = OKToSave()
        If ReplyContext.Success = False Then Return ReplyContext
        Dim myProxy As ExamSessionGradeProxy

        'Perform any update before code
        ReplyContext = Await BeforeUpdateUserCode()
        If ReplyContext.Success = False Then Return ReplyContext


        ' update the database
        myProxy = New ExamSessionGradeProxy()

        'Update the row
        ReplyContext = Await myProxy.UpdateExamSessionGradeAsync(ItemModel, False)
        ' The proxy update receives ItemModel as a whole. If it fails, the After hook and the sync
        ' table update are skipped.
        If ReplyContext.Success = False Then Return ReplyContext

        'Allow the saves to be coded
        ReplyContext = Await AfterUpdateUserCode()
        If ReplyContext.Success = False Then Return ReplyContext

        'set the modified flag for the row
        MyBase.Modified = False

        'update the sync table 
        Await UpdateLKData(myProxy)

        ' The returned context comes from AfterUpdateUserCode. UpdateLKData completes before this
        ' line, but its outcome is not part of the reply.
        Return ReplyContext

    End Function
    ''' <summary>
    ''' Mirrors this row into the sync table. The branches are exclusive: a model reporting
    ''' WasAddedOrModified is upserted and the delete branch is not reached, and a model with
    ''' neither flag causes no call.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(ExamSessionGradeProxy As DataProxy.ExamSessionGradeProxy) As Task


        If ItemModel.WasAddedOrModified Then
            'If the Lookup has been Added or Modified, then add or update it to SyncLK table
            Dim ItemModelSync As New syncExamSessionGradeModel
            ' Values are read through the view-model properties; with ItemModel loaded these
            ' return the model's values. The ExamSessionGrade key becomes the sync row's key.
            ItemModelSync.ExamSessionGrade = Me.ExamSessionGrade
            ItemModelSync.ExamSession = Me.ExamSession
            ItemModelSync.ExamBoardGrade = Me.ExamBoardGrade
            ItemModelSync.Cost = Me.Cost
            ItemModelSync.OfferAccompanist = Me.OfferAccompanist
            ItemModelSync.AccompanistCost = Me.AccompanistCost
            ' The proxy receives the same instance that Save used for the main update, so both
            ' calls go through one proxy object.
            Await ExamSessionGradeProxy.UpdateExamSessionGradeToSyncAsync(True, ItemModelSync, False)

        ElseIf ItemModel.WasDeleted Then

            ' the view model has been marked as deleted
            Await ExamSessionGradeProxy.DeleteExamSessionGradeToSyncAsync(True, ExamSessionGrade, False)

        End If


    End Function


    ''' <summary>
    ''' Loads the session and grade lookup lists at most once per instance and returns True on every
    ''' path, including failed fetches.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If MyBase.LookupsLoaded Then Return True
        ' The flag is set before the first await, so a second call arriving while the first is
        ' still fetching returns True at once, before the lists exist.
        MyBase.LookupsLoaded = True


        ' in case the colleciton has been loaded again then reload the lookups
        Dim proxyExamSession As New Tortenix.DataProxy.ExamSessionProxy
        Dim ReplyContextExamSession As ServerLKModelListReplyContext(Of LKExamSessionModel)
        ' ConfigureAwait(False) lets everything after this await continue on a thread-pool thread
        ' rather than the caller's context. This includes the list assignments and the
        ' RaisePropertyChanged calls below.
        ReplyContextExamSession = Await proxyExamSession.ExamSessionLookupAsync("", False).ConfigureAwait(False)
        Dim listLK As New List(Of LKExamSessionViewModel)
        ' Each lookup model is wrapped in its own LKExamSessionViewModel. A failed fetch stores an
        ' empty list instead of Nothing, so ExamSession_ExamSessionLK goes on to scan it and finds
        ' no match.
        If ReplyContextExamSession.Success Then
            For Each item In ReplyContextExamSession.ModelList
                Dim newVM As New LKExamSessionViewModel
                newVM.LKExamSessionModel = item
                listLK.Add(newVM)
            Next

            ' Assigned through the property, so the list goes into the private field. For a row
            ' with a parent collection, the getters keep reading the collection's list instead.
            Me.ExamSessionLK = listLK
        Else
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If
        ' The available list and the display name are announced after the list is stored, so bound
        ' pickers and labels refresh against the new data.
        RaisePropertyChanged("AvailableExamSessionLK")

        RaisePropertyChanged("ExamSession_DisplayName")


        RaisePropertyChanged("ExamSession_DisplayName")

        ' in case the colleciton has been loaded again then reload the lookups
        Dim proxyExamBoardGrade As New Tortenix.DataProxy.ExamBoardGradeProxy
        Dim ReplyContextExamBoardGrade As ServerLKModelListReplyContext(Of LKExamBoardGradeModel)
        ' The grade lookup is loaded exactly like the session one, and a failed fetch likewise
        ' stores an empty list.
        ReplyContextExamBoardGrade = Await proxyExamBoardGrade.ExamBoardGradeLookupAsync("", False).ConfigureAwait(False)
        Dim listLK2 As New List(Of LKExamBoardGradeViewModel)
        If ReplyContextExamBoardGrade.Success Then
            For Each item In ReplyContextExamBoardGrade.ModelList
                Dim newVM As New LKExamBoardGradeViewModel
                newVM.LKExamBoardGradeModel = item
                listLK2.Add(newVM)
            Next

            Me.ExamBoardGradeLK = listLK2
        Else
            Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        ' Bindings for the available grades and the grade display name are refreshed once the
        ' grade list is in place.
        RaisePropertyChanged("AvailableExamBoardGradeLK")

        RaisePropertyChanged("ExamBoardGrade_DisplayName")


        RaisePropertyChanged("ExamBoardGrade_DisplayName")

        ' True is returned even when one or both fetches failed, so the result does not report
        ' lookup errors.
        Return True
    End Function


End Class
