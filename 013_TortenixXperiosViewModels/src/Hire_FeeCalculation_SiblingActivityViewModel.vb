Option Explicit On
Option Strict On
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


'Generated View Model Code

''' <summary>
'''     Collection View Model for Hire FeeCalculation SiblingActivitys.
''' </summary>
Public Class Hire_FeeCalculation_SiblingActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_FeeCalculation_SiblingActivityViewModel)


    ''' <summary>
    '''     Default constructor for a new View Model Collection.
    ''' </summary>
    Public Sub New()
        ' The default collection is marked as not a dependency view model before
        ' InitialiseViewModel runs.
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    '''     Constructor to set the parent view model.  Used with collections.
    ''' </summary>
    ''' <param name="RootViewModel">The Root View Model.</param>
    ''' <param name="ParentViewModel">The Parent View Model.</param>
    Public Sub New(ByVal RootViewModel as IUpdateableViewModel,ByVal ParentViewModel As IUpdateableViewModel)
        ' Root and parent are assigned before InitialiseViewModel, so both are already in place
        ' when it runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub


    ''' <summary>
    '''     Used to load the List from a list of Hire FeeCalculation SiblingActivityModels.
    ''' </summary>
    ''' <param name="ModelList">The list of Hire FeeCalculation SiblingActivityModels to load.</param>
    Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of Hire_FeeCalculation_SiblingActivityModel)) As Task
        ' Clearing first makes a reload replace the list rather than add to it. An empty ModelList
        ' leaves an empty list.
        VmList.Clear()
        For Each ModelRecord As Hire_FeeCalculation_SiblingActivityModel In ModelList
            ' With Attach set to True, the constructor adds the item to VmList itself, so the loop
            ' never adds it. Each data load is awaited in turn, so VmList keeps the order of
            ' ModelList.
            Await New Hire_FeeCalculation_SiblingActivityViewModel(Me, True) With {.ItemModel = ModelRecord}.InitialiseDataloadAsync()
        Next
        ' The change notice is raised once, after every item is in the list. The first record is
        ' then made current.
        RaisePropertyChanged("VmList")
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function


End Class

''' <summary>
'''     ListBase View Model for Hire_FeeCalculation_SiblingActivityViewModel.
''' </summary>
Public Class Hire_FeeCalculation_SiblingActivityViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    '''     Constructor for Hire FeeCalculation SiblingActivityViewModel.
    ''' </summary>
    ''' <param name="ParentCollection">Parent Collection View Model.</param>
    ''' <param name="Attach">Set to true to add the view model onto the Parent collection.</param>
    Public Sub New(ByVal ParentCollection As Hire_FeeCalculation_SiblingActivityViewModelCollection, ByVal Attach As Boolean)
        ' In design mode no parent is stored and nothing is attached, so ParentCollection is
        ' Nothing there.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' ParentListCollection must be set on the line above first, because ParentCollection
            ' reads it.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "Hire_FeeCalculation_SiblingActivitys"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    '''     The Collection View Model Parent.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Hire_FeeCalculation_SiblingActivityViewModelCollection
        Get
            ' Typed view of the parent stored in the base. The cast throws if the base holds a
            ' collection of another type.
            Return CType(ParentListCollection, Hire_FeeCalculation_SiblingActivityViewModelCollection)
        End Get
    End Property

    ''' <summary>
    '''     Holds the Model record for this Hire Fee Calculation Sibling Activity View Model.
    ''' </summary>
    Public Property ItemModel As Hire_FeeCalculation_SiblingActivityModel
        Get
            ' The model itself lives in ItemModelBase. This getter only casts it, so a model of
            ' another type makes it throw.
            Return CType(ItemModelBase, Hire_FeeCalculation_SiblingActivityModel)
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    '''     Property to hold value of 'Academic Year'
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            ' Design mode returns a non-zero sample value, so the field has a value and stays
            ' visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYearNo
            ' Nothing converts to 0 for an Integer, so a missing model reads as 0.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            ' Without a model the new value is dropped. Listeners are notified only when
            ' ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing Then If ChangePropertyValue(ItemModel.AcademicYearNo, 
                                                                   value, 
                                                                   "AcademicYearNo") Then RaisePropertyChanged("AcademicYearNo")
        End Set
    End Property

    ''' <summary>
    '''     Property returns the visible state of AcademicYearNo
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' A user override of Hide or Show always wins. With no override the field shows,
            ' except in SmartSearch, where an empty value hides it. Any other result hides it.
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixEnums.ViewModeEnum.SmartSearch Then
                        ' An Integer field counts 0 as empty, so a year number of 0 is hidden in
                        ' SmartSearch.
                        If AcademicYearNo = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''     Property returns the label to be displayed.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            '/ Set textblock for Academic Year.
            Dim Dsc As String = ""

            '/ Check for user defined label first
            If UserGetLabelDsc("AcademicYearNo", Dsc) = False Then
                ' This line is reached only when no user label is defined. The language lookup
                ' takes the key and the default text to fall back on.
                Return XperiosLanguage.GetLanguageString("AcademicYearNo",
                                                         "Academic Year No")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property returns the tooltip to be displayed.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            '/ Set textblock for Academic Year.
            Dim Dsc As String = UserDefinedToolTip("AcademicYearNo")
            ' VB treats Nothing as equal to "", so a missing user tooltip also falls back to the
            ' language string.
            If Dsc = "" Then _
                Return XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip",
                                                         "Enter Academic Year No")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property to hold value of 'Debtor'
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            ' Design mode returns a fixed non-null sample, so the field stays visible in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then Return ItemModel.Debtor
                Return Nothing
            End If
            ' No model and no value both read as Nothing, and Nothing hides the field in
            ' SmartSearch.
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then If ChangePropertyValue(ItemModel.Debtor, 
                                                                   value, 
                                                                   "Debtor") Then RaisePropertyChanged("Debtor")
        End Set
    End Property

    ''' <summary>
    '''     Property returns the visible state of Debtor
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' This follows the same rule as AcademicYearNo_Visible, except that Nothing is the
            ' empty value here.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixEnums.ViewModeEnum.SmartSearch Then
                        If Me.Debtor Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''     Property returns the label to be displayed.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            '/ Set textblock for Debtor.
            Dim Dsc As String = ""

            '/ Check for user defined label first
            If UserGetLabelDsc("Debtor", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Debtor",
                                                         "Debtor")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property returns the tooltip to be displayed.
    ''' </summary>
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            '/ Set textblock for Debtor.
            Dim Dsc As String = UserDefinedToolTip("Debtor")
            If Dsc = "" Then _
                Return XperiosLanguage.GetLanguageString("Debtor_ToolTip",
                                                         "Enter Debtor")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property to hold value of 'PupilID'
    ''' </summary>
    <VSEditor("", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue Then Return ItemModel.PupilID
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then If ChangePropertyValue(ItemModel.PupilID, 
                                                                   value, 
                                                                   "PupilID") Then RaisePropertyChanged("PupilID")
        End Set
    End Property

    ''' <summary>
    '''     Property returns the visible state of PupilID
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixEnums.ViewModeEnum.SmartSearch Then
                        If Me.PupilID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''     Property returns the label to be displayed.
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String
        Get
            '/ Set textblock for PupilID.
            Dim Dsc As String = ""

            '/ Check for user defined label first
            If UserGetLabelDsc("PupilID", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID",
                                                         "Pupil ID")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property returns the tooltip to be displayed.
    ''' </summary>
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            '/ Set textblock for PupilID.
            Dim Dsc As String = UserDefinedToolTip("PupilID")
            If Dsc = "" Then _
                Return XperiosLanguage.GetLanguageString("PupilID_ToolTip",
                                                         "Enter Pupil ID")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property to hold value of 'SiblingActivity'
    ''' </summary>
    <VSEditor("", "SiblingActivity")>
    Public Property SiblingActivity As Long
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.SiblingActivity
            ' Nothing converts to 0 for a Long, so a missing model reads as 0, and SmartSearch
            ' hides that value.
            Return Nothing
        End Get
        Set(ByVal value As Long)
            If ItemModel IsNot Nothing Then If ChangePropertyValue(ItemModel.SiblingActivity, 
                                                                   value, 
                                                                   "SiblingActivity") Then RaisePropertyChanged("SiblingActivity")
        End Set
    End Property

    ''' <summary>
    '''     Property returns the visible state of SiblingActivity
    ''' </summary>
    Public ReadOnly Property SiblingActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixEnums.ViewModeEnum.SmartSearch Then
                        If SiblingActivity = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''     Property returns the label to be displayed.
    ''' </summary>
    Public ReadOnly Property SiblingActivity_Label As String
        Get
            '/ Set textblock for SiblingActivity.
            Dim Dsc As String = ""

            '/ Check for user defined label first
            If UserGetLabelDsc("SiblingActivity", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("SiblingActivity",
                                                         "Sibling Activity")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property returns the tooltip to be displayed.
    ''' </summary>
    Public ReadOnly Property SiblingActivity_ToolTip As String
        Get
            '/ Set textblock for SiblingActivity.
            Dim Dsc As String = UserDefinedToolTip("SiblingActivity")
            If Dsc = "" Then _
                Return XperiosLanguage.GetLanguageString("SiblingActivity_ToolTip",
                                                         "Enter Sibling Activity")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Read only member to provide a formatted version of 'StartDate'.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            ' The result stays "" when there is neither a user format nor a date.
            Dim Text As String = ""
            ' A user-defined format always wins. Otherwise the date shows as day, abbreviated
            ' month and two-digit year in the current UI culture. For example, the design sample
            ' of 1 January 2000 shows as 01-Jan-00 in an English culture.
            If UserGetFormattedValue("StartDate", Text) = False Then
                If StartDate.HasValue Then Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return Text
        End Get
    End Property

    ''' <summary>
    '''     Property to hold value of 'StartDate'
    ''' </summary>
    <VSEditor("", "StartDate")>
    Public Property StartDate As Date?
        Get
            ' CDate parses this text by the rules of the current culture.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then Return ItemModel.StartDate
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted is derived from StartDate, so anything bound to it needs
                    ' a notice whenever StartDate changes.
                    RaisePropertyChanged("StartDate_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    '''     Property returns the visible state of StartDate
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixEnums.ViewModeEnum.SmartSearch Then
                        If Me.StartDate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''     Property returns the label to be displayed.
    ''' </summary>
    Public ReadOnly Property StartDate_Label As String
        Get
            '/ Set textblock for StartDate.
            Dim Dsc As String = ""

            '/ Check for user defined label first
            If UserGetLabelDsc("StartDate", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("StartDate",
                                                         "Start Date")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    '''     Property returns the tooltip to be displayed.
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            '/ Set textblock for StartDate.
            Dim Dsc As String = UserDefinedToolTip("StartDate")
            If Dsc = "" Then _
                Return XperiosLanguage.GetLanguageString("StartDate_ToolTip",
                                                         "Enter Start Date")
            Return Dsc
        End Get
    End Property


End Class
