' Contract each plugin fulfils so the host can query its identity and licence, fill and search
' Infragistics grids and combos, open forms, resolve publish methods and run processes with
' callbacks. Most methods take a string function key that selects which of the plugin's features
' the call is for.
Imports Tortenix.DataObject
Imports System.IO
Imports System.Data.DataView
Imports Tortenix.Connector
Imports Tortenix.Manager.Proxy
Imports Microsoft.VisualBasic

Imports System
Imports System.Data.SqlClient


Imports System.Data.Common
Imports System.Collections.Generic

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinScheduleInfo
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc

Public Interface IPluginDefinitionInterface

	ReadOnly Property PluginName As String
	ReadOnly Property Key As String
	ReadOnly Property Version As Version

	ReadOnly Property PluginLicenceID() As Integer


	Function GetTipOfTheDay() As Stream

	Function GetLines(ByVal FunctionKey As String, ByVal dgList As UltraGrid, ByVal cboRecordList As UltraCombo, ByVal MenuDockingManager As UltraToolbarsManager, ByVal Searchinfo As DashboardSearch) As Boolean
	Function DisplayLines(ByVal FunctionKey As String, ByVal SubFunctionKey As String, ByVal dgList As UltraGrid) As Boolean
	Function IsEnabled(ByVal FunctionKey As String) As Boolean
	Function DashboardSearchInfo(ByVal FunctionKey As String, ByVal MenuDockingManager As UltraToolbarsManager, ByVal dgList As UltraGrid) As DashboardSearch
	Function FunctionName(ByVal Value As String) As String

	Function ExtractData(ByVal FunctionKey As String, ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String) As Boolean
	Function GetCommunicationInfo(ByVal tblName As String) As List(Of CommunicationInfo)

	Function RunDatabaseSetUpWizard() As Boolean

	''' <summary>
	''' SendText is ByRef, so the method hands back a second result through it alongside the publish
	''' method.
	''' </summary>
	Function ResolveDefaultPublishMethod(ByVal RecipientID As Guid, ByVal PublishDocumentKey As String, ByRef SendText As Boolean) As Common.PublishMethodEnum

	''' <summary>
	''' With no As clause, this and GetSearchInfoLines return Object, so callers must cast the
	''' result.
	''' </summary>
	Function GetIPPhoneCaller(ByVal PhoneNo As String)
	Function GetSearchInfoLines(ByVal FunctionKey As String, ByVal Searchinfo As DashboardSearch, ByVal DefaultList As Object)

	Sub SearchLookup(ByVal FunctionKey As String, ByVal cboRecordList As UltraCombo)
	''' <summary>
	''' Callbacks are typed as System.Delegate, so the compiler doesn't check their signatures; they
	''' must be invoked with DynamicInvoke or cast to the expected delegate type.
	''' </summary>
	Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal id As Guid, ByVal dGetReportParameters As System.Delegate)

	Sub DisplayForms(ByVal FunctionKey As String, ByVal Param As String, ByVal id As Guid, ByVal dspType As formDisplayType, ByVal LookupViewDatasource As Object)
	Sub DisplayIPPhoneContact(ByVal frmCallInstance As Object, ByVal ContactID As Guid)

	Sub LoadParameters()
	''' <summary>
	''' BackgroundElapseMinutes is a whole number of minutes; the three callbacks follow the same
	''' untyped-delegate rule as PrintFromRecordCard.
	''' </summary>
	Sub RunBackgroundProcesses(ByVal BackgroundElapseMinutes As Integer, ByVal ProcessStartCallBack As System.Delegate, ByVal ProgressCallBack As System.Delegate, ByVal ProcessCompleteCallBack As System.Delegate)
	Sub RunProcess(ByVal ProcessName As String, ByVal ProgressCallBack As System.Delegate, ByVal ProcessCompleteCallBack As System.Delegate)


End Interface
