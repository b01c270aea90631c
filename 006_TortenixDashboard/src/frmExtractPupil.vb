' Declares the fields of a partial, designer-generated extract form based on frmBase and
' implementing IExtract: subscription filter buttons and radio options, check boxes for notes and
' user fields, and private lookup lists.
#Region " Includes "

Imports Tortenix.Manager.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.Models
Imports Tortenix.DataObject
Imports Newtonsoft.Json
Imports Infragistics.Win.UltraWinGrid

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExtractPupil
    Inherits Tortenix.CoreV4.frmBase
    Implements IExtract

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so this button and the other controls below can be wired to handlers
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents btnSubscriptionAddAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSubscriptionAdd As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' Four RadioButton fields offer the subscription choices not attended, any, specific and not
    ''' relevant.
    ''' </summary>
    Friend WithEvents rdoSubscriptionNotAttend As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSubscriptionAny As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSubscriptionSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSubscriptionNotRelevant As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor

#Region "Declarations"

    ''' <summary>
    ''' Has no initializer, so it holds Nothing until some code assigns it.
    ''' </summary>
    Private MenuCaption As String

    ''' <summary>
    ''' These lookup lists have no initializer and start as Nothing, so any code that reads one
    ''' before it is filled must allow for Nothing.
    ''' </summary>
    Private m_listGroupLookup As List(Of dtoGroupLookup)
    Private m_listSubscriptionLookup As List(Of dtoSubscriptionLookup)
    Private m_listSchoolLookup As List(Of dtoSchoolLookup)
    Private m_listCentreLookup As List(Of dtoCentreLookup)
    ''' <summary>
    ''' Holds dtoEventShortLookup items, while each other list holds the lookup type named after it.
    ''' </summary>
    Private m_listEventLookup As List(Of dtoEventShortLookup)

#End Region

End Class
