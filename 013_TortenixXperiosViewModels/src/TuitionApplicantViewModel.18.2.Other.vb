' Lines of another version moved out of TuitionApplicantViewModel.18.2.vb (out of the build, see the vbproj)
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

End Class
