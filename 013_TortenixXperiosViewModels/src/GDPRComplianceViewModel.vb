' Drives a data-protection settings dialog: a fixed table of data types with their anonymise and
' destroy periods, the list of period choices, and localized captions for the dialog's fields. The
' constructor sets the first tab and dialog name, builds the toolbar through the DefineMenuToolBar
' override, then fills both lists in memory. Nothing here loads or saves those lists. Every
' caption property asks XperiosLanguage for a key and falls back to built-in English text. An
' empty partial TuitionInviteViewModel deriving from ListModifyItemBaseViewModel is declared
' alongside.
Imports Tortenix.Xperios.Core
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
  Inherits ListModifyItemBaseViewModel

End Class
Public Class GDPRComplianceViewModel
  Inherits DialogViewModel
  ''' <summary>
  ''' One row of the retention table, held as three plain strings; several rows built in the
  ''' constructor carry an empty Anomynise value.
  ''' </summary>
  Public Class DataRetension
    Public Property DataType As String
    Public Property Anomynise As String
    Public Property Destroy As String
  End Class
  ''' <summary>
  ''' A plain List raises no collection-change notifications, so a bound view sees only the rows
  ''' present when it reads the property.
  ''' </summary>
  Public Property DataRetensionList As List(Of DataRetension)
  ''' <summary>
  ''' Period choices offered for the table's columns; the first entry is blank, so a blank option is
  ''' listed ahead of the timed periods.
  ''' </summary>
  Public Property RetensionPeriods As List(Of String)

  ''' <summary>
  ''' Each caption is looked up again on every read, passing a resource key and the English text to
  ''' use when the key is absent.
  ''' </summary>
  Public ReadOnly Property DataRetensionPolicy_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DataRetensionPolicy_Label", "Data Retension Policy")
    End Get
  End Property
  Public ReadOnly Property DataRetensionPolicy_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DataRetensionPolicy_ToolTip", "Maintain a list of Retension Policies")
    End Get
  End Property
  Public ReadOnly Property DataType_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DataType_Label", "Data Type")
    End Get
  End Property
  Public ReadOnly Property Anomynise_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("Anomynise_Label", "Anomynise")
    End Get
  End Property
  Public ReadOnly Property Destroy_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("Destroy_Label", "Destroy")
    End Get
  End Property
  Public ReadOnly Property ShareData_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ShareData_Label", "Share Anonymised Statistical Data with the following Groups")
    End Get
  End Property
  ''' <summary>
  ''' The resource key read here is AllXperiosUsers_Label, not the property's own name.
  ''' </summary>
  Public ReadOnly Property AllEnsembleUsers_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AllXperiosUsers_Label", "All Xperios Users")
    End Get
  End Property
  Public ReadOnly Property IndependentTrustsGroup_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("IndependentTrustsGroup_Label", "Independant Trusts Group")
    End Get
  End Property
  Public ReadOnly Property ListeningHub_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ListeningHub_Label", "The listening Hub")
    End Get
  End Property
  Public ReadOnly Property ProgressiveGroup_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ProgressiveGroup_Label", "Progressive Music Service Group")
    End Get
  End Property
  Public ReadOnly Property ArtsCouncil_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ArtsCouncil_Label", "Share Data with Arts Council")
    End Get
  End Property
  Public ReadOnly Property AllowDataPullDown_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AllowDataPullDown_Label", "Allow Arts Council to pull down Anonymised Statistical Data")
    End Get
  End Property
  Public ReadOnly Property AllowAnnualReport_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AllowAnnualReport_Label", "Allow Arts Council to take annual report data")
    End Get
  End Property

  ''' <summary>
  ''' The toolbar is built before the lists are filled; the override appends to ToolBarItems after
  ''' the base class has populated it.
  ''' </summary>
  Public Sub New()
    SelectedTabIndex = 0
    DialogName = "GDPR Compliance"
    DefineMenuToolBar()

    ' Six sample rows are created in fixed order, and the DataGrid-style binding shows them in
    ' that order.
    DataRetensionList = New List(Of DataRetension)
    DataRetensionList.Add(New DataRetension() With {.DataType = "Applications (Unsuccessful)", .Anomynise = "", .Destroy = "While Active plus 1"})
    DataRetensionList.Add(New DataRetension() With {.DataType = "Applications (Successful)", .Anomynise = "", .Destroy = "While Active plus 1"})
    DataRetensionList.Add(New DataRetension() With {.DataType = "Pupil Records", .Anomynise = "While Active plus 3", .Destroy = "While Active plus 10"})
    DataRetensionList.Add(New DataRetension() With {.DataType = "Tuition Data", .Anomynise = "While Active plus 1", .Destroy = "While Active plus 10"})
    DataRetensionList.Add(New DataRetension() With {.DataType = "Pupil Attendance", .Anomynise = "While Active plus 1", .Destroy = "While Active plus 5"})
    DataRetensionList.Add(New DataRetension() With {.DataType = "Teacher Records", .Anomynise = "", .Destroy = "While Active plus 3"})

    RetensionPeriods = New List(Of String)
    RetensionPeriods.Add("")
    RetensionPeriods.Add("While Active plus 1 Year")
    RetensionPeriods.Add("While Active plus 2 Year")
    RetensionPeriods.Add("While Active plus 3 Year")
    RetensionPeriods.Add("While Active plus 5 Year")
    RetensionPeriods.Add("While Active plus 7 Year")
    RetensionPeriods.Add("While Active plus 10 Year")

  End Sub
  Private Sub StartProcess()
    Select Case SelectedTabIndex
      Case 0
      Case 1
      Case 2
      Case 3
    End Select
  End Sub
  ''' <summary>
  ''' The base call runs first so ToolBarItems already holds the base items, then the save item is
  ''' appended. Its visibility is decided later, on demand, by the lambda calling ShowToolBarTool
  ''' with the same key. The tooltip fallback text is empty.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    MyBase.DefineMenuToolBar()
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveDetails", .ButtonPath = "SaveRecord", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveChanges_Label", ""), .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveDetails")})
    Return ToolBarItems
  End Function
  ''' <summary>
  ''' Each read builds a fresh instance through the full constructor, so a designer sees the sample
  ''' rows and toolbar.
  ''' </summary>
  Public Shared ReadOnly Property GDPRComplianceViewModel_DesignMode As GDPRComplianceViewModel
    Get
      Return New GDPRComplianceViewModel()
    End Get
  End Property



End Class
