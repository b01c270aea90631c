' Declares the state of a designer-generated school record card form derived from
' frmRecordCardBase: Boolean flags, two integer access levels, four string fields, the school and
' finance parameter model records, and a public UpdateContact event other code can handle.
Imports System.Net.Mail
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Tortenix.CoreV4
Imports Tortenix.Dashboard.ClasterDataSetTableAdapters
Imports Tortenix.Dashboard.tblProspectusTableAdapters
Imports Tortenix.Dashboard.tblProspectusTermTableAdapters
Imports Tortenix.DataObject
Imports Tortenix.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSchool
	Inherits Tortenix.Dashboard.frmRecordCardBase

#Region "Windows Form Designer generated code "

	'Required by the Windows Form Designer
#End Region

    ''' <summary>
    ''' Like any Visual Basic Boolean field, these flags start as False when the form is constructed
    ''' and stay so until code sets them.
    ''' </summary>
    Private ScheduleDisplayed As Boolean
    Private LedgerDisplayed As Boolean
    Private SchoolDisplayed As Boolean
    Private ProspectusDisplayed As Boolean
    Private HireDetailsDisplayed As Boolean
    Private AppointmentDisplayed As Boolean
    Private PositionDisplayed As Boolean
    Private CompositionDisplayed As Boolean
    Private CorrespondenceDisplayed As Boolean
    Private ProfileDisplayed As Boolean
    Private MeetingDisplayed As Boolean
    Private OfstedDisplayed As Boolean
    Private SchoolBillingAdjustmentsDisplayed As Boolean
    ''' <summary>
    ''' Both access levels start at 0 until assigned.
    ''' </summary>
    Private m_SchoolLedgerUserAccess As Integer
    Private m_SchoolBillingAdjUserAccess As Integer
    ''' <summary>
    ''' These four strings start as Nothing, not an empty string, until assigned.
    ''' </summary>
    Private DNS As String
    Private UID As String
    Private PWD As String
    Private VEW As String
    ''' <summary>
    ''' Both model references are Nothing until assigned, so reading their members must wait until
    ''' they are set.
    ''' </summary>
    Private tblSchool As Tortenix.DataObject.Models.tblSchool
    Private m_tblParameterFinance As Tortenix.DataObject.Models.tblParameterFinance
    ''' <summary>
    ''' Handlers must match UpdateContactEventHandler; raising the event with no handler attached
    ''' does nothing.
    ''' </summary>
    Public Event UpdateContact As UpdateContactEventHandler
    Private ConvertFromContact As Boolean
End Class
