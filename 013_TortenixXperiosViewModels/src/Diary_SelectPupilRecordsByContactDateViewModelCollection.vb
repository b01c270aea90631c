Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreEnums
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.Concurrent

''' <summary>
''' Collection of diary records for one contact within a date range. Items are filled from the
''' server by GetItemsAsync, and each field has a column label the user can override.
''' </summary>
Public Class Diary_SelectPupilRecordsByContactDateViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectPupilRecordsByContactDateViewModel)

#Region "Constructors"

  #Region "Constructor - Default"
  ''' <summary>
  ''' IsDependancyViewModel has to be set before InitialiseViewModel, so initialisation runs with
  ''' this collection marked as saved to the database.
  ''' </summary>
  Public Sub New()

    ' Indicate that this is NOT a Dependancy Collection
    ' (Dependancy Collections are 'In-Memory' only and 
    ' are NEVER SAVED to the Database)
    Me.IsDependancyViewModel = False

    ' Initialise Viewmodel
    Me.InitialiseViewModel()

  End Sub
  #End Region

  #Region "Constructor - Only Used For Complex Dependancies"
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                 ByVal ParentViewModel As IUpdateableViewModel)

    ' Root and parent are set before InitialiseViewModel, so initialisation sees them.
    ' IsDependancyViewModel is not set here and keeps whatever value it had.
    Me.SetRootViewModel(RootViewModel)
    ' The parent is kept as passed, with no check for Nothing.
    Me.ParentViewModel = ParentViewModel
    ' ComplexViewModel is set before initialisation so that InitialiseViewModel reads the False
    ' value.
    Me.ComplexViewModel = False

    ' Initialise Viewmodel
    Me.InitialiseViewModel()

  End Sub
  #End Region

#End Region

#Region "Add New ListItemViewModel to Collection"

  ''' <summary>
  ''' The new view model is created with this collection and its model set through the initialiser.
  ''' InitialiseDataloadAsync is not called here, unlike in LoadListAsync.
  ''' </summary>
  Public Function Add(ByVal Diary_SelectPupilRecordsByContactDateModel As Diary_SelectPupilRecordsByContactDateModel) As Diary_SelectPupilRecordsByContactDateViewModel

    ' (NOTE: ALWAYS USE THIS METHOD TO ADD NEW LISTITEM VIEWMODELS TO THE COLLECTION)

    Return New Diary_SelectPupilRecordsByContactDateViewModel(Me,
                                                              True) With {.ItemModel = Diary_SelectPupilRecordsByContactDateModel}

  End Function

#End Region

#Region "Fieldname Dsc's"

  #Region "AcademicYear"
  ''' <summary>
  ''' Fieldname Dsc for the 'AcademicYear' Field
  ''' </summary>
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      ' Starts empty so the variable is assigned before it is passed to UserGetLabelDsc.
      Dim strLabel As String = ""
      ' A user label takes priority. Only when UserGetLabelDsc returns False is the language
      ' string used, keyed by the same field name and defaulting to the English text. If it
      ' returns True, whatever it left in strLabel is returned unchanged. Every _ColLabel property
      ' below follows this pattern. The key string must match the field name in both calls, or the
      ' override and the translation will not be found.
      If Not Me.UserGetLabelDsc("AcademicYear", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "AcademicYearTerm"
  ''' <summary>
  ''' Fieldname Dsc for the 'AcademicYearTerm' Field
  ''' </summary>
  Public ReadOnly Property AcademicYearTerm_ColLabel As String
    Get
      Dim strLabel As String = ""
      ' Both keys must stay "AcademicYearTerm" so the user override and the translation keep
      ' matching this column.
      If Not Me.UserGetLabelDsc("AcademicYearTerm", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "ActivityPlanYear"
  ''' <summary>
  ''' Fieldname Dsc for the 'ActivityPlanYear' Field
  ''' </summary>
  Public ReadOnly Property ActivityPlanYear_ColLabel As String
    Get
      Dim strLabel As String = ""
      ' If this field is renamed, the key text here must change too, as nothing ties it to the
      ' property name.
      If Not Me.UserGetLabelDsc("ActivityPlanYear", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "ActivityRateDuration"
  ''' <summary>
  ''' Fieldname Dsc for the 'ActivityRateDuration' Field
  ''' </summary>
  Public ReadOnly Property ActivityRateDuration_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ActivityRateDuration", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "AdhocPayment"
  ''' <summary>
  ''' Fieldname Dsc for the 'AdhocPayment' Field
  ''' </summary>
  Public ReadOnly Property AdhocPayment_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("AdhocPayment", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "AllDayEvent"
  ''' <summary>
  ''' Fieldname Dsc for the 'AllDayEvent' Field
  ''' </summary>
  Public ReadOnly Property AllDayEvent_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("AllDayEvent", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Assessment"
  ''' <summary>
  ''' Fieldname Dsc for the 'Assessment' Field
  ''' </summary>
  Public ReadOnly Property Assessment_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Assessment", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "CentreID"
  ''' <summary>
  ''' Fieldname Dsc for the 'CentreID' Field
  ''' </summary>
  Public ReadOnly Property CentreID_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("CentreID", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "ConsultationEventBooking"
  ''' <summary>
  ''' Fieldname Dsc for the 'ConsultationEventBooking' Field
  ''' </summary>
  Public ReadOnly Property ConsultationEventBooking_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ConsultationEventBooking", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "ConsultationEventSession"
  ''' <summary>
  ''' Fieldname Dsc for the 'ConsultationEventSession' Field
  ''' </summary>
  Public ReadOnly Property ConsultationEventSession_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ConsultationEventSession", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "ContactCategory"
  ''' <summary>
  ''' Fieldname Dsc for the 'ContactCategory' Field
  ''' </summary>
  Public ReadOnly Property ContactCategory_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ContactCategory", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Cost"
  ''' <summary>
  ''' Fieldname Dsc for the 'Cost' Field
  ''' </summary>
  Public ReadOnly Property Cost_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Cost", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Description"
  ''' <summary>
  ''' Fieldname Dsc for the 'Description' Field
  ''' </summary>
  Public ReadOnly Property Description_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Description", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Description", "Description")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "DiaryEntryType"
  ''' <summary>
  ''' Fieldname Dsc for the 'DiaryEntryType' Field
  ''' </summary>
  Public ReadOnly Property DiaryEntryType_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("DiaryEntryType", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "DiaryID"
  ''' <summary>
  ''' Fieldname Dsc for the 'DiaryID' Field
  ''' </summary>
  Public ReadOnly Property DiaryID_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("DiaryID", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Duration"
  ''' <summary>
  ''' Fieldname Dsc for the 'Duration' Field
  ''' </summary>
  Public ReadOnly Property Duration_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Duration", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "FirstName"
  ''' <summary>
  ''' Fieldname Dsc for the 'FirstName' Field
  ''' </summary>
  Public ReadOnly Property FirstName_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("FirstName", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "LastName"
  ''' <summary>
  ''' Fieldname Dsc for the 'LastName' Field
  ''' </summary>
  Public ReadOnly Property LastName_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("LastName", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Location"
  ''' <summary>
  ''' Fieldname Dsc for the 'Location' Field
  ''' </summary>
  Public ReadOnly Property Location_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Location", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Location", "Location")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "MadeUp"
  ''' <summary>
  ''' Fieldname Dsc for the 'MadeUp' Field
  ''' </summary>
  Public ReadOnly Property MadeUp_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("MadeUp", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Owner"
  ''' <summary>
  ''' Fieldname Dsc for the 'Owner' Field
  ''' </summary>
  Public ReadOnly Property Owner_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Owner", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Owner", "Owner")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "PaymentType"
  ''' <summary>
  ''' Fieldname Dsc for the 'PaymentType' Field
  ''' </summary>
  Public ReadOnly Property PaymentType_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("PaymentType", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "PupilOffset"
  ''' <summary>
  ''' Fieldname Dsc for the 'PupilOffset' Field
  ''' </summary>
  Public ReadOnly Property PupilOffset_ColLabel As String
    Get
      Dim strLabel As String = ""
      ' As above, the lookup happens on every read, so a user override or a language change shows
      ' up the next time the label is read.
      If Not Me.UserGetLabelDsc("PupilOffset", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "RegisterKey"
  ''' <summary>
  ''' Fieldname Dsc for the 'RegisterKey' Field
  ''' </summary>
  Public ReadOnly Property RegisterKey_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("RegisterKey", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Reminder"
  ''' <summary>
  ''' Fieldname Dsc for the 'Reminder' Field
  ''' </summary>
  Public ReadOnly Property Reminder_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Reminder", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "ReminderMinutesBeforeStart"
  ''' <summary>
  ''' Fieldname Dsc for the 'ReminderMinutesBeforeStart' Field
  ''' </summary>
  Public ReadOnly Property ReminderMinutesBeforeStart_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("ReminderMinutesBeforeStart", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "SchoolID"
  ''' <summary>
  ''' Fieldname Dsc for the 'SchoolID' Field
  ''' </summary>
  Public ReadOnly Property SchoolID_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("SchoolID", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "SessionNo"
  ''' <summary>
  ''' Fieldname Dsc for the 'SessionNo' Field
  ''' </summary>
  Public ReadOnly Property SessionNo_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("SessionNo", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "StartDateTime"
  ''' <summary>
  ''' Fieldname Dsc for the 'StartDateTime' Field
  ''' </summary>
  Public ReadOnly Property StartDateTime_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("StartDateTime", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Subject"
  ''' <summary>
  ''' Fieldname Dsc for the 'Subject' Field
  ''' </summary>
  Public ReadOnly Property Subject_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Subject", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "SubLocation"
  ''' <summary>
  ''' Fieldname Dsc for the 'SubLocation' Field
  ''' </summary>
  Public ReadOnly Property SubLocation_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("SubLocation", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "TaskResult"
  ''' <summary>
  ''' Fieldname Dsc for the 'TaskResult' Field
  ''' </summary>
  Public ReadOnly Property TaskResult_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("TaskResult", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "TeacherID"
  ''' <summary>
  ''' Fieldname Dsc for the 'TeacherID' Field
  ''' </summary>
  Public ReadOnly Property TeacherID_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("TeacherID", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "TeachingGroup"
  ''' <summary>
  ''' Fieldname Dsc for the 'TeachingGroup' Field
  ''' </summary>
  Public ReadOnly Property TeachingGroup_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("TeachingGroup", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "TuitionApplicant"
  ''' <summary>
  ''' Fieldname Dsc for the 'TuitionApplicant' Field
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("TuitionApplicant", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "VenueRoom"
  ''' <summary>
  ''' Fieldname Dsc for the 'VenueRoom' Field
  ''' </summary>
  Public ReadOnly Property VenueRoom_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("VenueRoom", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
      Return strLabel
    End Get
  End Property
  #End Region
  #Region "Virtual"
  ''' <summary>
  ''' Fieldname Dsc for the 'Virtual' Field
  ''' </summary>
  Public ReadOnly Property Virtual_ColLabel As String
    Get
      Dim strLabel As String = ""
      If Not Me.UserGetLabelDsc("Virtual", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
      Return strLabel
    End Get
  End Property
  #End Region

#End Region
  #Region "Custom Procedures"
    
  #Region "SelectPupilRecordsByContactDate -> Diary_SelectPupilRecordsByContactDateModel"
  ''' <summary>
  ''' If the current User selects a conact date then these are the changes and additions to pupil records that have been done by the user to the contact
  ''' </summary>
  Public Async Function GetItemsAsync(ByVal ContactID As System.Guid, ByVal StartDate As System.DateTime, ByVal UptoDate As System.DateTime) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of Models.Diary_SelectPupilRecordsByContactDateModel))

    ' The reply is kept so it can be handed back to the caller as well as loaded into the list.
    Dim ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectPupilRecordsByContactDateModel)

    'Retrieve the data from the server
    ServerReply = Await New DiaryProxy(Me.UseMaster, False).SelectPupilRecordsByContactDateAsync(ContactID, StartDate, UptoDate)

    'Load the list of Diary_SelectPupilRecordsByContactDateViewModel's
    Await Me.LoadListAsync(ServerReply)

    ' The reply is returned even when Success is False, so the caller can check it. The list has
    ' already been refreshed by then.
    Return ServerReply

  End Function

  ''' <summary>
  ''' Rebuilds the item list from a server reply. It runs the items one at a time, in the order of
  ''' ModelList.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectPupilRecordsByContactDateModel)) As System.Threading.Tasks.Task

    ' On a failed reply the current items are kept as they are, so the screen still shows the
    ' previous result rather than an empty list.
    If ServerReply.Success Then

      ' Clearing first means a successful reply with no models leaves the list empty. It also
      ' stops a repeated load from doubling the rows.
      Me.VmList.Clear()
      For Each M In ServerReply.ModelList
        ' Each item is created against this collection and then awaited before the next one
        ' starts. Unlike Add, items loaded here also get InitialiseDataloadAsync.
        Await (New Diary_SelectPupilRecordsByContactDateViewModel(Me, True) With {.ItemModel = M}).InitialiseDataloadAsync

      Next
      ' Raised once after the whole loop rather than for each item, so bound views rebind to the
      ' finished list.
      Me.RaisePropertyChanged("VmList")

    End If

    ' Runs on both success and failure, so the current record is reset from the selected list
    ' index either way.
    Me.RefreshCollectionList(SetCurrentRecordEnum.SelectedListIndex)

  End Function
  #End Region
    
  #End Region
End Class
