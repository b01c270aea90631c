Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Threading

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel
#Region "Properties"

#Region "BLLWorksheet Properties"
#Region "Properties for BLLWorksheet - tblTuitionApplicant"
#Region "VIS Properties for VenueContactID"
  Public ReadOnly Property VenueContactID_BusinessType_Visible As Boolean
    Get
      ' The user override wins over the view-mode rule: False or True is returned at once, and
      ' only Default falls through to the ViewMode check.
      Select Case UserCodeCheckVisibility("VenueContactID_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode the field is hidden when BusinessType is Nothing; every other mode
              ' shows it.
              If VenueContactID_BusinessType Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Reached only when the override returns a value other than False, True or Default, and that
      ' hides the field.
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property VenueContactID_Longitude As Single
    Get
      ' Design mode returns 1 before the contact lookup is read, giving the designer a non-zero
      ' sample that the View-mode check would not hide.
      If Bootstrapper.IsDesignMode Then Return 1
      ' Reads the lookup once into a local so the null check and the read use the same instance.
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' Nothing in a Single property becomes 0, so a missing contact reads as longitude 0 and
      ' cannot be told apart from a real 0.
      If mLK Is Nothing Then Return Nothing
      Return mLK.Longitude
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Longitude_Formatted As String
    Get
      Dim mVal As String = ""
      ' When the user hook reports False, the built-in format below is used.
      If UserGetFormattedValue("VenueContactID_Longitude", mVal) = False Then
        ' String.Format without a provider uses the current culture, not the UI culture the date
        ' fields use, so the decimal separator follows CurrentCulture; with no contact this shows
        ' "0".
        mVal = String.Format("{0}", VenueContactID_Longitude)
      End If
      Return mVal
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Longitude_Label As String
    Get
      Dim mVal As String = ""
      ' Without a user label, the text comes from the language resource under the column name.
      If UserGetLabelDsc("VenueContactID_Longitude", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Comparing a Single with Nothing compares it with 0, so in View mode a longitude of
              ' exactly 0 is hidden, the same as when no contact is linked.
              If VenueContactID_Longitude = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property VenueContactID_Latitude As Single
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' Returns 0 when no contact is linked, because Nothing converts to the Single default.
      If mLK Is Nothing Then Return Nothing
      Return mLK.Latitude
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Latitude_Formatted As String
    Get
      Dim mVal As String = ""
      If UserGetFormattedValue("VenueContactID_Latitude", mVal) = False Then
        mVal = String.Format("{0}", VenueContactID_Latitude)
      End If
      Return mVal
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Latitude_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_Latitude", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Same 0 rule as longitude: a latitude of 0 and a missing contact are both hidden in
              ' View mode.
              If VenueContactID_Latitude = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property VenueContactID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' Nothing converts to False for Boolean, so a missing contact reads as not blocked.
      If mLK Is Nothing Then Return Nothing
      Return mLK.BlockAllCommunication
    End Get
  End Property
  Public ReadOnly Property VenueContactID_BlockAllCommunication_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_BlockAllCommunication", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Flags stay visible in both branches, since False is a real answer and not an empty
              ' value; only the user override can hide them.
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property VenueContactID_Tags As String
    Get
      ' Design-mode placeholder is non-empty, so the field is not hidden in the designer.
      If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' Returns Nothing rather than "" for a missing contact; the View-mode check treats both as
      ' empty.
      If mLK Is Nothing Then Return Nothing
      Return mLK.Tags
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Tags_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_Tags", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' VB string equality treats Nothing and "" as equal, so this hides tags that are
              ' either missing or empty.
              If VenueContactID_Tags = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "Archive")>
  Public ReadOnly Property VenueContactID_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' A missing contact reads as not archived, since Nothing converts to False.
      If mLK Is Nothing Then Return Nothing
      Return mLK.Archive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Archive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_Archive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Like the other flags, visible in every mode under the default rule.
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "ArchivedDate")>
  Public ReadOnly Property VenueContactID_ArchivedDate As Date?
    Get
      ' Design mode returns before the lookup is read, giving a fixed sample date; CDate parses
      ' the text with the current culture.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' Date? keeps Nothing as null, so unlike the numeric fields a missing contact is distinct
      ' from a real date.
      If mLK Is Nothing Then Return Nothing
      Return mLK.ArchivedDate
    End Get
  End Property
  Public ReadOnly Property VenueContactID_ArchivedDate_Formatted As String
    Get
      Dim mVal As String = ""
      If UserGetFormattedValue("VenueContactID_ArchivedDate", mVal) = False Then
        ' A null date leaves the text empty instead of formatting a null.
        If VenueContactID_ArchivedDate Is Nothing = False Then
          ' Formats with the UI culture, so the month abbreviation follows the user's language;
          ' for example 1 Jan 2000 shows as "01-Jan-00" in an English culture. The two-digit year
          ' drops the century.
          mVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_ArchivedDate)
        End If
      End If
      Return mVal
    End Get
  End Property
  Public ReadOnly Property VenueContactID_ArchivedDate_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_ArchivedDate", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Only View mode hides a null archived date; other modes show the field even when it
              ' is null.
              If VenueContactID_ArchivedDate Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property VenueContactID_AnonymisedDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.AnonymisedDate
    End Get
  End Property
  Public ReadOnly Property VenueContactID_AnonymisedDate_Formatted As String
    Get
      Dim mVal As String = ""
      If UserGetFormattedValue("VenueContactID_AnonymisedDate", mVal) = False Then
        If VenueContactID_AnonymisedDate Is Nothing = False Then
          ' Same UI-culture "dd-MMM-yy" format as ArchivedDate, and empty text when the date is
          ' null.
          mVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_AnonymisedDate)
        End If
      End If
      Return mVal
    End Get
  End Property
  Public ReadOnly Property VenueContactID_AnonymisedDate_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_AnonymisedDate", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A null anonymised date hides the field in View mode only.
              If VenueContactID_AnonymisedDate Is Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "UserArchive")>
  Public ReadOnly Property VenueContactID_UserArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.UserArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_UserArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_UserArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_UserArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_UserArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "DebtorArchive")>
  Public ReadOnly Property VenueContactID_DebtorArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.DebtorArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_DebtorArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_DebtorArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_DebtorArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_DebtorArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "SchoolArchive")>
  Public ReadOnly Property VenueContactID_SchoolArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.SchoolArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_SchoolArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_SchoolArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_SchoolArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_SchoolArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "CentreArchive")>
  Public ReadOnly Property VenueContactID_CentreArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.CentreArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_CentreArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_CentreArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_CentreArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_CentreArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "TeacherArchive")>
  Public ReadOnly Property VenueContactID_TeacherArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.TeacherArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_TeacherArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_TeacherArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_TeacherArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_TeacherArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "BookerArchive")>
  Public ReadOnly Property VenueContactID_BookerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.BookerArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_BookerArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_BookerArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_BookerArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_BookerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "PupilArchive")>
  Public ReadOnly Property VenueContactID_PupilArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.PupilArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_PupilArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_PupilArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_PupilArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_PupilArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "RepairerArchive")>
  Public ReadOnly Property VenueContactID_RepairerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.RepairerArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_RepairerArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_RepairerArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_RepairerArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_RepairerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "CustomerArchive")>
  Public ReadOnly Property VenueContactID_CustomerArchive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.CustomerArchive
    End Get
  End Property
  Public ReadOnly Property VenueContactID_CustomerArchive_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_CustomerArchive", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_CustomerArchive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_CustomerArchive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property VenueContactID_AccountNo As String
    Get
      ' Placeholder text for the designer; being non-empty, it passes the View-mode check.
      If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      If mLK Is Nothing Then Return Nothing
      Return mLK.AccountNo
    End Get
  End Property
  Public ReadOnly Property VenueContactID_AccountNo_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_AccountNo", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_AccountNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Hides the account number in View mode when it is Nothing or "", since VB string
              ' equality treats the two alike.
              If VenueContactID_AccountNo = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>Gets the value for VenueContactID. </summary>
  <VSEditor("", "CustomerNo")>
  Public ReadOnly Property VenueContactID_CustomerNo As Integer
    Get
      ' Design sample 1 is non-zero, so View mode would show it.
      If Bootstrapper.IsDesignMode Then Return 1
      Dim mLK As LKContactViewModel = VenueContactID_ContactLK
      ' Nothing converts to 0 for Integer, so a missing contact gives customer number 0.
      If mLK Is Nothing Then Return Nothing
      Return mLK.CustomerNo
    End Get
  End Property
  Public ReadOnly Property VenueContactID_CustomerNo_Label As String
    Get
      Dim mVal As String = ""
      If UserGetLabelDsc("VenueContactID_CustomerNo", mVal) = False Then
        mVal = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
      End If
      Return mVal
    End Get
  End Property

  Public ReadOnly Property VenueContactID_CustomerNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_CustomerNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A customer number of 0 counts as empty and is hidden in View mode; a missing
              ' contact also yields 0, so the two cases look alike here.
              If VenueContactID_CustomerNo = Nothing Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region

#End Region

#End Region 'BLLWorksheet Properties

#End Region

End Class
