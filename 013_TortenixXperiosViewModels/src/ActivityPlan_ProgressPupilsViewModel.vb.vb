' Builds the list-level view model for pupil progression rows of an activity plan, and is compiled
' only when the VIEWMODELS symbol is True. Column captions come from read-only properties that
' prefer a user-defined label and otherwise fall back to a language string with an English
' default. GetItemsAsync fetches rows through ActivityPlanProxy and hands the reply to
' LoadListAsync. LoadListAsync rebuilds the inherited VmList from the reply's models and then
' repositions the collection on its first item. Both constructors set the dependency flag, and the
' parented one also sets root and parent, before InitialiseViewModel runs, so initialisation sees
' the final state.
#If VIEWMODELS = True Then

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ActivityPlan_ProgressPupilsViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlan_ProgressPupilsViewModel)

    ''' <summary>
    ''' Parameterless constructor, whose dependency setting depends on the build: with
    ''' GENERATESERVER defined as the string "True" the collection is marked as a dependency view
    ''' model, and in any other build it is not. InitialiseViewModel is called only after the flag
    ''' is assigned, so whatever it does with IsDependancyViewModel sees the value for this build.
    ''' </summary>
    Public Sub New()

#If GENERATESERVER = "True" Then
        IsDependancyViewModel = True
#Else
        IsDependancyViewModel = False
#End If
        Call InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Constructor for a collection nested under other view models. Root and parent are assigned
    ''' before InitialiseViewModel so that initialisation can already reach them, and
    ''' IsDependancyViewModel is forced to False whatever the GENERATESERVER setting is.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

        MyBase.New()
        Call SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        IsDependancyViewModel = False
        Call InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Wraps a single model in an item view model, built with this collection and True just as
    ''' LoadListAsync builds its items. Unlike that path, it does not await InitialiseDataloadAsync,
    ''' raise VmList change notification or refresh the collection, so callers needing those steps
    ''' must perform them.
    ''' </summary>
    Public Overloads Function Add(ByVal ActivityPlan_ProgressPupilsModel As ActivityPlan_ProgressPupilsModel) As ActivityPlan_ProgressPupilsViewModel

        Return New ActivityPlan_ProgressPupilsViewModel(Me, True) With {.ItemModel = ActivityPlan_ProgressPupilsModel}

    End Function


    ''' <summary>
    ''' Each *_ColLabel property looks up the key that matches its own name without the suffix. A
    ''' True result from UserGetLabelDsc returns the text placed in strValue, and False falls back
    ''' to the language string for the same key. For example, with no user label for "AcademicYear",
    ''' the getter returns GetLanguageString("AcademicYear", "Academic Year").
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            ' strValue is a fresh local on every get, so a label found on one read can never leak
            ' into another property or a later read.
            Dim strValue As String = ""
            If UserGetLabelDsc("AcademicYear", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("AcademicYearTerm", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityDsc_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ActivityDsc", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityPlanDsc_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityPlanEndDate_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ActivityPlanEndDate", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanEndDate", "Activity Plan End Date")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityPlanYear_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property BusinessName_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("BusinessName", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property BusinessTelNo_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("BusinessTelNo", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ContactName_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ContactName", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Else
                Return strValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Here the key and the English default are identical ("Debtor"), as they also are for
    ''' Remission and Subsidy, so the fallback text shows the key itself.
    ''' </summary>
    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Debtor", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property DebtorEmail_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("DebtorEmail", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property DebtorFirstName_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("DebtorFirstName", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property DebtorLastName_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("DebtorLastName", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property DebtorTitle_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("DebtorTitle", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("FirstName", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property FromEmail_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("FromEmail", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property NewActivityPlan_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("NewActivityPlan", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("NewActivityPlan", "New Activity Plan")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property NewActivityPlanYear_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("NewActivityPlanYear", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("NewActivityPlanYear", "New Activity Plan Year")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property NewSchoolID_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("NewSchoolID", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("NewSchoolID", "New School ID")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property PreviousAcademicYearEnd_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PreviousAcademicYearEnd", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("PreviousAcademicYearEnd", "Previous Academic Year End")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ProgressActivitiesAutomatically_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ProgressActivitiesAutomatically", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            Else
                Return strValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' The default text splits "ReApply" into "Re Apply", while the key keeps the joined form; when
    ''' renaming, the key must stay as the lookup string and only the default is display text.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ProgressActivitiesDiscountsReApply", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ProgressActivitiesToNewActivityPlan", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ProgressWhenNoSchool_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ProgressWhenNoSchool", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressWhenNoSchool", "Progress When No School")
            Else
                Return strValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Keys such as PupilID, NewSchoolID and VenueID keep the "ID" suffix in the lookup, while
    ''' their defaults render it as a separate word, for example "Pupil ID".
    ''' </summary>
    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilID", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property PupilSchoolYear_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilSchoolYear", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property Remission_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Remission", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ReplyEmail_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ReplyEmail", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property SchoolYearTo_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("SchoolYearTo", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ServiceType", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceTypeCategory_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property StartAcademicYear_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("StartAcademicYear", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("StartAcademicYear", "Start Academic Year")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Subsidy", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("TuitionApplicant", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Else
                Return strValue
            End If
        End Get
    End Property


    Public ReadOnly Property VenueID_ColLabel As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("VenueID", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            Else
                Return strValue
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads rows from the server and returns the reply unchanged, so the caller can check Success
    ''' and any reply details even when VmList was left untouched because the call failed.
    ''' </summary>
    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of ActivityPlan_ProgressPupilsModel))

        Dim objServerReplyList As ServerModelListReplyContext(Of ActivityPlan_ProgressPupilsModel)

        ' A new proxy is created on each call, passing UseMaster and False, so no proxy state
        ' carries over between loads.
        Dim objActivityPlanProxy As New ActivityPlanProxy(UseMaster, False)
        ' ProgressPupilsAsync takes no arguments, so this collection passes no filter of its own;
        ' if the await throws, LoadListAsync is not reached and VmList keeps its previous items.
        objServerReplyList = Await objActivityPlanProxy.ProgressPupilsAsync()
        ' The list is rebuilt before the reply is returned, so by the time the caller's await
        ' completes, VmList already reflects a successful reply.
        Await LoadListAsync(objServerReplyList)

        Return objServerReplyList

    End Function

    ''' <summary>
    ''' Applies a server reply to VmList. Only a successful reply replaces the contents, while the
    ''' collection refresh at the end runs in both cases.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ActivityPlan_ProgressPupilsModel)) As Task

        ' On a failed reply nothing is cleared, so the user keeps seeing the previous rows rather
        ' than an empty grid.
        If ServerReply.Success = True Then

            ' The clear happens before any item is built, so a successful reply with an empty
            ' ModelList leaves VmList empty rather than keeping stale rows.
            Call VmList.Clear()

            ' Each model's initialisation is awaited before the next model is wrapped, so data
            ' loads run one at a time in ModelList order; three models mean three sequential
            ' InitialiseDataloadAsync calls.
            For Each objModel In ServerReply.ModelList
                ' The loop keeps no reference to the new item and never touches VmList itself; the
                ' item receives this collection and True in its constructor, the same pairing Add
                ' uses, and is then initialised.
                Await New ActivityPlan_ProgressPupilsViewModel(Me, True) With {.ItemModel = objModel}.InitialiseDataloadAsync()
            Next

            ' Change notification for VmList is raised once after all items exist, not once per
            ' item, so bound views rebind a single time per successful load.
            Call RaisePropertyChanged("VmList")

        End If

        ' Runs after both success and failure, moving the current item to position 1 whether
        ' VmList was just rebuilt or left as it was.
        Call RefreshCollectionList(SetCurrentRecordEnum.SetCurrentItemAtPosition1)

    End Function

End Class

#End If
