' Declares a read-only view of an SLA change request over an LKSLARequestChangeModel, with the
' required week, day, time and duration.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKSLARequestChangeViewModel
    Inherits ILKBaseViewModel

    Property LKSLARequestChangeModel As LKSLARequestChangeModel

    ReadOnly Property RequestDate As DateTime?
    ReadOnly Property ContactID As Guid
    ReadOnly Property SchoolID As Guid
    ReadOnly Property ActivityPlan As Guid?
    ReadOnly Property Activity As Guid?
    ReadOnly Property RequiredWeekStart As DateTime
    ''' <summary>
    ''' A Byte, so the value lies between 0 and 255, and the interface sets no narrower day range.
    ''' </summary>
    ReadOnly Property RequiredDayNo As Byte
    ''' <summary>
    ''' Nullable while RequiredWeekStart is required, so a request can name a week without a time.
    ''' </summary>
    ReadOnly Property RequiredTime As DateTime?
    ReadOnly Property RequiredDuration As Integer
    ''' <summary>
    ''' Nullable, so Nothing means no actioned date is held.
    ''' </summary>
    ReadOnly Property Actioned As DateTime?
    ReadOnly Property Notes As String

End Interface
