' Declares the controls and private state of a partial form derived from frmRecordCardBase:
' Infragistics editors and labels for three contacts and a business number, tab pages hosting
' resource-hire and user-access controls, Boolean flags, access levels, stopwatches and an
' UpdateContact event.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPupilPayer
    Inherits frmRecordCardBase

    'Required by the Windows Form Designer

    Friend WithEvents txtThirdContact As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblThirdContact As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPrimaryContact As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSecondaryContact As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSecondaryContact As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrimaryContact As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents TortenixResourceHireLoan1 As TortenixResourceHireLoan
    Friend WithEvents txtBusinessNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixUserAccess1 As TortenixUserAccess

    Private tblDebtor As tblDebtor
    ''' <summary>
    ''' Holds Guid.Empty until it is assigned.
    ''' </summary>
    Private m_Debtor As Guid


    Private CurSelectedApplication As Integer
    ''' <summary>
    ''' These Boolean flags, and the ones below, start as False until set.
    ''' </summary>
    Private AddressChanged As Boolean
    Private SummonLoaded As Boolean

    ''' <summary>
    ''' These access levels start at 0 until assigned.
    ''' </summary>
    Private m_DebtorDirectDebitUserAccess As Integer
    Private m_DebtorLedgerUserAccess As Integer
    Private m_DebtorRemissionUserAccess As Integer
    Private NumberEntered As Boolean
    Private ProfileLoaded As Boolean
    Private ResourceHiresLoaded As Boolean
    ''' <summary>
    ''' Both stopwatches stay Nothing until an instance is assigned.
    ''' </summary>
    Private sw1 As Stopwatch
    Private sw2 As Stopwatch

    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached.
    ''' </summary>
    Public Event UpdateContact As UpdateContactEventHandler

    Private ConvertFromContact As Boolean
End Class
