' Exposes the fields of the contact in ReportAuthorisedBy_ContactLK and of the event delegate in
' EventDelegate_EventDelegateLK as flat read-only properties of the report view model, for
' binding. Each field follows one pattern. A value property returns a placeholder in design mode
' and otherwise reads through the lookup with a null-conditional access. A _Label property prefers
' a user-defined caption from the base class and falls back to a language string. A _Visible
' property lets a user rule decide, and without one hides empty values only in View mode; the date
' field also gets a _Formatted property that prefers a user-defined format. No property here
' assigns a field, so every result is worked out again on each read from the lookups, ViewMode and
' the base-class rule calls.
Imports System
Imports System.Threading
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ReportPupilViewModel

#Region " Properties "
#Region " ReportAuthorisedBy Properties "
  ''' <summary>
  ''' In the visibility rule, a Hide or Show result from the user rule for this key decides
  ''' outright. Notspecified falls back to the view mode, and any other enum value hides the field.
  ''' The emptiness test here uses = Nothing, which compares by value with Nothing rather than using
  ''' Is Nothing, unlike the nullable Date and Guid fields further down.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_Latitude_Visible As Boolean
    Get
      ' The string key is a literal, not derived from the property name at run time, so it must
      ' stay in step with the key used by the matching _Label and value properties and with any
      ' stored user rule.
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only View mode lets an empty value hide the field; in every other ViewMode the
          ' Notspecified branch returns True whatever the value is.
          If Me.ViewMode = ViewModeEnum.View Then
            If Me.ReportAuthorisedBy_Latitude = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Case Else catches any CheckVisibilityEnum member other than the three above and hides
        ' the field, so an added enum member defaults to hidden.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returning Nothing from a Boolean property yields False, so in design mode the flag shows as
  ''' unset. At run time the null-conditional read produces a Boolean? that is narrowed to Boolean
  ''' on return.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property ReportAuthorisedBy_BlockAllCommunication As Boolean
    Get
      ' The design-mode branch is taken before the lookup is touched, so the designer never reads
      ' ReportAuthorisedBy_ContactLK; every value property in this file starts with the same
      ' branch.
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        Return ReportAuthorisedBy_ContactLK?.BlockAllCommunication
      End If
    End Get
  End Property
  ''' <summary>
  ''' When UserGetLabelDsc returns True, whatever it left in Value is returned as the caption. On
  ''' False, Value is replaced by the language string for the key, with the caption passed as the
  ''' second argument.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_BlockAllCommunication_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_BlockAllCommunication", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If
      Return Value
    End Get
  End Property
  ''' <summary>
  ''' Both ViewMode branches return True, so without a user rule this flag is shown in every mode; a
  ''' False value is not treated as empty.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_BlockAllCommunication_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' MaxLength:=4000 is declared on the attribute only; the getter itself does not truncate. Design
  ''' mode returns a bracketed sample text instead of reading the lookup.
  ''' </summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property ReportAuthorisedBy_Tags As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Tags Value)"
      Else
        Return ReportAuthorisedBy_ContactLK?.Tags
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user caption is looked up under the prefixed key ReportAuthorisedBy_Tags, but the language
  ''' string under the bare key Tags. A translation therefore serves every field using that key,
  ''' while a user caption applies to this property alone.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_Tags_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_Tags", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_Tags_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' VB string comparison treats Nothing as equal to "". So in View mode both a missing
            ' contact lookup and an empty tag string hide the field, while a string of spaces is
            ' not equal to "" and stays visible.
            If Me.ReportAuthorisedBy_Tags = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Archive has a caption and a visibility rule but no value property among these members; both
  ''' keys use the same ReportAuthorisedBy_Archive prefix as the rest.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_Archive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_Archive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return Value
    End Get
  End Property
  ''' <summary>
  ''' Only a Hide rule or an unknown enum value can hide this field, because both ViewMode branches
  ''' under Notspecified return True.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_Archive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Design mode converts a fixed date string with CType, which parses according to the current
  ''' culture. At run time a missing contact lookup gives Nothing.
  ''' </summary>
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property ReportAuthorisedBy_AnonymisedDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", Date)
      Else
        Return ReportAuthorisedBy_ContactLK?.AnonymisedDate
      End If
    End Get
  End Property
  ''' <summary>
  ''' A user-defined format wins when UserGetFormattedValue returns True. Otherwise the text is
  ''' built here, and a missing date leaves the initial empty string, so bindings never receive
  ''' Nothing from this property.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_AnonymisedDate_Formatted As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetFormattedValue("ReportAuthorisedBy_AnonymisedDate", Value) = False Then
        If Me.ReportAuthorisedBy_AnonymisedDate.HasValue = True Then
          ' The pattern gives a two-digit day, the abbreviated month name and a two-digit year,
          ' separated by hyphens. Because CurrentUICulture is passed rather than CurrentCulture,
          ' the month abbreviation follows the display language.
          Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReportAuthorisedBy_AnonymisedDate)
        End If
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_AnonymisedDate_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_AnonymisedDate", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_AnonymisedDate_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Is Nothing on the Date? is True when no date is present, so in View mode a contact
            ' without this date, or no contact at all, hides the field.
            If Me.ReportAuthorisedBy_AnonymisedDate Is Nothing = True Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The first attribute argument is empty here, unlike the tblContact fields above, yet the value
  ''' still comes from the same contact lookup.
  ''' </summary>
  <VSEditor("", "UserArchive")>
  Public ReadOnly Property ReportAuthorisedBy_UserArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' The null-conditional read makes a missing contact lookup produce a Boolean? without a
        ' value before the return narrows it to Boolean.
        Return ReportAuthorisedBy_ContactLK?.UserArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_UserArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_UserArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
      End If
      Return Value
    End Get
  End Property
  ''' <summary>
  ''' Visibility does not depend on the flag's value: in View mode a False flag is shown exactly
  ''' like a True one.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_UserArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_UserArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' DebtorArchive and the archive flags after it repeat the UserArchive pattern: design mode gives
  ''' False, and run time reads the flag from the contact lookup.
  ''' </summary>
  <VSEditor("", "DebtorArchive")>
  Public ReadOnly Property ReportAuthorisedBy_DebtorArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        Return ReportAuthorisedBy_ContactLK?.DebtorArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_DebtorArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_DebtorArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
      End If
      Return Value
    End Get
  End Property
  ''' <summary>
  ''' As with UserArchive, only a Hide rule or an unknown enum value hides this flag.
  ''' </summary>
  Public ReadOnly Property ReportAuthorisedBy_DebtorArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_DebtorArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "SchoolArchive")>
  Public ReadOnly Property ReportAuthorisedBy_SchoolArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' Reads through the same ReportAuthorisedBy_ContactLK as the other ReportAuthorisedBy
        ' properties, so they all reflect whichever contact that property currently returns.
        Return ReportAuthorisedBy_ContactLK?.SchoolArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_SchoolArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_SchoolArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_SchoolArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_SchoolArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The CentreArchive caption, visibility and value all use keys built from the same name, so
  ''' renaming one literal alone would split them.
  ''' </summary>
  <VSEditor("", "CentreArchive")>
  Public ReadOnly Property ReportAuthorisedBy_CentreArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        Return ReportAuthorisedBy_ContactLK?.CentreArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CentreArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_CentreArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CentreArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_CentreArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "TeacherArchive")>
  Public ReadOnly Property ReportAuthorisedBy_TeacherArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' The value comes straight from the lookup with no conversion besides the narrowing of the
        ' null-conditional result.
        Return ReportAuthorisedBy_ContactLK?.TeacherArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_TeacherArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_TeacherArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_TeacherArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_TeacherArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "BookerArchive")>
  Public ReadOnly Property ReportAuthorisedBy_BookerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' The pattern is identical to the other archive flags, and the flag is not consulted by
        ' its own visibility rule.
        Return ReportAuthorisedBy_ContactLK?.BookerArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_BookerArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_BookerArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_BookerArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_BookerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "PupilArchive")>
  Public ReadOnly Property ReportAuthorisedBy_PupilArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' A missing contact lookup reaches this line only outside design mode.
        Return ReportAuthorisedBy_ContactLK?.PupilArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_PupilArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_PupilArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_PupilArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_PupilArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "RepairerArchive")>
  Public ReadOnly Property ReportAuthorisedBy_RepairerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' The archive flags differ only in the column they read and the keys they pass to the
        ' base-class lookups.
        Return ReportAuthorisedBy_ContactLK?.RepairerArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_RepairerArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_RepairerArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_RepairerArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_RepairerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "CustomerArchive")>
  Public ReadOnly Property ReportAuthorisedBy_CustomerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      Else
        ' This is the last of the archive flags; the fields below switch back to string, integer
        ' and Guid values with their own emptiness tests.
        Return ReportAuthorisedBy_ContactLK?.CustomerArchive
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CustomerArchive_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_CustomerArchive", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CustomerArchive_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_CustomerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' MaxLength:=30 is declared on the attribute only. Design mode shows a bracketed placeholder so
  ''' the field is never blank in the designer.
  ''' </summary>
  <VSEditor("", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property ReportAuthorisedBy_AccountNo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AccountNo Value)"
      Else
        Return ReportAuthorisedBy_ContactLK?.AccountNo
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_AccountNo_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_AccountNo", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_AccountNo_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Using the same string rule as Tags, in View mode an account number that is Nothing
            ' or "" hides the field, while one of only spaces is shown.
            If Me.ReportAuthorisedBy_AccountNo = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "CustomerNo")>
  Public ReadOnly Property ReportAuthorisedBy_CustomerNo As Integer
    Get
      ' Design mode returns 1 as a sample value. At run time the Integer? from the
      ' null-conditional read is narrowed to Integer on return.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        Return ReportAuthorisedBy_ContactLK?.CustomerNo
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CustomerNo_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_CustomerNo", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CustomerNo_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_CustomerNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' = Nothing on an Integer compares with 0. So in View mode a customer number of 0
            ' counts as empty and is hidden, while a customer number of 15 is shown.
            If Me.ReportAuthorisedBy_CustomerNo = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The first attribute argument names tblSchool, but the value is read from the contact lookup
  ''' like the other ReportAuthorisedBy fields.
  ''' </summary>
  <VSEditor("tblSchool", "SchoolArea")>
  Public ReadOnly Property ReportAuthorisedBy_SchoolArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The Guid? result is Nothing when ReportAuthorisedBy_ContactLK is Nothing.
        Return ReportAuthorisedBy_ContactLK?.SchoolArea
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_SchoolArea_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_SchoolArea", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_SchoolArea_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_SchoolArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Is Nothing tests the nullable itself. Any Guid that is present keeps the field
            ' visible in View mode, whatever its value.
            If Me.ReportAuthorisedBy_SchoolArea Is Nothing = True Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblSchool", "CentreArea")>
  Public ReadOnly Property ReportAuthorisedBy_CentreArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Uses the same null-conditional read and nullable result as SchoolArea.
        Return ReportAuthorisedBy_ContactLK?.CentreArea
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CentreArea_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_CentreArea", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_CentreArea_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_CentreArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' The same presence test as SchoolArea applies: only a Guid? without a value hides the
            ' field in View mode.
            If Me.ReportAuthorisedBy_CentreArea Is Nothing = True Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblSchool", "TeacherArea")>
  Public ReadOnly Property ReportAuthorisedBy_TeacherArea As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Uses the same lookup and nullable result as SchoolArea and CentreArea.
        Return ReportAuthorisedBy_ContactLK?.TeacherArea
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_TeacherArea_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_TeacherArea", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_TeacherArea_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_TeacherArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode the field is hidden only when no Guid is present; in other modes it is
            ' always shown unless a user rule hides it.
            If Me.ReportAuthorisedBy_TeacherArea Is Nothing = True Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' MaxLength:=100 is declared on the attribute; the getter does not check it.
  ''' </summary>
  <VSEditor("", "SchoolName", MaxLength:=100)>
  Public ReadOnly Property ReportAuthorisedBy_SchoolName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SchoolName Value)"
      Else
        Return ReportAuthorisedBy_ContactLK?.SchoolName
      End If
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_SchoolName_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("ReportAuthorisedBy_SchoolName", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
      End If
      Return Value
    End Get
  End Property
  Public ReadOnly Property ReportAuthorisedBy_SchoolName_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ReportAuthorisedBy_SchoolName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' In View mode a school name that is Nothing or "" hides the field, following the same
            ' VB string comparison as Tags and AccountNo.
            If Me.ReportAuthorisedBy_SchoolName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region
#Region " EventDelegate Properties "
  ''' <summary>
  ''' Unlike the fields above, this one reads from EventDelegate_EventDelegateLK and is declared as
  ''' a plain Guid rather than a nullable one.
  ''' </summary>
  <VSEditor("tblEventDelegate", "EventID")>
  Public ReadOnly Property EventDelegate_EventID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' If no delegate is loaded, the null-conditional Guid? result is Nothing, and If turns it
        ' into Guid's default, because this property is not nullable.
        Return If(EventDelegate_EventDelegateLK?.EventID, Guid.Empty)
      End If
    End Get
  End Property
  Public ReadOnly Property EventDelegate_EventID_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("EventDelegate_EventID", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("EventID", "Event ID")
      End If
      Return Value
    End Get
  End Property
  ''' <summary>
  ''' Without a user rule, EventID is shown in every mode. A missing delegate does not hide it,
  ''' because the getter substitutes a value instead of returning Nothing.
  ''' </summary>
  Public ReadOnly Property EventDelegate_EventID_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("EventDelegate_EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' This value is kept nullable, so a missing delegate gives Nothing here rather than the fallback
  ''' used by EventID.
  ''' </summary>
  <VSEditor("tblEventDelegate", "PupilID")>
  Public ReadOnly Property EventDelegate_PupilID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return EventDelegate_EventDelegateLK?.PupilID
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user caption key is prefixed with EventDelegate, while the language key is the bare
  ''' PupilID. A translation is therefore shared with any other field using that key, but a user
  ''' caption is not.
  ''' </summary>
  Public ReadOnly Property EventDelegate_PupilID_Label As String
    Get
      Dim Value As String = ""
      If MyBase.UserGetLabelDsc("EventDelegate_PupilID", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return Value
    End Get
  End Property
#End Region
#End Region
End Class
