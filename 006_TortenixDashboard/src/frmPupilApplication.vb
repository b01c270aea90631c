' Declares the form's private state: term and academic-year date ranges, session count, mode
' flags, the activity plan and its venues, teacher lookups, a search form and parameters.
Imports Tortenix.DataObject
Imports Tortenix.DataAccess
Imports Tortenix.Core
Imports Tortenix.Functions.Dates
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models

Partial Public Class frmPupilApplication
#Region "Declarations"

    Private CurrentTermStarts As Date
    Private CurrentTermEnds As Date
    Private NoOfSessions As Integer
    Private m_tblPupilApplication As tblPupilApplication
    Private StandAloneMode As Boolean
    ''' <summary>
    ''' Like StandAloneMode, this starts False until set.
    ''' </summary>
    Private DoRecalculation As Boolean

    ''' <summary>
    ''' As an Int16 the year cannot exceed 32767; the term below, a Byte, ranges 0 to 255.
    ''' </summary>
    Private AcademicYear As Int16

    Private AcademicTerm As Byte

    ''' <summary>
    ''' This stays Guid.Empty until assigned.
    ''' </summary>
    Private m_ActivityPlanID As Guid

    Private m_tblActivityPlan As tblActivityPlan
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)

    Private m_AcademicYearFromDate As Date
    Private m_AcademicYearToDate As Date

    ''' <summary>
    ''' Non-generic, so values come back as Object and need casting.
    ''' </summary>
    Private m_htTeachers As Hashtable

    ''' <summary>
    ''' In expressions inside this class, frmSearch names this field rather than the type.
    ''' </summary>
    Private frmSearch As frmSearch

    Private mParameterEducation As tblParameterEducation
    Private mParameterFinance As tblParameterFinance

#End Region
End Class
