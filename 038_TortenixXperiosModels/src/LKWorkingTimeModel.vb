' Holds one dated weekly working pattern for a contact, as a serializable row keyed by WorkingTime
' and starting at AsFrom. Each weekday from Sunday to Saturday has the same six members: an AM and
' a PM Boolean, each with a nullable start and finish time. The class satisfies ILKRowBaseModel by
' exposing WorkingTime as ID and declaring Archive itself. It has no constructor, so a new
' instance starts with Guid.Empty keys, DateTime.MinValue for AsFrom, every flag False and every
' time Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKWorkingTimeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property WorkingTime As Guid
    <DataMember()>
    Public Property ContactID As Guid
    <DataMember()>
    Public Property AsFrom As DateTime
    ''' <summary>
    ''' The flag and its two times are separate properties that this class never ties together.
    ''' Readers must handle a Nothing start or finish even when the flag is True, and set times even
    ''' when it is False.
    ''' </summary>
    <DataMember()>
    Public Property SundayAM As Boolean
    ''' <summary>
    ''' Times are nullable full DateTime values. Compare them with .HasValue or a null check before
    ''' use, because .Value throws when they are empty.
    ''' </summary>
    <DataMember()>
    Public Property SundayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property SundayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property SundayPM As Boolean
    <DataMember()>
    Public Property SundayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property SundayPMFinish As Nullable(Of DateTime)

    <DataMember()>
    Public Property MondayAM As Boolean
    <DataMember()>
    Public Property MondayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property MondayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property MondayPM As Boolean
    <DataMember()>
    Public Property MondayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property MondayPMFinish As Nullable(Of DateTime)

    <DataMember()>
    Public Property TuesdayAM As Boolean
    <DataMember()>
    Public Property TuesdayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property TuesdayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property TuesdayPM As Boolean
    <DataMember()>
    Public Property TuesdayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property TuesdayPMFinish As Nullable(Of DateTime)

    <DataMember()>
    Public Property WednesdayAM As Boolean
    <DataMember()>
    Public Property WednesdayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property WednesdayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property WednesdayPM As Boolean
    <DataMember()>
    Public Property WednesdayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property WednesdayPMFinish As Nullable(Of DateTime)

    <DataMember()>
    Public Property ThursdayAM As Boolean
    <DataMember()>
    Public Property ThursdayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property ThursdayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property ThursdayPM As Boolean
    <DataMember()>
    Public Property ThursdayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property ThursdayPMFinish As Nullable(Of DateTime)

    <DataMember()>
    Public Property FridayAM As Boolean
    <DataMember()>
    Public Property FridayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property FridayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property FridayPM As Boolean
    <DataMember()>
    Public Property FridayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property FridayPMFinish As Nullable(Of DateTime)

    <DataMember()>
    Public Property SaturdayAM As Boolean
    <DataMember()>
    Public Property SaturdayAMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property SaturdayAMFinish As Nullable(Of DateTime)
    <DataMember()>
    Public Property SaturdayPM As Boolean
    <DataMember()>
    Public Property SaturdayPMStart As Nullable(Of DateTime)
    <DataMember()>
    Public Property SaturdayPMFinish As Nullable(Of DateTime)

    ''' <summary>
    ''' Archive is declared here, not inherited, because it is an interface member of
    ''' ILKRowBaseModel and BaseModel is the base.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID is read-only and returns WorkingTime, so code that uses the interface sees the same key.
    ''' Changing a row's identity means setting WorkingTime.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return WorkingTime
        End Get
    End Property

End Class
