' Loads the diary records of one pupil between two dates into a list of item view models, and
' supplies a localised heading for each column that a view can bind to. GetItemsAsync asks
' DiaryProxy for the records and passes the reply to LoadListAsync. On a successful reply,
' LoadListAsync clears VmList, builds an item view model for each returned model and awaits its
' data load, then raises a change notice and refreshes the current-record position. Every
' _ColLabel property resolves its text the same way: a user-defined label first, then the language
' string for the same key, with built-in English as the last fallback.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

''' <summary>
''' Item type is fixed by the generic base, so VmList and the refresh logic inherited from
''' ListBaseViewModelCollection work on Diary_SelectPupilRecordsByDateViewModel instances.
''' </summary>
Public Class Diary_SelectPupilRecordsByDateViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectPupilRecordsByDateViewModel)


#Region "CONSTRUCTORS"
    ''' <summary>
    ''' Standalone constructor with no root or parent view model assigned; it only clears
    ''' IsDependancyViewModel before running the shared initialisation.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Constructor for use inside another view model tree, where the root and parent are supplied
    ''' by the caller.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        MyBase.new
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        ' InitialiseViewModel is called last in both constructors, after the root, parent and flag
        ' fields have already been assigned.
        InitialiseViewModel()
    End Sub


    'Overloaded sub to assign the Models values to the ViewModel
    Public Function Add(ByVal Diary_SelectPupilRecordsByDateModel As Diary_SelectPupilRecordsByDateModel) As Diary_SelectPupilRecordsByDateViewModel

        ' Builds one item view model with this collection as its parent and the given model
        ' attached. Unlike the load path, it does not call InitialiseDataloadAsync, raise a notice
        ' for VmList, or refresh the current record.
        Return New Diary_SelectPupilRecordsByDateViewModel(Me, True) With {.ItemModel = Diary_SelectPupilRecordsByDateModel}
    End Function

#End Region

#Region "PUBLIC PROPERTIES"

    ''' <summary>
    ''' Every heading property in this region follows the same two-step lookup, using the column
    ''' name as the key in both steps. Adding a column means copying this shape with the new key and
    ''' its spaced English default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            ' ColLabel starts empty and is the variable handed to UserGetLabelDsc. If that call
            ' reports success, whatever ColLabel then holds is returned unchanged.
            Dim ColLabel = ""
            If Not UserGetLabelDsc("AcademicYear", ColLabel) Then
                ' Reached only when no user label was found. The same key goes to XperiosLanguage,
                ' and the second argument is the default text shown when that key has no
                ' translation.
                ColLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ColLabel
        End Get
    End Property

    ''' <summary>
    ''' Keys are case-sensitive strings that must match the names used by UserGetLabelDsc and the
    ''' language resources. Here the key is "AcademicYearTerm" and its fallback text is "Academic
    ''' Year Term".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("AcademicYearTerm", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("ActivityPlanYear", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRateDuration_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("ActivityRateDuration", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("AdhocPayment", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("AllDayEvent", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Assessment_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Assessment", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("ContactCategory", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Cost", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Description_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Description", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("DiaryEntryType", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property DiaryID_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("DiaryID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Duration", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("FirstName", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("LastName", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Location_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Location", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return ColLabel
        End Get
    End Property

    ''' <summary>
    ''' The key and default text are taken as they stand. The fallback inserts a space, so the key
    ''' "MadeUp" gives the text "Made Up".
    ''' </summary>
    Public ReadOnly Property MadeUp_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("MadeUp", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Owner_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Owner", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property PaymentType_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("PaymentType", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property PupilOffset_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("PupilOffset", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("RegisterKey", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Reminder_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Reminder", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return ColLabel
        End Get
    End Property

    ''' <summary>
    ''' The default text may be long, as here. The property returns whatever text either lookup
    ''' produces and does not shorten it to fit a column.
    ''' </summary>
    Public ReadOnly Property ReminderMinutesBeforeStart_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("ReminderMinutesBeforeStart", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property SessionNo_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("SessionNo", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("StartDateTime", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Subject", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property SubLocation_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("SubLocation", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TaskResult_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("TaskResult", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("TeachingGroup", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property VenueRoom_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("VenueRoom", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property Virtual_ColLabel As String
        Get
            Dim ColLabel = ""
            If Not UserGetLabelDsc("Virtual", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            ' A fresh lookup runs on every get, because none of these headings is cached. A change
            ' to user labels or language strings therefore shows the next time a binding reads the
            ' property.
            Return ColLabel
        End Get
    End Property

#End Region

#Region "API DATA FUNCTIONS"

    ''' <summary>
    ''' Returns the raw server reply after the list has been loaded, so callers can check Success
    ''' themselves. For example, a call for one pupil from 1 to 7 of a month yields the same reply
    ''' whose models now back VmList.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal PupilID As System.Guid, ByVal StartDate As Date, ByVal UptoDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilRecordsByDateModel))
        ' A new DiaryProxy is created on each call. UseMaster is passed through as the first
        ' argument, and False as the second.
        Dim ServerReply = Await New DataProxy.DiaryProxy(UseMaster, False).SelectPupilRecordsByDateAsync(PupilID, StartDate, UptoDate)
        ' Awaited before returning, so by the time the caller gets the reply, VmList has already
        ' been rebuilt and every item's data load has finished.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

#End Region


#Region "GET DATA SECTION"

    'Load the list of records from the Server reply
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilRecordsByDateModel)) As Task
        ' On a failed reply the existing items are left in VmList untouched. Only the
        ' current-record refresh below still runs.
        If ServerReply.Success Then
            ' Clearing first makes a reload replace the earlier records rather than add to them.
            ' An empty ModelList leaves the list empty, and the change notice is still raised.
            VmList.Clear()

            ' ModelList is walked in server order. If it is Nothing while Success is True, the For
            ' Each throws a NullReferenceException.
            For Each srvModel In ServerReply.ModelList

                ' Items are created and loaded one at a time, each load awaited before the next
                ' starts. With three models, three InitialiseDataloadAsync calls run one after
                ' another, never in parallel.
                Await New Diary_SelectPupilRecordsByDateViewModel(Me, True) With {.ItemModel = srvModel}.InitialiseDataloadAsync

            Next

            ' A single notice for VmList is raised after the whole loop, not one per item, so
            ' bindings refresh once for the full set.
            RaisePropertyChanged("VmList")
        End If

        ' Runs whether or not the reply succeeded, always with ClearAndFirst, so the
        ' current-record position is reset after every load attempt.
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.ClearAndFirst)

    End Function

#End Region

End Class
