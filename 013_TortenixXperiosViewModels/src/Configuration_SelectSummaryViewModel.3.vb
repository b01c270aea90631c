' Exposes each configuration column of the wrapped ItemModel as a bindable property, and adds for
' each column a label, a visibility flag and, for most, a tooltip for the editor. Getters read
' straight through to ItemModel, returning fixed placeholders in design mode and the type's
' default when no model is attached. Setters write through ChangePropertyValue, then flag the
' model, this view model and, when attached, the parent collection as modified, and finally report
' the previous value through PropertyModified. Label and tooltip text try a user override first
' and then fall back to the language table with a built-in English default. Visibility follows the
' same order: a user rule first, then a per-view-mode rule.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Partial Public Class Configuration_SelectSummaryViewModel
  Inherits ListItemBaseViewModel

#Region "FinancialYearStartMonth"
  ''' <summary>
  ''' Integer column, tagged with the tblConfiguration table and its column name. No MaxLength is
  ''' given, unlike the text columns below.
  ''' </summary>
  <VSEditor("tblConfiguration", "FinancialYearStartMonth")>
Public Property FinancialYearStartMonth As Integer
    Get
      ' Design mode returns before ItemModel is read, so the designer always sees 1 whether or not
      ' a model exists.
      If Bootstrapper.IsDesignMode Then Return 1
      ' Returning Nothing from an Integer getter yields 0, so a view model with no ItemModel reads
      ' as 0, and the Visible rule below treats that 0 as empty.
      If ItemModel IsNot Nothing Then Return ItemModel.FinancialYearStartMonth Else Return Nothing
    End Get
    Set(value As Integer)
      ' Integer values cannot be Nothing, so only the model is checked. With no ItemModel the
      ' assignment is dropped without any notification or modified flag.
      If ItemModel IsNot Nothing Then
      ' Read before ChangePropertyValue runs so that PropertyModified gets the value from before
      ' the edit. For example, entering 7 over a stored 4 reports 4.
      Dim oldvalue As Integer = ItemModel.FinancialYearStartMonth
        ' Change notification is raised only when ChangePropertyValue returns True. The
        ' bookkeeping below runs either way.
        If ChangePropertyValue(Of Integer)(ItemModel.FinancialYearStartMonth, value, "FinancialYearStartMonth") Then
          RaisePropertyChanged("FinancialYearStartMonth")
        End If

        ' Runs even when ChangePropertyValue returned False, so writing the same value back still
        ' marks the model, this view model and the collection as modified.
        ItemModel.MarkAsModified()

        ' ParentCollection is touched only while Attached is True. A detached item sets only its
        ' own Modified flag.
        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' Called last, after every modified flag is set, so whatever PropertyModified does already
        ' sees the item marked as modified.
        PropertyModified(Of Integer)("FinancialYearStartMonth", oldvalue, True)

      End If
    End Set
  End Property
  ''' <summary>
  ''' When UserGetLabelDsc returns True, SDesc is returned as it stands after that call. Otherwise
  ''' the language table is asked for the key "FinancialYearStartMonth", with "Financial Year Start
  ''' Month" as the fallback text.
  ''' </summary>
  Public ReadOnly Property FinancialYearStartMonth_Label As String
    Get
      ' Starts as an empty string, so a True result that leaves SDesc unchanged still returns ""
      ' rather than Nothing.
      Dim SDesc As String = ""
      If UserGetLabelDsc("FinancialYearStartMonth", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("FinancialYearStartMonth", "Financial Year Start Month")
      End If
      Return SDesc
      End Get
  End Property
  ''' <summary>
  ''' An explicit Hide or Show from UserCodeCheckVisibility wins. Notspecified falls through to the
  ''' view-mode rule, and any other result hides the field.
  ''' </summary>
  Public ReadOnly Property FinancialYearStartMonth_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FinancialYearStartMonth")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' Comparing an Integer with Nothing compares it with 0. In Edit mode a stored 0
              ' therefore hides the field, while 7 shows it.
              If FinancialYearStartMonth = Nothing Then Return False
              Return True
            ' Every view mode other than Edit shows the field whatever its value.
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' UserDefinedToolTip is tried first. An empty result falls back to the language table under the
  ''' column name with a "_ToolTip" suffix.
  ''' </summary>
  Public ReadOnly Property FinancialYearStartMonth_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("FinancialYearStartMonth")
      ' In VB a string compared with "" is also True when it is Nothing, so both an empty override
      ' and a missing override take the fallback.
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("FinancialYearStartMonth_ToolTip", "Enter Financial Year Start Month")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'FinancialYearStartMonth

#Region "FromEmail"
  ''' <summary>
  ''' Text column, limited to 128 characters by the attribute. In design mode the getter returns the
  ''' literal "(FromEmail Value)", and with no model it returns Nothing.
  ''' </summary>
  <VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
Public Property FromEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.FromEmail Else Return Nothing
    End Get
    Set(value As String)
      ' Unlike the numeric setters, a Nothing value is ignored entirely: no write, no notification
      ' and no modified flag. An empty string is not Nothing, so it still goes through.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      ' Holds the text from before the edit so PropertyModified can report it once the new value
      ' is written.
      Dim oldvalue As String = ItemModel.FromEmail
        If ChangePropertyValue(Of String)(ItemModel.FromEmail, value, "FromEmail") Then
          RaisePropertyChanged("FromEmail")
        End If

        ' The same change tracking as the other columns, and likewise it is not gated on
        ' ChangePropertyValue's result.
        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("FromEmail", oldvalue, True)

      End If
    End Set
  End Property
  ''' <summary>
  ''' The label resolves in the same order as the other columns, with "From Email" as the fallback
  ''' text.
  ''' </summary>
  Public ReadOnly Property FromEmail_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("FromEmail", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property FromEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FromEmail")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' Because = "" is also True for Nothing, in Edit mode an empty address and an unset
              ' address both hide the field.
              If FromEmail = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The tooltip resolves as for the other columns; the built-in fallback here is "Enter From
  ''' Email".
  ''' </summary>
  Public ReadOnly Property FromEmail_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("FromEmail")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("FromEmail_ToolTip", "Enter From Email")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'FromEmail

#Region "FTPHost"
  ''' <summary>
  ''' Text column with a 128-character limit, following the same read, write and change-tracking
  ''' path as FromEmail.
  ''' </summary>
  <VSEditor("tblConfiguration", "FTPHost", MaxLength:=128)>
Public Property FTPHost As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FTPHost Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.FTPHost Else Return Nothing
    End Get
    Set(value As String)
      ' Assigning Nothing leaves the stored host unchanged, and nothing is reported.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim oldvalue As String = ItemModel.FTPHost
        If ChangePropertyValue(Of String)(ItemModel.FTPHost, value, "FTPHost") Then
          RaisePropertyChanged("FTPHost")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("FTPHost", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property FTPHost_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("FTPHost", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("FTPHost", "FTPHost")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property FTPHost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FTPHost")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' In Edit mode an empty or unset host hides the field under the Notspecified rule.
              ' Any non-empty text shows it.
              If FTPHost = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property FTPHost_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("FTPHost")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("FTPHost_ToolTip", "Enter FTPHost")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'FTPHost

#Region "FTPPassword"
  ''' <summary>
  ''' Text column with a 128-character limit. It goes through the same getter, setter and
  ''' PropertyModified path as the other text columns, so the previous value is passed on like any
  ''' other column.
  ''' </summary>
  <VSEditor("tblConfiguration", "FTPPassword", MaxLength:=128)>
Public Property FTPPassword As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FTPPassword Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.FTPPassword Else Return Nothing
    End Get
    Set(value As String)
      ' As with the other text setters, Nothing is ignored and an empty string is written.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim oldvalue As String = ItemModel.FTPPassword
        If ChangePropertyValue(Of String)(ItemModel.FTPPassword, value, "FTPPassword") Then
          RaisePropertyChanged("FTPPassword")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("FTPPassword", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property FTPPassword_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("FTPPassword", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("FTPPassword", "FTPPassword")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property FTPPassword_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FTPPassword")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' In Edit mode, under Notspecified, the field is hidden while the stored value is
              ' empty or unset.
              If FTPPassword = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property FTPPassword_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("FTPPassword")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("FTPPassword_ToolTip", "Enter FTPPassword")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'FTPPassword

#Region "FTPPort"
  ''' <summary>
  ''' Long column. The getter returns 1 in design mode, and 0 (from Nothing) when no model is
  ''' attached.
  ''' </summary>
  <VSEditor("tblConfiguration", "FTPPort")>
Public Property FTPPort As Long
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.FTPPort Else Return Nothing
    End Get
    Set(value As Long)
      ' No value check is made, so any Long, including 0 or a negative number, is passed to
      ' ChangePropertyValue.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Long = ItemModel.FTPPort
        If ChangePropertyValue(Of Long)(ItemModel.FTPPort, value, "FTPPort") Then
          RaisePropertyChanged("FTPPort")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Long)("FTPPort", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property FTPPort_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("FTPPort", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("FTPPort", "FTPPort")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property FTPPort_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FTPPort")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' A Long compared with Nothing is compared with 0. In Edit mode a port of 0 hides
              ' the field, while 21 shows it.
              If FTPPort = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property FTPPort_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("FTPPort")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("FTPPort_ToolTip", "Enter FTPPort")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'FTPPort

#Region "FTPUsername"
  ''' <summary>
  ''' Text column with a 128-character limit, following the same path as the other text columns.
  ''' </summary>
  <VSEditor("tblConfiguration", "FTPUsername", MaxLength:=128)>
Public Property FTPUsername As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FTPUsername Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.FTPUsername Else Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value leaves the stored name unchanged and raises nothing.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim oldvalue As String = ItemModel.FTPUsername
        If ChangePropertyValue(Of String)(ItemModel.FTPUsername, value, "FTPUsername") Then
          RaisePropertyChanged("FTPUsername")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("FTPUsername", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property FTPUsername_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("FTPUsername", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("FTPUsername", "FTPUsername")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property FTPUsername_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FTPUsername")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' In Edit mode, an empty or unset user name hides the field unless a user rule says
              ' Show.
              If FTPUsername = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property FTPUsername_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("FTPUsername")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("FTPUsername_ToolTip", "Enter FTPUsername")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'FTPUsername

#Region "InstallmentOption"
  ''' <summary>
  ''' The attribute sets MaxLength to 1, so this column holds a single character. The getter and
  ''' setter follow the same text pattern as above.
  ''' </summary>
  <VSEditor("tblConfiguration", "InstallmentOption", MaxLength:=1)>
Public Property InstallmentOption As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(InstallmentOption Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.InstallmentOption Else Return Nothing
    End Get
    Set(value As String)
      ' Nothing is ignored here too. Assigning "" still runs the full change-tracking sequence.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
      Dim oldvalue As String = ItemModel.InstallmentOption
        If ChangePropertyValue(Of String)(ItemModel.InstallmentOption, value, "InstallmentOption") Then
          RaisePropertyChanged("InstallmentOption")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("InstallmentOption", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property InstallmentOption_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("InstallmentOption", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property InstallmentOption_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InstallmentOption")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' In Edit mode an empty option hides the field, and any one-character value shows
              ' it.
              If InstallmentOption = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The tooltip falls back to "Enter Installment Option" when no user tooltip is set.
  ''' </summary>
  Public ReadOnly Property InstallmentOption_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("InstallmentOption")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'InstallmentOption

#Region "Language"
  ''' <summary>
  ''' Guid column. In design mode the getter returns a Guid parsed from a fixed literal, so
  ''' ItemModel is never read there.
  ''' </summary>
  <VSEditor("tblConfiguration", "Language")>
Public Property Language As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returning Nothing from a Guid getter yields the default Guid value, not a null reference.
      If ItemModel IsNot Nothing Then Return ItemModel.Language Else Return Nothing
    End Get
    Set(value As Guid)
      ' Guid is a value type, so only the model is checked before writing.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Guid = ItemModel.Language
        If ChangePropertyValue(Of Guid)(ItemModel.Language, value, "Language") Then
          RaisePropertyChanged("Language")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' The previous Guid is passed on like the other columns' old values, after all modified
        ' flags are set.
        PropertyModified(Of Guid)("Language", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property Language_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("Language", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("Language", "Language")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property Language_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Language")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            ' No value test is made in Edit mode, so under Notspecified the Language field is
            ' shown in every view mode, whatever Guid it holds.
            Case ViewModeEnum.Edit
          Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Language_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("Language")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("Language_ToolTip", "Enter Language")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'Language

#Region "Modules"
  ''' <summary>
  ''' Integer column. In design mode the getter returns 1, and with no model it returns 0.
  ''' </summary>
  <VSEditor("tblConfiguration", "Modules")>
Public Property Modules As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.Modules Else Return Nothing
    End Get
    Set(value As Integer)
      ' Any Integer is accepted, including 0 and negative values.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Integer = ItemModel.Modules
        If ChangePropertyValue(Of Integer)(ItemModel.Modules, value, "Modules") Then
          RaisePropertyChanged("Modules")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Integer)("Modules", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property Modules_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("Modules", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("Modules", "Modules")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property Modules_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Modules")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' In Edit mode a Modules value of 0 hides the field, while any non-zero value, such
              ' as 3, shows it.
              If Modules = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Modules_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("Modules")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("Modules_ToolTip", "Enter Modules")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'Modules

#Region "NoOfTerms"
  ''' <summary>
  ''' Integer column with the same getter defaults as Modules: 1 in design mode and 0 with no model.
  ''' </summary>
  <VSEditor("tblConfiguration", "NoOfTerms")>
Public Property NoOfTerms As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.NoOfTerms Else Return Nothing
    End Get
    Set(value As Integer)
      ' Writes go through only while an ItemModel is attached.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Integer = ItemModel.NoOfTerms
        If ChangePropertyValue(Of Integer)(ItemModel.NoOfTerms, value, "NoOfTerms") Then
          RaisePropertyChanged("NoOfTerms")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Integer)("NoOfTerms", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property NoOfTerms_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("NoOfTerms", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("NoOfTerms", "No Of Terms")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property NoOfTerms_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("NoOfTerms")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' Under Notspecified in Edit mode, NoOfTerms = 0 hides the field, and 2 shows it.
              If NoOfTerms = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property NoOfTerms_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("NoOfTerms")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("NoOfTerms_ToolTip", "Enter No Of Terms")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'NoOfTerms

#Region "ProcessAbsenceNotifications"
  ''' <summary>
  ''' Boolean column. The getter returns False in design mode, and with no model Nothing also
  ''' becomes False.
  ''' </summary>
  <VSEditor("tblConfiguration", "ProcessAbsenceNotifications")>
Public Property ProcessAbsenceNotifications As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.ProcessAbsenceNotifications Else Return Nothing
    End Get
    Set(value As Boolean)
      ' Both True and False are written, since a Boolean cannot be Nothing.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Boolean = ItemModel.ProcessAbsenceNotifications
        If ChangePropertyValue(Of Boolean)(ItemModel.ProcessAbsenceNotifications, value, "ProcessAbsenceNotifications") Then
          RaisePropertyChanged("ProcessAbsenceNotifications")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' The old Boolean is reported even when the new value equals it, because this call is not
        ' gated on ChangePropertyValue's result.
        PropertyModified(Of Boolean)("ProcessAbsenceNotifications", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property ProcessAbsenceNotifications_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("ProcessAbsenceNotifications", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("ProcessAbsenceNotifications", "Process Absence Notifications")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property ProcessAbsenceNotifications_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ProcessAbsenceNotifications")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            ' No Nothing test is made for this Boolean. Such a test would match every False value,
            ' so in Edit mode the checkbox is shown whether it is ticked or not.
            Case ViewModeEnum.Edit
          Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ProcessAbsenceNotifications_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("ProcessAbsenceNotifications")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("ProcessAbsenceNotifications_ToolTip", "Enter Process Absence Notifications")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'ProcessAbsenceNotifications

#Region "PublishCalendarContactCategory"
  ''' <summary>
  ''' Integer column. The getter returns 1 in design mode and 0 when no model is attached.
  ''' </summary>
  <VSEditor("tblConfiguration", "PublishCalendarContactCategory")>
Public Property PublishCalendarContactCategory As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.PublishCalendarContactCategory Else Return Nothing
    End Get
    Set(value As Integer)
      ' No range check is made here. Any Integer reaches ChangePropertyValue.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Integer = ItemModel.PublishCalendarContactCategory
        If ChangePropertyValue(Of Integer)(ItemModel.PublishCalendarContactCategory, value, "PublishCalendarContactCategory") Then
          RaisePropertyChanged("PublishCalendarContactCategory")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Integer)("PublishCalendarContactCategory", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property PublishCalendarContactCategory_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("PublishCalendarContactCategory", SDesc) = False Then
        SDesc = XperiosLanguage.GetLanguageString("PublishCalendarContactCategory", "Publish Calendar Contact Category")
      End If
      Return SDesc
      End Get
  End Property
  Public ReadOnly Property PublishCalendarContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PublishCalendarContactCategory")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
              ' In Edit mode a category of 0 hides the field under Notspecified, and any non-zero
              ' number shows it.
              If PublishCalendarContactCategory = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PublishCalendarContactCategory_ToolTip As String
    Get
      Dim SDesc As String = UserDefinedToolTip("PublishCalendarContactCategory")
      If SDesc = "" Then
        SDesc = XperiosLanguage.GetLanguageString("PublishCalendarContactCategory_ToolTip", "Enter Publish Calendar Contact Category")
      End If
      Return SDesc
      End Get
  End Property
#End Region 'PublishCalendarContactCategory

#Region "PupilConsent1"
  ''' <summary>
  ''' Boolean column, with False returned in design mode and when no model is attached. This region
  ''' provides the value, the label and the visibility flag.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent1")>
Public Property PupilConsent1 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.PupilConsent1 Else Return Nothing
    End Get
    Set(value As Boolean)
      ' Both True and False values are written, and the change tracking runs for each.
      If ItemModel IsNot Nothing Then
      Dim oldvalue As Boolean = ItemModel.PupilConsent1
        If ChangePropertyValue(Of Boolean)(ItemModel.PupilConsent1, value, "PupilConsent1") Then
          RaisePropertyChanged("PupilConsent1")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Boolean)("PupilConsent1", oldvalue, True)

      End If
    End Set
  End Property
  Public ReadOnly Property PupilConsent1_Label As String
    Get
      Dim SDesc As String = ""
      If UserGetLabelDsc("PupilConsent1", SDesc) = False Then
        ' The built-in fallback label is "Pupil Consent 1", used only when UserGetLabelDsc returns
        ' False.
        SDesc = XperiosLanguage.GetLanguageString("PupilConsent1", "Pupil Consent 1")
      End If
      Return SDesc
      End Get
  End Property
  ''' <summary>
  ''' The same order of user rule first, then view mode, applies here.
  ''' </summary>
  Public ReadOnly Property PupilConsent1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent1")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case ViewModeEnum.Edit
          ' As with the other Booleans, Edit mode applies no value test, so an unticked consent is
          ' still shown.
          Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region 'PupilConsent1

End Class
