' Sets up the view model behind a study record card. InitialiseViewModel creates the
' FinanceManager and the StudyMemberViewModelCollection, and later steps depend on both:
' SetDefaults resets the collection's Modified flag, ViewModeChanged passes the view mode on to
' it, and DefineMenuToolBar merges in the toolbar items that each helper defines. A new study is
' given status "L" and the first service type in the Study category, and it cannot be created
' unless such a type exists. Before a save, the name, the service type category and the date order
' are checked. Other overrides decide which tabs and fields are visible and restrict service type
' lookups to the Study category.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.DataProxy

Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of StudyModel)

#Region "Search Support"

    ''' <summary>
    ''' Must run before SetDefaults and DefineMenuToolBar, because both use
    ''' StudyMemberViewModelCollection without checking for Nothing.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        FinanceManager = New FinanceManager(Me, ParentContainerViewModel)
        ' The collection receives this view model twice, along with the parent container and True.
        ' The grid flags hide the activity description and show the finance, pupil detail, pupil
        ' and debtor columns.
        StudyMemberViewModelCollection = New StudyMemberViewModelCollection(Me, ParentContainerViewModel, Me, True) With {
            .ShowActivityDscInGrid = False,
            .ShowFinanceInGrid = True,
            .ShowPupilDetailsInGrid = True,
            .ShowPupil = True,
            .ShowDebtor = True,
            .AllowWithdrawalAction = Function()
                                         ' Withdrawal is allowed only if the filtered list has at
                                         ' least one member with status "F" and every member whose
                                         ' status is not "P" has status "E", "O", "A" or "F". For
                                         ' example, statuses F, P and E give True; F and X give
                                         ' False; P and E give False because there is no F.
                                         Dim allowed As Boolean = True
                                         ' An empty filtered list has no "F" member, so withdrawal
                                         ' is refused, and the status loop below never runs.
                                         If StudyMemberViewModelCollection.vmFilteredList.Cast(Of StudyMemberViewModel).Where(Function(x) x.Status = "F").Count = 0 Then allowed = False
                                         If allowed Then
                                             ' Members with status "P" are filtered out here, so
                                             ' they can never block a withdrawal.
                                             For Each member As StudyMemberViewModel In StudyMemberViewModelCollection.vmFilteredList.Cast(Of StudyMemberViewModel) _
                                                                         .Where(Function(x) x.Status <> "P")
                                                 Select Case member.Status
                                                     ' These four statuses are acceptable, so the loop
                                                     ' moves on to the next member.
                                                     Case "E", "O", "A", "F"
                                                     Case Else
                                                         ' The first member with any other status decides the
                                                         ' result, and Exit For skips checking the rest.
                                                         allowed = False
                                                         Exit For
                                                 End Select
                                             Next
                                         End If
                                         Return allowed
                                     End Function
        }
    End Sub

    ''' <summary>
    ''' Returns False, after showing an error, when no Study-category service type is available.
    ''' Otherwise it returns True after filling in the status and the service type.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        StudyStatus = "L"
        ' Counts every matching service type to test for existence. The same filter then runs
        ' again below to pick one.
        If AvailableServiceTypeLK.Where(Function(x As LKServiceTypeViewModel) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Study).Count = 0 Then
            DisplayErrorMessage("Add New Study", "Before adding new Studies you must first create at least one Service Type with an Study Category")
            Return False
        Else
            ' FirstOrDefault cannot give Nothing here because the count above was greater than
            ' zero. The first Study-category type, in list order, becomes the default.
            ServiceType = AvailableServiceTypeLK.Where(Function(x As LKServiceTypeViewModel) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Study).FirstOrDefault.ID
            ' The reset of Modified runs on the thread pool and is not awaited. SetDefaults
            ' therefore returns True without waiting for the flag to clear.
            Task.Run(Async Function()
                         StudyMemberViewModelCollection.Modified = False
                     End Function)
            Return True
        End If

    End Function

    ''' <summary>
    ''' All three checks always run, and each failure calls SetError on the same ServerReplyContext.
    ''' How several errors combine depends on SetError.
    ''' </summary>
    Protected Overrides Function OKToSave() As ServerReplyContext
        Dim Result As New ServerReplyContext
        ' With VB's = on strings, a Nothing name compares equal to "", so a name that was never
        ' set fails this check too.
        If StudyDsc = "" Then Result.SetError("Save Study", "Please assign the Study a name")
        If Me.ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.Study Then Result.SetError("Save Study", "Please select a Service Type with an Study Category Type")
        ' Only an end date strictly before the start date fails. A study whose start and end fall
        ' on the same day passes.
        If EndDate < StartDate Then Result.SetError("Save Study", "Please ensure the Study date range is correct")
        Return Result
    End Function

    ''' <summary>
    ''' The body is empty, so fetching an item does nothing extra in this class.
    ''' </summary>
    Public Overrides Sub AfterGetItem()
    End Sub

    ''' <summary>
    ''' The Nothing check guards calls made before InitialiseViewModel has created the collection.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If StudyMemberViewModelCollection IsNot Nothing Then StudyMemberViewModelCollection.ViewMode = Me.ViewMode
    End Sub

    ''' <summary>
    ''' Every study card uses a fixed form width of 1200.
    ''' </summary>
    Public Overrides Function UserGetFormWidth() As Integer
        Return 1200
    End Function

    ''' <summary>
    ''' The parameter is an Object and is compared against string tab names. The "Members" and
    ''' "Statistics" tabs show only in View mode and are hidden in every other mode. Any other tab
    ''' is always shown.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        Select Case parameter
            Case "Members", "Statistics"
                If Me.ViewMode = ViewModeEnum.View Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Only passes the call to the base class, so property changes here behave exactly as they do
    ''' in RecordCardBaseViewModel.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    ''' <summary>
    ''' "ActivityCancelReason" shows only when StudyStatus is "C". Every other property name falls
    ''' through to visible.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "ActivityCancelReason"
                If StudyStatus = "C" Then
                    Return CheckVisibilityEnum.cveVisible
                Else
                    Return CheckVisibilityEnum.cveHidden
                End If
        End Select
        Return CheckVisibilityEnum.cveVisible
    End Function

    ''' <summary>
    ''' Only LKServiceTypeViewModel requests are answered, and only once ServiceTypeLK is loaded.
    ''' Any other type, or an unloaded list, returns Nothing, so callers must handle Nothing. The
    ''' Where is deferred, so it reflects ServiceTypeLK at the moment it is enumerated.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        ' GetType comparison matches the exact type only, so a derived lookup type also gets
        ' Nothing.
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) AndAlso ServiceTypeLK IsNot Nothing Then
            ' Unlike SetDefaults, which reads AvailableServiceTypeLK, this filter runs on
            ' ServiceTypeLK.
            Return ServiceTypeLK.Where(Function(LK) LK.ServiceTypeCategory = ServiceTypeCategoryEnum.Study)
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "Menu Support"

    ''' <summary>
    ''' The value returned by MyBase.DefineMenuToolBar is ignored. Items accumulate in the
    ''' ToolBarItems property, which is returned at the end. The order is: separator, add and remove
    ''' item, separator, summary, transfer and progress, separator, restore, revoke and publish,
    ''' then the member tools, the finance tools and the communication tools.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ' Separators carry only a key and an item type. No tooltip, path or visibility action is
        ' set on them.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.tbiSeparator})

        ' The tooltip comes from Language.GetLanguageString, with the English text as the
        ' fallback. The visibility lambda passes the same key to ShowToolBarTool, so the key must
        ' match what ShowToolBarTool expects.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddStudyItem",
                                               .ToolBarToolTip = Language.GetLanguageString("AddStudyItem", "Add Study Item"),
                                               .ButtonPath = "M1.5599976,19.225006L13.84201,19.225006 13.787018,19.369003C13.364014,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.364014,25.608002 13.787018,26.761002L13.84201,26.904999 1.5599976,26.904999C0.69900513,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69900513,19.225006,1.5599976,19.225006z M22.575012,17.796997L22.575012,21.979004 18.393005,21.979004 18.393005,24.630005 22.575012,24.630005 22.575012,28.811996 25.226013,28.811996 25.226013,24.630005 29.40802,24.630005 29.40802,21.979004 25.226013,21.979004 25.226013,17.796997z M23.894012,14.957993C28.371002,14.957993 32,18.585999 32,23.065002 32,27.539001 28.371002,31.169998 23.894012,31.169998 19.416992,31.169998 15.787994,27.539001 15.787994,23.065002 15.787994,18.585999 19.416992,14.957993 23.894012,14.957993z M1.5599976,9.5269928L23.382019,9.5269928C24.243011,9.5269928,24.94101,10.225006,24.94101,11.085007L24.94101,12.354004 24.720001,12.335007C24.446991,12.313995 24.171997,12.302994 23.894012,12.302994 20.186005,12.302994 16.908997,14.188995 14.973999,17.052002L14.876007,17.203995 1.5599976,17.203995C0.69900513,17.203995,0,16.505997,0,15.645004L0,11.085007C0,10.225006,0.69900513,9.5269928,1.5599976,9.5269928z M4.5920105,2.0679932C3.6170044,2.0679932 2.821991,2.8619995 2.821991,3.8379974 2.821991,4.8159943 3.6170044,5.6080017 4.5920105,5.6080017 5.5679932,5.6080017 6.3619995,4.8159943 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.5920105,2.0679932z M1.5599976,0L23.382019,0C24.243011,0,24.94101,0.69799805,24.94101,1.5579987L24.94101,6.1199951C24.94101,6.9819946,24.243011,7.6779938,23.382019,7.6779938L1.5599976,7.6779938C0.69900513,7.6779938,0,6.9819946,0,6.1199951L0,1.5579987C0,0.69799805,0.69900513,0,1.5599976,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AddStudyItem")})

        ' Follows the same pattern as the add button, with its own key used for the tooltip lookup
        ' and the visibility check.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveStudyItem",
                                               .ToolBarToolTip = Language.GetLanguageString("RemoveStudyItem", "Remove Study Item"),
                                               .ButtonPath = "M1.5599976,19.225006L13.84198,19.225006 13.786987,19.367996C13.363953,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.363953,25.608002 13.786987,26.761002L13.84198,26.904999 1.5599976,26.904999C0.69897461,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69897461,19.225006,1.5599976,19.225006z M20.942993,18.473007L19.06897,20.348007 22.026001,23.304993 19.06897,26.261993 20.942993,28.136002 23.901001,25.179001 26.857971,28.136002 28.731995,26.261993 25.774963,23.304993 28.731995,20.348007 26.857971,18.473007 23.901001,21.429993z M23.893982,14.957993C28.370972,14.957993 32,18.585999 32,23.065002 32,27.539001 28.370972,31.169998 23.893982,31.169998 19.416992,31.169998 15.787964,27.539001 15.787964,23.065002 15.787964,18.585999 19.416992,14.957993 23.893982,14.957993z M1.5599976,9.5269928L23.381958,9.5269928C24.242981,9.5269928,24.940979,10.225006,24.940979,11.085007L24.940979,12.354004 24.720947,12.334C24.447998,12.313004 24.171997,12.302994 23.893982,12.302994 20.185974,12.302994 16.908997,14.188995 14.973999,17.052002L14.875977,17.205002 1.5599976,17.205002C0.69897461,17.205002,0,16.507004,0,15.645004L0,11.085007C0,10.225006,0.69897461,9.5269928,1.5599976,9.5269928z M4.59198,2.0679932C3.6170044,2.0679932 2.8219604,2.8619995 2.8219604,3.8379974 2.8219604,4.8150024 3.6170044,5.6069946 4.59198,5.6069946 5.5679932,5.6069946 6.3619995,4.8150024 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.59198,2.0679932z M1.5599976,0L23.381958,0C24.242981,0,24.940979,0.69799805,24.940979,1.5579987L24.940979,6.1199951C24.940979,6.9810028,24.242981,7.6779938,23.381958,7.6779938L1.5599976,7.6779938C0.69897461,7.6779938,0,6.9810028,0,6.1199951L0,1.5579987C0,0.69799805,0.69897461,0,1.5599976,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RemoveStudyItem")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.tbiSeparator})

        ' The language key "ViewSummary" differs from the toolbar key "Summary". Only the toolbar
        ' key is passed to ShowToolBarTool.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Summary",
                                               .ToolBarToolTip = Language.GetLanguageString("ViewSummary", "View Study Summaries"),
                                               .ButtonPath = "M17.944154,15.35199C16.648181,15.35199 15.452124,15.849991 14.554166,16.946991 13.059155,18.841003 13.258132,21.53299 15.15317,23.028 17.047171,24.522995 19.738179,24.32399 21.234227,22.429993 22.729237,20.535995 22.529223,17.843994 20.635222,16.348999 19.838216,15.651001 18.841197,15.35199 17.944154,15.35199z M17.944154,13.358002C19.339188,13.358002 20.735198,13.856995 21.931193,14.853989 24.02521,16.547989 24.723216,19.339996 23.825257,21.731995 24.02521,21.832001 24.124209,21.931 24.224248,22.030991L29.209285,26.218002C30.006289,26.916 30.106326,28.112 29.408322,28.910004 28.710317,29.707001 27.51426,29.806992 26.716277,29.209L21.732217,25.022003C21.632241,24.921997 21.632241,24.921997 21.53324,24.821991 19.240188,26.516998 16.050153,26.516998 13.75716,24.623001 11.065116,22.429993 10.666125,18.442001 12.959118,15.750992 14.255151,14.155991 16.149152,13.358002 17.944154,13.358002z M14.754119,9.071991L20.037192,9.071991C20.436183,9.071991 20.735198,9.3710022 20.735198,9.7689972 20.735198,10.167999 20.436183,10.466995 20.037192,10.466995L14.754119,10.466995C14.355128,10.466995 14.056113,10.167999 14.056113,9.7689972 14.056113,9.3710022 14.355128,9.071991 14.754119,9.071991z M15.053133,5.6819916L20.336207,5.6819916C20.735198,5.6819916 21.034213,5.9810028 21.034213,6.3799896 21.034213,6.7789917 20.735198,7.0780029 20.336207,7.0780029L15.053133,7.0780029C14.654142,7.0780029 14.355128,6.7789917 14.355128,6.3799896 14.355128,5.9810028 14.654142,5.6819916 15.053133,5.6819916z M9.8691195,0L21.234227,0C23.526242,0,25.420243,1.7939911,25.520282,4.0869904L25.520282,4.1869965 25.520282,4.5859985 25.520282,14.056C24.623238,15.052994,23.825257,14.554993,23.427243,14.056L23.427243,4.0869904C23.327205,2.9909973,22.430222,2.0930023,21.333226,2.0930023L10.666125,2.0930023 10.666125,8.2740021C10.666125,9.5699921,9.5701054,10.666992,8.2740716,10.666992L2.0930389,10.666992 2.0930389,27.712997C2.0930392,28.910004,3.0899977,29.806992,4.1870545,29.806992L21.234227,29.806992C21.832194,29.806992 22.330247,29.606995 22.729237,29.209 24.02521,29.307999 24.124209,30.304993 24.124209,30.804001 23.327205,31.501999 22.330247,32 21.234227,32L4.286055,32C1.8940015,31.899994,1.1348311E-07,30.005997,0,27.613998L0,9.8690033 0,9.7689972C0.099976724,9.5699921 0.099976724,9.4700012 0.099976538,9.4700012 0.099976724,9.3710022 0.19897676,9.3710022 0.198977,9.2709961 0.2990144,9.17099 0.2990144,9.17099 0.29901457,9.071991 0.39899102,9.071991 0.49799106,8.9720001 0.49799109,8.9720001L8.9720773,0.4980011 9.0721148,0.39900208 9.1711148,0.29899597C9.2710913,0.19898987 9.2710913,0.19898987 9.3710679,0.19898987 9.769082,0 9.769082,0 9.8691195,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Summary")})

        ' The tooltip tells the user that study item detail is not carried over when members are
        ' transferred to another study.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "TransferStudy",
                                               .ToolBarToolTip = Language.GetLanguageString("TransferStudy", "Transfer to another Study. (Note Study item detail is not transfered)"),
                                               .ButtonPath = "M27.069987,10.051052L31.019,14.000041 31.046991,14.000041 31.046991,14.028032 32.018982,15.000017 31.046991,15.972001 31.046991,16.000041 31.018951,16.000041 27.069987,19.948981 25.655989,18.534991 28.190954,16.000041 20.046991,16.000041 20.046991,14.000041 28.191003,14.000041 25.655989,11.465042z M2,0L4.4899998,0C5.1470003,0,5.7629995,0.32299995,6.1359997,0.86399937L7.6110001,3 23,3C24.103,3,25,3.8969994,25,5L25,12.031 23,12.031 23,10 8.7240028,10 8.3430033,10.832C8.0180035,11.542,7.3040028,12,6.5250034,12L2.0000038,12 2.0000038,10 6.5250034,10 6.906003,9.1679997C7.2310028,8.4579997,7.9450035,8,8.7240028,8L23,8 23,5 7.6119995,5C6.9539995,5,6.3389997,4.677,5.9659996,4.1359997L4.4899998,2 2,2 2,20 23,20 23,17.969 25,17.969 25,20C25,21.103,24.103,22,23,22L2,22C0.89699936,22,0,21.103,0,20L0,2C0,0.89699936,0.89699936,0,2,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("TransferStudy")})

        ' Like Transfer, this carries the same note that item detail is not moved to the next
        ' study.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ProgressStudy",
                                               .ToolBarToolTip = Language.GetLanguageString("ProgressStudy", "Progress to Next Study. (Note Study item detail is not transfered)"),
                                               .ButtonPath = "M25,3.0000411L31,3.0000411 31,5.0000408 27,5.0000408 27,10.000041 22,10.000041 22,15.000041 17,15.000041 17,20.000041 12,20.000041 12,25.000041 7,25.000041 7,30.000041 1.9999997,30.000041 1.9999997,32.000041 0,32.000041 0,28.000041 5,28.000041 5,23.000041 10,23.000041 10,18.000041 15,18.000041 15,13.000041 20,13.000041 20,8.0000412 25,8.0000412z M8.9999933,0L15.999993,0 15.999993,7 13.999993,7 13.999993,3.414084 2.4140017,15 1.0000017,13.586009 12.586087,2.0000002 8.9999933,2.0000002z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ProgressStudy")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.tbiSeparator})

        ' The restore, revoke and publish buttons each depend on ShowToolBarTool for their
        ' visibility, just as the buttons above do.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RestoreItem",
                                               .ToolBarToolTip = Language.GetLanguageString("RestoreItem", "Restore this person to the Study"),
                                               .ButtonPath = "M5.032011,20C5.5840111,20 6.032011,20.447999 6.032011,21 6.032011,21.552 5.5840111,22 5.032011,22 4.480011,22 4.032011,21.552 4.032011,21 4.032011,20.447999 4.480011,20 5.032011,20z M5.032011,12C5.5840111,12 6.032011,12.448 6.032011,13 6.032011,13.552 5.5840111,14 5.032011,14 4.480011,14 4.032011,13.552 4.032011,13 4.032011,12.448 4.480011,12 5.032011,12z M30.429989,6.9890384L31.84201,8.4050511 26.846974,13.382033 31.98999,18.507025 30.578,19.923038 24.01399,13.382033z M22.998993,6.9849756L24.410991,8.4009759 19.416999,13.378977 24.559991,18.503977 23.147993,19.919978 16.584004,13.378977z M5.032011,3.9689891C5.5840111,3.9689889 6.032011,4.4169888 6.032011,4.9689891 6.032011,5.5209888 5.5840111,5.9689888 5.032011,5.9689885 4.480011,5.9689888 4.032011,5.5209888 4.032011,4.9689891 4.032011,4.4169888 4.480011,3.9689889 5.032011,3.9689891z M0.99999046,0L23.999789,0C24.551784,0,24.99978,0.44799995,24.99978,1L24.99978,3.9999998 22.999798,3.9999998 22.999798,2 1.9999828,2 1.9999828,7.9999998 16,7.9999998 16,9.9999995 1.9999828,9.9999995 1.9999828,16 16,16 16,18 1.9999828,18 1.9999828,24 22.999798,24 22.999798,23 24.99978,23 24.99978,24 25.207778,24C25.215778,24.01,24.99978,24.017999,24.99978,24.027999L24.99978,25C24.99978,25.552,24.551784,26,23.999789,26L22.999798,26 0.99999046,26C0.44799614,26,0,25.552,0,25L0,1C0,0.44799995,0.44799614,0,0.99999046,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RestoreItem")})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RevokeItem",
                                               .ToolBarToolTip = Language.GetLanguageString("RevokeItem", "Revoke this persons offer of a Study"),
                                               .ButtonPath = "M17.083987,5.3329921L19.083991,5.3329921 19.083991,12.999998 24.112003,12.999998 24.112003,15 17.083987,15z M18,0C25.720001,0 32,6.2800293 32,14 32,21.719971 25.720001,28 18,28L18,26C24.617004,26 30,20.617004 30,14 30,7.3829956 24.617004,2 18,2 11.382996,2 6,7.3829956 6,14L10.332992,14 5.1529961,19.199987 0,14 4,14C4,6.2800293,10.279999,0,18,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RevokeItem")})

        ' This is the last button this class defines itself. Everything after it comes from the
        ' helper objects.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PublishStudy",
                                               .ToolBarToolTip = Language.GetLanguageString("PublishStudy", "Publish Study Offer"),
                                               .ButtonPath = "M7.4590003,10.145014L8.3750002,11.922015 2.0000221,15.206005 2.0000221,23.359027 16.000022,30.571022 30.000009,23.359034 30.000009,15.206014 24.530032,12.389012 25.446029,10.611011 31.458003,13.708013C31.791002,13.879013,31.999999,14.223014,31.999999,14.597014L31.999999,15.145019 32.000022,23.968035C32.000022,24.342027,31.790977,24.686021,31.45803,24.857011L16.45803,32.584997C16.313987,32.659 16.157005,32.696018 16.000022,32.696018 15.842979,32.696018 15.685996,32.659 15.542014,32.584997L0.54201425,24.857011C0.20900649,24.686021,2.2117556E-05,24.342027,2.2411597E-05,23.968035L2.2411597E-05,23.42002 0,14.597016C1.4489888E-07,14.223016,0.20900014,13.879016,0.54200012,13.708016z M16,2.3674402L11.037107,6.9993229 13.500054,6.9993229C14.053042,6.9993229,14.500033,7.4463115,14.500033,7.9992976L14.500033,16.999069 17.499969,16.999069 17.499969,7.9992976C17.499969,7.4463115,17.946958,6.9993229,18.499946,6.9993229L20.962894,6.9993229z M16,0C16.245244,0,16.490489,0.08949852,16.682985,0.26849365L24.182824,7.2683158C24.481818,7.5483088 24.580815,7.9832978 24.430818,8.3662882 24.278821,8.7482786 23.910831,8.9992719 23.499839,8.9992719L19.499925,8.9992719 19.499925,17.999044C19.499925,18.55203,19.052934,18.999019,18.499946,18.999018L13.500054,18.999018C12.947066,18.999019,12.500076,18.55203,12.500076,17.999044L12.500076,8.9992719 8.5001614,8.9992719C8.0891706,8.9992719 7.7211787,8.7482786 7.5691816,8.3662882 7.4191849,7.9832978 7.5181829,7.5483088 7.8171765,7.2683158L15.317015,0.26849365C15.509511,0.08949852,15.754755,0,16,0z",
                                               .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("PublishStudy")})

        ' The member collection builds its own list of tools. This call fails if
        ' InitialiseViewModel has not created the collection yet.
        Dim StudyMembers As List(Of ToolBarItem) = StudyMemberViewModelCollection.DefineMenuToolBar()
        ToolBarItems.Append(StudyMembers)
        ' The finance manager receives ShowToolBarTool as a delegate, so its buttons use the same
        ' visibility check as the study's own buttons.
        Dim FinanceToolBarItems As ObservableCollection(Of ToolBarItem) = FinanceManager.DefineMenuToolBar(AddressOf ShowToolBarTool)
        ToolBarItems.Append(FinanceToolBarItems)
        ' Communication tools are defined after the member and finance tools, just before the list
        ' is returned.
        DefineCommunicationTools()
        Return ToolBarItems
    End Function


#End Region

End Class
