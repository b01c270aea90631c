' Adds a public list of activity plan records and a search form field to the pupil activity plan
' form.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Printing
Imports Tortenix.DataObject.Models
Imports Newtonsoft.Json

Partial Public Class frmPupilActivityPlan
    Inherits Tortenix.CoreV4.frmBase

#Region " Properties "


    Public Property AddedActivityPlanList As List(Of tblActivityPlan)


    ''' <summary>
    ''' Declared WithEvents so that methods of this partial class can handle the search form's
    ''' events with Handles clauses.
    ''' </summary>
    Private WithEvents Searchfrm As frmSearch

#End Region

End Class
