' Declares part of a designer-generated record-card form derived from frmRecordCardBase, holding
' its editor, check-box, label, tab-page and Tortenix controls, its private per-record state
' fields and three public events. Only declarations appear here, so every field keeps its type's
' default until assigned.
Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPupil
    Inherits frmRecordCardBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets methods bind to their events through Handles clauses, and
    ''' assigning a new instance to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents txtDietaryNeeds As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMedicalNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkSEN As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDisability As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixEvents1 As TortenixEvents
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixPupilReport1 As TortenixPupilReport
    Friend WithEvents TortenixResourceHireLoan1 As TortenixResourceHireLoan
    Friend WithEvents lblPupilNo As Infragistics.Win.Misc.UltraLabel

    Private tblPupil As Tortenix.DataObject.Models.tblPupil
    Private DNS1 As String
    Private UID1 As String
    Private PWD1 As String
    Private VEW1 As String

    ''' <summary>
    ''' These Integer fields start at zero until assigned.
    ''' </summary>
    Private CurTBBRef As Integer
    Private CurPupilSchool As System.Guid
    Private CurResourceHire As Integer
    Private CurSelectedApplication As Integer

    ''' <summary>
    ''' All of these flags start as False for each new form instance.
    ''' </summary>
    Private TuitionLoaded As Boolean
    Private EventsLoaded As Boolean
    Private ApplicationsLoaded As Boolean
    Private SubscriptionsLoaded As Boolean
    Private WaitingListLoaded As Boolean
    Private GroupsLoaded As Boolean
    Private ResourceHiresLoaded As Boolean
    Private ExamsLoaded As Boolean
    Private PupilPayersLoaded As Boolean
    Private CorrespondenceLoaded As Boolean
    Private ReportsLoaded As Boolean
    Private AddressChanged As Boolean
    ''' <summary>
    ''' This starts as Guid.Empty until a value is assigned.
    ''' </summary>
    Private m_PupilID As Guid
    Private m_ResourceUserAccessRight As Integer
    Private NumberEntered As Boolean
    Private ProfileDisplayed As Boolean

    ''' <summary>
    ''' Both stopwatches are Nothing until an instance is created, so using them earlier throws
    ''' NullReferenceException.
    ''' </summary>
    Private sw1 As Stopwatch
    Private sw2 As Stopwatch

    ''' <summary>
    ''' RaiseEvent on these does nothing when no handler is attached.
    ''' </summary>
    Public Event PupilChanged As PupilChangedEventHandler
    Public Event PupilCreated As PupilCreatedEventHandler
    Public Event UpdateContact As UpdateContactEventHandler

    Private ConvertFromContact As Boolean

End Class
