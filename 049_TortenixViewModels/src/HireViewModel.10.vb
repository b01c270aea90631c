' Exposes, for a hire record view model, read-only columns taken from two linked lookup rows: the
' activity rate chosen by the ActivityRate key and the pupil reached through PupilID_PupilLK.
' ActivityRate_ActivityRateLK resolves and caches the rate row, and each ActivityRate_* value
' property reads through it, while the PupilID_* value properties read through PupilID_PupilLK.
' Each value has a _Label, built from a user override or a text-table entry, and a _Visible flag
' driven by UserCodeCheckVisibility; coded columns also have a _Formatted text. In designer mode
' the values are fixed placeholders, so layouts render without data. The class also holds a
' design-time instance factory, the billing child collection and an expansion flag.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.ComponentModel

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

#Region " ActivityRate fields"
#End Region 'ActivityRate fields

#Region " Collection Fields "
#End Region ' Collection Fields

#Region " ActivityRate Reverse Link"
  ''' <summary>
  ''' Resolves the activity rate lookup row for the current ActivityRate key and caches it in
  ''' m_ActivityRate_ActivityRateLK. The ActivityRate_* value properties below read through this
  ''' getter, so when it returns Nothing they return Nothing too.
  ''' </summary>
  Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Get
      ' With no ActivityRate key set, the result is Nothing whatever row is cached, and the cache
      ' is left as it is.
      If ActivityRate IsNot Nothing Then

        ' When this hire sits under an activity rate record card, that card's own lookup view
        ' model is returned directly, skipping both the cache and the list search. The test uses
        ' GetType Is, so it matches only the exact ActivityRateViewModel type, not a derived one.
        If ParentCollection IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ActivityRateViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, ActivityRateViewModel).LKActivityRateViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso
               ParentCollection.ActivityRateLK Is Nothing Then

          ' A parent collection with no ActivityRateLK list leaves nothing to search, so Nothing
          ' is returned before the cache is consulted.
          Return Nothing

        ElseIf ParentCollection Is Nothing AndAlso
               ActivityRateLK Is Nothing Then

          ' Without a parent collection, the instance's own ActivityRateLK list is the source;
          ' when that list is also missing there is nothing to search.
          Return Nothing
        End If

        ' The search runs only when the cache is empty or belongs to a different key. A key that
        ' matches no row leaves the cache empty.
        If m_ActivityRate_ActivityRateLK Is Nothing OrElse
           m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
          ' Dropping the stale row first makes a failed search return Nothing rather than the row
          ' for the previous key. Example: the cache holds ID 3 and ActivityRate is now 5; the
          ' cache is cleared and the list is scanned. If no item has ID 5, the getter returns
          ' Nothing and repeats the scan on the next read.
          m_ActivityRate_ActivityRateLK = Nothing

          ' Whenever a parent exists, its shared lookup list is used in place of the instance's
          ' own list.
          If ParentCollection IsNot Nothing Then

            ' The scan is linear and the first item whose ID equals the key wins, so duplicate IDs
            ' resolve to the earliest item in list order.
            For Each Item In ParentCollection.ActivityRateLK
              If Item.ID = ActivityRate Then
                m_ActivityRate_ActivityRateLK = Item
                Exit For
              End If
            Next
          Else

            For Each Item In ActivityRateLK
              If Item.ID = ActivityRate Then
                m_ActivityRate_ActivityRateLK = Item
                Exit For
              End If
            Next
          End If
        End If
        ' This is either the row cached by an earlier read or the row just found.
        Return m_ActivityRate_ActivityRateLK
      Else
        Return Nothing
      End If
    End Get
    Set(Value As LKActivityRateViewModel)
      ' The assigned row is cached as it is. Assigning Nothing only empties the cache and leaves
      ' ActivityRate unchanged, so the next read searches the lookup list again.
      m_ActivityRate_ActivityRateLK = Value
      ' The key is written, and the record marked modified, only when the key differs from the new
      ' row's ID or is still unset. Reassigning the same row therefore does not flag a change.
      If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso
         (ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse
          ActivityRate Is Nothing) Then

        ActivityRate = m_ActivityRate_ActivityRateLK.ID

        ' An attached record reports the change on its parent collection; a detached one flags
        ' itself.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Display text of the resolved rate row; in designer mode a fixed placeholder is shown instead.
  ''' </summary>
  Public ReadOnly Property ActivityRate_DisplayName As String
    Get
      ' Designer mode is checked first, so design-time rendering never reaches the lookup getter.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        If ActivityRate_ActivityRateLK Is Nothing Then Return Nothing


        Return ActivityRate_ActivityRateLK.DisplayName

      End If
    End Get
  End Property

  ''' <summary>
  ''' Value properties like this one follow one pattern: a placeholder in designer mode, Nothing
  ''' when the lookup row cannot be resolved, and otherwise the row's column. The attribute names
  ''' the source table and column and caps the editor length.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=50)>
  Public ReadOnly Property ActivityRate_ActivityRateDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ActivityRateDsc Value)"
      Else
        If ActivityRate_ActivityRateLK Is Nothing Then Return Nothing


        Return ActivityRate_ActivityRateLK.ActivityRateDsc

      End If
    End Get
  End Property

  ''' <summary>
  ''' A user override from UserGetLabelDsc is used when it reports success. Otherwise the label
  ''' comes from EnsembleViewModel.GetTextString, keyed by the bare column name, with the English
  ''' text as the fallback.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("ActivityRateDsc", "Activity Rate")
      Return SafeLabel
    End Get
  End Property

  ''' <summary>
  ''' Visibility follows UserCodeCheckVisibility. Hidden and Visible are final, and any result not
  ''' listed hides the field. UseDefaultLiteRule hides an empty value only in Read view mode and
  ''' shows the field in every other mode.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            ' VB string equality treats Nothing as equal to "", so an unresolved rate row hides
            ' the field in Read mode just as an empty description does.
            If Me.ActivityRate_ActivityRateDsc = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The designer placeholder "C" is a code that the _Formatted property below maps, so design-time
  ''' layouts show real formatted text.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
  Public ReadOnly Property ActivityRate_ActivityRateType As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "C"
      Else
        If ActivityRate_ActivityRateLK Is Nothing Then Return Nothing


        Return ActivityRate_ActivityRateLK.ActivityRateType

      End If
    End Get
  End Property

  ''' <summary>
  ''' A user formatter reached through UserGetFormattedValue takes precedence. When it declines, the
  ''' one-letter code is mapped to text; for example "H" gives "Instrument Hire". A Nothing code or
  ''' an unlisted letter yields an empty string, never Nothing.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
    Get
      Dim SafeFormat As String = ""
      If Not UserGetFormattedValue("ActivityRate_ActivityRateType", SafeFormat) Then
        If ActivityRate_ActivityRateType Is Nothing Then
          SafeFormat = ""
        Else
          Select Case ActivityRate_ActivityRateType
            Case "C" : SafeFormat = "School Charge for Time"
            Case "D" : SafeFormat = "Charge to Payer"
            Case "G" : SafeFormat = "Group Membership"
            Case "H" : SafeFormat = "Instrument Hire"
            Case "P" : SafeFormat = "Schoole Charge per Pupil"

            Case Else
              SafeFormat = ""
          End Select
        End If
      End If
      Return SafeFormat
    End Get
  End Property
  ''' <summary>
  ''' The override key is the prefixed property name, while the text-table key is the bare column
  ''' name.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityRateType", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("ActivityRateType", "Activity Rate Type")
      Return SafeLabel
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the description field: in Read mode, an empty or unresolved type code hides the
  ''' field.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ActivityRateType")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.ActivityRate_ActivityRateType = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The designer placeholder "H" maps to "Hourly Rate" in the formatter below.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "H"
      Else
        If ActivityRate_ActivityRateLK Is Nothing Then Return Nothing


        Return ActivityRate_ActivityRateLK.ActivityRateChargeBasis

      End If
    End Get
  End Property

  ''' <summary>
  ''' The same letter can mean different things in different columns: here "H" is "Hourly Rate",
  ''' while in ActivityRate_ActivityRateType_Formatted it is "Instrument Hire". Unless a user
  ''' formatter answers first, an unlisted code or Nothing gives an empty string.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
    Get
      Dim SafeFormat As String = ""
      If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", SafeFormat) Then
        If ActivityRate_ActivityRateChargeBasis Is Nothing Then
          SafeFormat = ""
        Else
          Select Case ActivityRate_ActivityRateChargeBasis
            Case "H" : SafeFormat = "Hourly Rate"
            Case "P" : SafeFormat = "ProvisionRate"
            Case "S" : SafeFormat = "Session Rate"

            Case Else
              SafeFormat = ""
          End Select
        End If
      End If
      Return SafeFormat
    End Get
  End Property
  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.ActivityRate_ActivityRateChargeBasis = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returning Nothing from a Boolean property yields False, so an unresolved rate row reads as not
  ''' archived.
  ''' </summary>
  <VSEditor("tblActivityRate", "Archive")>
  Public ReadOnly Property ActivityRate_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If ActivityRate_ActivityRateLK Is Nothing Then Return Nothing


        Return ActivityRate_ActivityRateLK.Archive

      End If
    End Get
  End Property

  Public ReadOnly Property ActivityRate_Archive_Label As String
    Get
      Dim SafeLabel As String = ""
      ' The text key "Archive" is shared with PupilID_Archive_Label, so one text-table entry
      ' changes both labels unless either has a user override keyed by its prefixed name.
      If Not UserGetLabelDsc("ActivityRate_Archive", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return SafeLabel
    End Get
  End Property

  ''' <summary>
  ''' A Boolean column has no empty state to test. Both the Read-mode branch and the fall-through
  ''' return True, so only Hidden or an unlisted result hides this field.
  ''' </summary>
  Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_Archive")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region 'ActivityRate Reverse Link

#Region " PupilID_Pupil Reverse Link"
  ''' <summary>
  ''' Pupil contact columns are read through PupilID_PupilLK with the same pattern as the rate
  ''' columns: a placeholder in designer mode, and Nothing when no pupil row is resolved. The
  ''' attributes place these columns in tblContact, while Archive further down is in tblPupil.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property PupilID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.AddressLine2

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_AddressLine2", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_AddressLine2")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            ' Nothing and "" compare equal here, so a missing pupil row hides the field in Read
            ' mode.
            If Me.PupilID_AddressLine2 = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property PupilID_Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.Town

      End If
    End Get
  End Property

  ''' <summary>
  ''' The label and visibility pairs for the remaining contact columns repeat the AddressLine2
  ''' pattern, each with its own override key.
  ''' </summary>
  Public ReadOnly Property PupilID_Town_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_Town", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("Town", "Town")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Town_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Town")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_Town = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property PupilID_County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.County

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_County_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_County", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("County", "County")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_County_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_County")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_County = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property PupilID_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.PostCode

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PostCode_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_PostCode", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_PostCode_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_PostCode")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_PostCode = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property PupilID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CountryCode Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.CountryCode

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_CountryCode_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_CountryCode", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_CountryCode")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_CountryCode = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property PupilID_Email As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.Email

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Email_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_Email", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("Email", "Email")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Email_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Email")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_Email = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property PupilID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.Mobile1

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Mobile1_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_Mobile1", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Mobile1")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_Mobile1 = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property PupilID_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine1 Value)"
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.LandLine1

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LandLine1_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_LandLine1", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_LandLine1")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            If Me.PupilID_LandLine1 = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid column: with no pupil row resolved, the getter returns a null Guid?, which the
  ''' visibility rule below detects.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property PupilID_ZendevioContactID As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.ZendevioContactID

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_ZendevioContactID_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_ZendevioContactID", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_ZendevioContactID")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then
            ' Emptiness is tested with HasValue rather than string comparison because the value is
            ' a Guid?.
            If Not Me.PupilID_ZendevioContactID.HasValue Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' Nothing converts to False for this Boolean, so an unresolved pupil row reads as
        ' communication not blocked.
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.BlockAllCommunication

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_BlockAllCommunication", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return SafeLabel
    End Get
  End Property

  ''' <summary>
  ''' As with ActivityRate_Archive_Visible, every branch of the default rule shows the field.
  ''' </summary>
  Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BlockAllCommunication")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This column comes from tblPupil rather than tblContact. As with the other Boolean columns, an
  ''' unresolved row reads as False.
  ''' </summary>
  <VSEditor("tblPupil", "Archive")>
  Public ReadOnly Property PupilID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If PupilID_PupilLK Is Nothing Then Return Nothing


        Return PupilID_PupilLK.Archive

      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Archive_Label As String
    Get
      Dim SafeLabel As String = ""
      If Not UserGetLabelDsc("PupilID_Archive", SafeLabel) Then SafeLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return SafeLabel
    End Get
  End Property

  Public ReadOnly Property PupilID_Archive_Visible As Boolean
    Get
      Dim CVRT As CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Archive")
      Select Case CVRT
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.UseDefaultLiteRule
          If Me.ViewMode = ViewModeEnum.Read Then Return True
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region 'PupilID_Pupil Reverse Link

  ''' <summary>
  ''' Builds a new design-time instance on every access. A fresh, empty collection is passed to the
  ''' constructor and a new HireModel is attached as ItemModelBase, so designer bindings have a
  ''' model to read without loading data.
  ''' </summary>
  Public Shared ReadOnly Property HireViewModel_DesignMode As HireViewModel
    Get
      Dim HireViewModelDesignMode As New HireViewModel(New HireViewModelCollection, True)
      Dim DesignModel As New HireModel
      HireViewModelDesignMode.ItemModelBase = DesignModel
      Return HireViewModelDesignMode
    End Get
  End Property

  ''' <summary>
  ''' Child billing collection for this hire. The getter returns the backing field directly and
  ''' never creates a collection, so it may return Nothing until one is assigned.
  ''' </summary>
  Public Property HireBillingViewModelCollection As HireBillingViewModelCollection
    Get
      Return m_HireBillingViewModelCollection
    End Get
    Set(value As HireBillingViewModelCollection)
      ' PropertyChanged is raised only when ChangePropertyValue reports a change to the backing
      ' field.
      If ChangePropertyValue(Of HireBillingViewModelCollection)(m_HireBillingViewModelCollection, value, "") Then
        RaisePropertyChanged("HireBillingViewModelCollection")
      End If
    End Set
  End Property

  ''' <summary>
  ''' This property is stored in m_MembershipIsExpanded, and the change notifications raised below
  ''' use the names "HeaderIsExpanded" and "MembershipIsExpanded".
  ''' </summary>
  Public Property HeaderIsExpanded As Boolean
    Get
      Return m_MembershipIsExpanded
    End Get
    Set(value As Boolean)
      ' Both notifications fire only on a real change, so bindings to either name refresh
      ' together.
      If ChangePropertyValue(Of Boolean)(m_MembershipIsExpanded, value, "") Then
        RaisePropertyChanged("HeaderIsExpanded")
        RaisePropertyChanged("MembershipIsExpanded")
      End If
    End Set
  End Property

End Class
