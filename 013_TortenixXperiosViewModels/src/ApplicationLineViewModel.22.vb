' Exposes the columns of the contact record joined through Contact2ID_ContactLK as flat, read-only
' properties of the application line view model, so a view can bind to them without navigating the
' lookup. Each column gets a value property and a _Label property, most also get a _Visible
' property, and the two date columns add a _Formatted property. Labels, visibility and formatting
' each ask a per-user hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue)
' and fall back to built-in behaviour only when the hook declines. The _Visible and _Formatted
' getters read the value property, which dereferences Contact2ID_ContactLK on every call; nothing
' is cached here, so results follow the current lookup and ViewMode.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ApplicationLineViewModel


#Region "JoinLKTable: tblContact AS Contact2ID_ContactLK"
   ''' <summary>
   ''' Visibility is decided in two steps. An explicit Hide or Show from the user hook wins
   ''' outright. Auto defers to the view mode: in Display mode an empty value hides the field, and
   ''' in any other mode the field shows even when blank.
   ''' </summary>
   Public ReadOnly Property Contact2ID_WorkEmail_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("Contact2ID_WorkEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Display
                     ' VB string equality treats Nothing and "" as equal, so a Nothing value hides
                     ' the field in Display mode just as a blank one does.
                     If Contact2ID_WorkEmail = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  ' Outside Display mode the field stays on screen whatever its value, so a blank
                  ' field is never hidden there by the Auto rule.
                  Case Else
                     Return True
               End Select
         End Select

         ' Reached only when the hook returns something other than Hide, Show or Auto; such a
         ' result hides the field.
         Return False

      End Get
   End Property
''' <summary>
''' The attribute ties the property to the WebSiteURL column of tblContact with a 256-character
''' limit. The property is read-only, so the value changes only through the underlying contact
''' record.
''' </summary>
<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
Public ReadOnly Property Contact2ID_WebSiteURL As String
   Get
      ' Design mode is checked first and returns a fixed placeholder, so a designer sees sample
      ' text and the lookup is never touched at design time.
      If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
      ' With no joined contact the property returns Nothing instead of throwing, and the _Visible
      ' check treats that as empty.
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.WebSiteURL
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_WebSiteURL_Label As String
   Get
      Dim R As String = ""
      ' R starts as "" and is handed to the hook. When the hook returns True, R is returned as the
      ' hook left it. Otherwise the language lookup is asked for key WebSiteURL with "Web Site
      ' URL" as the default text.
      If Me.UserGetLabelDsc("Contact2ID_WebSiteURL", R) = False Then R = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
      Return R
   End Get
End Property
 ''' <summary>
 ''' Follows the same rules as Contact2ID_WorkEmail_Visible. The key given to the hook is the
 ''' property name without its suffix, the same key the label hook receives.
 ''' </summary>
 Public ReadOnly Property Contact2ID_WebSiteURL_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_WebSiteURL")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Example: in Display mode, with the hook answering Auto and a contact whose
                   ' WebSiteURL is empty, this returns False; once a URL is stored it returns
                   ' True.
                   If Contact2ID_WebSiteURL = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' 20-character limit, shared by the LandLine2, Mobile1 and Mobile2 columns below.
''' </summary>
<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
Public ReadOnly Property Contact2ID_LandLine1 As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.LandLine1
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_LandLine1_Label As String
   Get
      Dim R As String = ""
      ' The hook is asked with the prefixed property name, Contact2ID_LandLine1, while the
      ' language lookup uses the bare column name LandLine1.
      If Me.UserGetLabelDsc("Contact2ID_LandLine1", R) = False Then R = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_LandLine1_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_LandLine1")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Contact2ID_LandLine1 returns Nothing when no contact is joined, and Nothing =
                   ' "" is True in VB, so in Display mode the field stays hidden until a contact
                   ' is present.
                   If Contact2ID_LandLine1 = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
<VSEditor("tblContact", "LandLine2", MaxLength:=20)>
Public ReadOnly Property Contact2ID_LandLine2 As String
   Get
      ' Each placeholder embeds its column name, so every bound control shows at design time which
      ' column it carries.
      If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.LandLine2
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_LandLine2_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_LandLine2", R) = False Then R = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_LandLine2_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_LandLine2")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Example: with Auto, a LandLine2 of "" in Display mode gives False, while the
                   ' same value in any other view mode gives True.
                   If Contact2ID_LandLine2 = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
Public ReadOnly Property Contact2ID_Mobile1 As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.Mobile1
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_Mobile1_Label As String
   Get
      Dim R As String = ""
      ' When the hook declines, the label comes from the language lookup for key Mobile1, with
      ' "Mobile 1" passed as the default.
      If Me.UserGetLabelDsc("Contact2ID_Mobile1", R) = False Then R = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_Mobile1_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_Mobile1")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Only the Auto branch reads the value. A Hide or Show answer returns before
                   ' Contact2ID_Mobile1 is evaluated.
                   If Contact2ID_Mobile1 = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Same 20-character limit as the other phone columns; the limit sits on the attribute, and this
''' getter does not enforce it.
''' </summary>
<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
Public ReadOnly Property Contact2ID_Mobile2 As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.Mobile2
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_Mobile2_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_Mobile2", R) = False Then R = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_Mobile2_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_Mobile2")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   If Contact2ID_Mobile2 = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' The address columns, AddressLine1 through County, carry a 50-character limit; PostCode and
''' CountryCode below are shorter.
''' </summary>
<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
Public ReadOnly Property Contact2ID_AddressLine1 As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.AddressLine1
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_AddressLine1_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_AddressLine1", R) = False Then R = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_AddressLine1_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_AddressLine1")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' A whitespace-only address is not equal to "", so it counts as present and
                   ' keeps the field visible in Display mode.
                   If Contact2ID_AddressLine1 = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' 50-character limit, matching AddressLine1.
''' </summary>
<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
Public ReadOnly Property Contact2ID_AddressLine2 As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.AddressLine2
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_AddressLine2_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_AddressLine2", R) = False Then R = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_AddressLine2_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_AddressLine2")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   If Contact2ID_AddressLine2 = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Town column of tblContact, 50-character limit.
''' </summary>
<VSEditor("tblContact", "Town", MaxLength:=50)>
Public ReadOnly Property Contact2ID_Town As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(Town Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.Town
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_Town_Label As String
   Get
      Dim R As String = ""
      ' The language key and the default text are both "Town", so a declined hook still yields
      ' readable text.
      If Me.UserGetLabelDsc("Contact2ID_Town", R) = False Then R = XperiosLanguage.GetLanguageString("Town", "Town")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_Town_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_Town")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   If Contact2ID_Town = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' County column of tblContact, 50-character limit.
''' </summary>
<VSEditor("tblContact", "County", MaxLength:=50)>
Public ReadOnly Property Contact2ID_County As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(County Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.County
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_County_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_County", R) = False Then R = XperiosLanguage.GetLanguageString("County", "County")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_County_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_County")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   If Contact2ID_County = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' PostCode column, limited to 10 characters.
''' </summary>
<VSEditor("tblContact", "PostCode", MaxLength:=10)>
Public ReadOnly Property Contact2ID_PostCode As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.PostCode
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_PostCode_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_PostCode", R) = False Then R = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_PostCode_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_PostCode")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Same Auto rule: a Nothing or "" post code hides the field only in Display
                   ' mode.
                   If Contact2ID_PostCode = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' CountryCode column, limited to 3 characters.
''' </summary>
<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
Public ReadOnly Property Contact2ID_CountryCode As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.CountryCode
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_CountryCode_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_CountryCode", R) = False Then R = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_CountryCode_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_CountryCode")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   If Contact2ID_CountryCode = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' A Date column, so the attribute gives no MaxLength.
''' </summary>
<VSEditor("tblContact", "CreatedDate")>
Public ReadOnly Property Contact2ID_CreatedDate As Date
   Get
      ' The placeholder is built by CDate from a fixed text, which VB parses under the current
      ' culture.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Contact2ID_ContactLK Is Nothing Then
         ' Returning Nothing from a non-nullable Date yields Date's default value (Date.MinValue),
         ' not a null.
         Return Nothing
      Else
         Return Contact2ID_ContactLK.CreatedDate
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_CreatedDate_Formatted As String
   Get
      Dim R As String = ""
      ' When the hook declines, the date is written as two-digit day, abbreviated month name and
      ' two-digit year. The month name follows the current UI culture. With no contact joined,
      ' Date.MinValue is formatted like any other date instead of being left blank.
      If Me.UserGetFormattedValue("Contact2ID_CreatedDate", R) = False Then R = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_CreatedDate)
      Return R
   End Get
End Property
Public ReadOnly Property Contact2ID_CreatedDate_Label As String
   Get
      Dim R As String = ""
      ' The label fallback uses key CreatedDate with "Created Date" as the default text.
      If Me.UserGetLabelDsc("Contact2ID_CreatedDate", R) = False Then R = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_CreatedDate_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_CreatedDate")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' For a Date, = Nothing compares against Date.MinValue. A missing contact
                   ' therefore hides the field in Display mode, while any real created date shows
                   ' it.
                   If Contact2ID_CreatedDate = Nothing Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Unlike CreatedDate, this column is nullable (Date?), so the property can report that there is no
''' value.
''' </summary>
<VSEditor("tblContact", "ActiveToDate")>
Public ReadOnly Property Contact2ID_ActiveToDate As Date?
   Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Contact2ID_ContactLK Is Nothing Then
         ' Here Nothing stays a null Date?, which the formatting and visibility checks below test
         ' for directly.
         Return Nothing
      Else
         Return Contact2ID_ContactLK.ActiveToDate
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_ActiveToDate_Formatted As String
   Get
      Dim R As String = ""
      ' The second If runs only when the hook declines. A date is formatted only when one is
      ' present; otherwise R is returned as the hook left it, which starts as "".
      If Me.UserGetFormattedValue("Contact2ID_ActiveToDate", R) = False Then If Contact2ID_ActiveToDate.HasValue Then R = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ActiveToDate)
      Return R
   End Get
End Property
Public ReadOnly Property Contact2ID_ActiveToDate_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_ActiveToDate", R) = False Then R = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_ActiveToDate_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_ActiveToDate")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Is Nothing tests the nullable for a missing value. A missing contact and a
                   ' contact with no end date both hide the field in Display mode.
                   If Contact2ID_ActiveToDate Is Nothing Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Integer column, so neither a length limit nor a _Formatted property applies.
''' </summary>
<VSEditor("tblContact", "ContactCategory")>
Public ReadOnly Property Contact2ID_ContactCategory As Integer
   Get
      ' The design-mode sample is 1, a non-zero value, so under Auto in Display mode the
      ' design-time field shows.
      If Bootstrapper.IsDesignMode Then Return 1
      If Contact2ID_ContactLK Is Nothing Then
         ' Nothing converts to 0 for an Integer, so a missing contact reads as category 0.
         Return Nothing
      Else
         Return Contact2ID_ContactLK.ContactCategory
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_ContactCategory_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_ContactCategory", R) = False Then R = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_ContactCategory_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_ContactCategory")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' For an Integer, = Nothing means = 0. A stored category of 0 and a missing
                   ' contact both count as empty and hide the field in Display mode.
                   If Contact2ID_ContactCategory = Nothing Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Notes column with a 10000-character limit, far larger than the other text columns.
''' </summary>
<VSEditor("tblContact", "Notes", MaxLength:=10000)>
Public ReadOnly Property Contact2ID_Notes As String
   Get
      If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.Notes
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_Notes_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_Notes", R) = False Then R = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_Notes_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_Notes")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Same Auto rule: an empty or Nothing note hides the field only in Display
                   ' mode.
                   If Contact2ID_Notes = "" Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Nullable Guid column; no length limit applies.
''' </summary>
<VSEditor("tblContact", "ZendevioContactID")>
Public ReadOnly Property Contact2ID_ZendevioContactID As Guid?
   Get
      ' Guid.Empty is converted and then widened to a non-null Guid?, so design-time visibility
      ' treats it as present.
      If Bootstrapper.IsDesignMode Then Return CType(System.Guid.Empty, Guid)
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.ZendevioContactID
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_ZendevioContactID_Label As String
   Get
      Dim R As String = ""
      If Me.UserGetLabelDsc("Contact2ID_ZendevioContactID", R) = False Then R = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      Return R
   End Get
End Property
 Public ReadOnly Property Contact2ID_ZendevioContactID_Visible() As Boolean
    Get
       Select Case Me.UserCodeCheckVisibility("Contact2ID_ZendevioContactID")
          Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Auto
             Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Display
                   ' Only a null hides the field here. Guid.Empty is a value, so a stored empty
                   ' Guid keeps the field visible in Display mode.
                   If Contact2ID_ZendevioContactID Is Nothing Then
                      Return False
                   Else
                      Return True
                   End If
                Case Else
                   Return True
             End Select
       End Select

       Return False

    End Get
 End Property
''' <summary>
''' Nullable Guid column on tblContact, read through the lookup like the columns above.
''' </summary>
<VSEditor("tblContact", "BusinessType")>
Public ReadOnly Property Contact2ID_BusinessType As Guid?
   Get
      ' As with ZendevioContactID, design mode yields a non-null Guid.Empty.
      If Bootstrapper.IsDesignMode Then Return CType(System.Guid.Empty, Guid)
      If Contact2ID_ContactLK Is Nothing Then
         Return Nothing
      Else
         Return Contact2ID_ContactLK.BusinessType
      End If
   End Get
End Property
Public ReadOnly Property Contact2ID_BusinessType_Label As String
   Get
      Dim R As String = ""
      ' The hook is asked with "Contact2ID_BusinessType". When it declines, the language key
      ' BusinessType with default "Business Type" supplies the label.
      If Me.UserGetLabelDsc("Contact2ID_BusinessType", R) = False Then R = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
      Return R
   End Get
End Property



#End Region

End Class
