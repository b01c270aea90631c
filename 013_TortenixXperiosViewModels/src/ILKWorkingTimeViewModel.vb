' Declares a read-only view of one contact's weekly working times, valid from an AsFrom date and
' backed by a settable model. Each day from Sunday to Saturday is split into a morning and an
' afternoon half. Each half is described by a Boolean flag plus a nullable start and a nullable
' finish time. All seven days repeat the same six-member pattern.
Imports Tortenix.Xperios.Models

Public Interface ILKWorkingTimeViewModel
    Inherits ILKBaseViewModel


    ''' <summary>
    ''' The model is the one settable member this interface declares, so changes to the times go
    ''' through the model rather than through the read-only properties below.
    ''' </summary>
    Property LKWorkingTimeModel As LKWorkingTimeModel
    ReadOnly Property ContactID As Guid
    ReadOnly Property AsFrom As DateTime
    ReadOnly Property SundayAM As Boolean
    ''' <summary>
    ''' Start and finish are DateTime? and are separate members from the flag, so a half-day can
    ''' carry no times at all; nothing in this interface ties the flag to the presence of times.
    ''' </summary>
    ReadOnly Property SundayAMStart As DateTime?
    ReadOnly Property SundayAMFinish As DateTime?
    ReadOnly Property SundayPM As Boolean
    ReadOnly Property SundayPMStart As DateTime?
    ReadOnly Property SundayPMFinish As DateTime?

    ReadOnly Property MondayAM As Boolean
    ReadOnly Property MondayAMStart As DateTime?
    ReadOnly Property MondayAMFinish As DateTime?
    ReadOnly Property MondayPM As Boolean
    ReadOnly Property MondayPMStart As DateTime?
    ReadOnly Property MondayPMFinish As DateTime?

    ReadOnly Property TuesdayAM As Boolean
    ReadOnly Property TuesdayAMStart As DateTime?
    ReadOnly Property TuesdayAMFinish As DateTime?
    ReadOnly Property TuesdayPM As Boolean
    ReadOnly Property TuesdayPMStart As DateTime?
    ReadOnly Property TuesdayPMFinish As DateTime?

    ReadOnly Property WednesdayAM As Boolean
    ReadOnly Property WednesdayAMStart As DateTime?
    ReadOnly Property WednesdayAMFinish As DateTime?
    ReadOnly Property WednesdayPM As Boolean
    ReadOnly Property WednesdayPMStart As DateTime?
    ReadOnly Property WednesdayPMFinish As DateTime?

    ReadOnly Property ThursdayAM As Boolean
    ReadOnly Property ThursdayAMStart As DateTime?
    ReadOnly Property ThursdayAMFinish As DateTime?
    ReadOnly Property ThursdayPM As Boolean
    ReadOnly Property ThursdayPMStart As DateTime?
    ReadOnly Property ThursdayPMFinish As DateTime?

    ReadOnly Property FridayAM As Boolean
    ReadOnly Property FridayAMStart As DateTime?
    ReadOnly Property FridayAMFinish As DateTime?
    ReadOnly Property FridayPM As Boolean
    ReadOnly Property FridayPMStart As DateTime?
    ReadOnly Property FridayPMFinish As DateTime?

    ReadOnly Property SaturdayAM As Boolean
    ReadOnly Property SaturdayAMStart As DateTime?
    ReadOnly Property SaturdayAMFinish As DateTime?
    ReadOnly Property SaturdayPM As Boolean
    ReadOnly Property SaturdayPMStart As DateTime?
    ReadOnly Property SaturdayPMFinish As DateTime?
End Interface
