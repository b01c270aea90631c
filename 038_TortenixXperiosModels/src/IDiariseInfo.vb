''' <summary>
''' Inputs for generating or editing a run of Sessions. An interface fixes no defaults, so every
''' list, dictionary and nullable property may be Nothing unless the implementing class
''' initialises it; check before iterating.
''' </summary>
Public Interface IDiariseInfo

#Region "Properties"
    ''' <summary>
    ''' The [DiaryModel] objects (class instances) created for those Sessions that may be used in DxB Mail reports being sent out our to teachers and/or parents.
    ''' These would be populated to Vision Report Tags throuighout the body text of a Sessions [tmdActivityScheduleModel].[UserDef02] value.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property DiaryModels As List(Of DiaryModel)

    ''' <summary>
    ''' The local start Date/Time from which the Sessions are to be created and for the changes to be applied.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ScheduledLocalTime As Date

    ''' <summary>
    ''' The Duration, for each session.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Duration As Integer

    ''' <summary>
    ''' Venue Room in which Sessions are to take place. First in Venue ListItem.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property VenueRoom As Guid?

    ''' <summary>
    ''' The Venue Contact category required.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property VenueContactCategory As Integer

    ''' <summary>
    ''' Venue ID for venue theat will be used in the generating the Sessions. First in Venue field.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property VenueID As Guid? 'Venue

    ''' <summary>
    ''' Venue name for venue they will be used in the generating the Sessions.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property VenueName As String 'Venue Name

    ''' <summary>
    ''' The Activity Plan descriptionassigned to Diary These Sessions.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ActivityPlanDsc As String

    ''' <summary>
    ''' The Servicve Type category category of the Activity Plan code assigned to this Diary.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum

    ''' <summary>
    ''' Plan Year [tmdActivityPlanYearModel].[ID] (GUID) value used.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ActivityPlanYear As Guid 'Current Plan Year

    ''' <summary>
    ''' Latest Session order index No. to use in the generating the Sessions. Where SelectInParent FieldList is used the **Max Week no.** is 
    ''' to be used.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property SessionNoOfFirstDiaryEntryPassed As Integer

    ''' <summary>
    ''' The Session Get Click StartDate No. selected, this is the first week in which the Sesions are expected to be generated in.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FromSessionNo As Integer

    ''' <summary>
    ''' The date of the Monday for the current week to use in the generating the Sessions.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FromSessionWeekStartDate As Date 'Start date

    ''' <summary>
    ''' The Academic Year applicable to the Sessions being generated. [tmoAcademicYearModel].[ID]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property AcademicYear As Guid

    ''' <summary>
    ''' Selected Academic Year Term. [tmoAcademicYearTermModel].[ID]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property AcademicYearTerm As Guid?

    ''' <summary>
    ''' A list of pertinent data, keyed by ID, for every teacher the Activity Plan this Diary is associated with.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TeacherList As Dictionary(Of Guid, TeacherInfo)

    ''' <summary>
    ''' A list of pertinent data for every pupil the Activity Plan this Diary is associated with.
    ''' This is expected to be supplied when attempting to populate and generate lines. In vb side these values are populated to cdsPupilList dataset.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property PupilList As List(Of PupilInfo)

    ''' <summary>
    ''' list of Non-Working Days collection for this Organisation, accross all sites.
    ''' When using reccuring classes use this to fidn repeating values. Where no end date value is supplied then till the end of 
    ''' current year. It is advised the data is filtered to be relevant to the current year.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property OrganisationNonWorkingTimeModelList As List(Of NonWorkingTimeModel)

    ''' <summary>
    ''' list of Non-Working days collection for associated Activity Plan.
    ''' When using reccuring classes use this to fidn repeating values. Where no end date value is supplied then till the end of 
    ''' current year. It is advised the data is filtered to be relevant to the current year.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ServiceTypeNonWorkingTimeModelList As List(Of NonWorkingTimeModel)

    ''' <summary>
    ''' list of Non-Working days collection for selected Venue.
    ''' When using reccuring classes use this to fidn repeating values. Where no end date value is supplied then till the end of 
    ''' current year. It is advised the data is filtered to be relevant to the current year.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property VenueNonWorkingTimeModelList As List(Of NonWorkingTimeModel)

    ''' <summary>
    ''' This is a List of all Bank Holidyfor current and following year for associated Activity rPlan timezone.
    ''' It is advised the data is filtered to be relevant to the current year.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property BankHolidayModelList As List(Of BankHolidayModel)

    ''' <summary>
    ''' The created callback task [Task.ID] Guid. Once returned the job has been timered and this value should be checked periodically till **Completed** is True.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TaskResult As Guid?

    ''' <summary>
    ''' A list of pertinent Schedule Term data for those Terms of Academic Year associated with the Activity Plan 
    ''' this Diary is associated with. In vb side these values are populated to cdsScheduleTermList dataset.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ScheduleTermInfoList As List(Of ScheduleTermInfo)

    ''' <summary>
    ''' **TRUE** if Bank Holdays are to be ignored, if any.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property IgnoreBankHolidays As Boolean

    ''' <summary>
    ''' **TRUE** if LinkedToTerms data is required else list for the entire Academic Year.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property LinkedToTerms As Boolean

    ''' <summary>
    ''' **TRUE** Used to indicate changes in a reccuring class are only to be applied to the specific Session and that the reccursion of the class is to be ignored.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property EditRecurrenceMode As Boolean

    ''' <summary>
    ''' Use true to indicate that all qualifying data is to be collected and that any existing records irrespective of status are to be deleted.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ForceEdit As Boolean

    ''' <summary>
    ''' Use true to indicate that Sessions are to be created on the specified weekday else only the first date is to be used and all qualifying Sessions are 
    ''' calculated and added. Otherwise these edits apply to all Sessions scheduled to take place **On** or **After** the specified ScheduledLocalTime. It is expected 
    ''' that both EnforceSessions and EditRecurrenceMode flags are used together where only edits for that specified Session is to be updated.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property EnforceSessions As Boolean
#End Region

End Interface
