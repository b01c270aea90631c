' Exposes fields of the record reached through TeacherID_TeacherLK as read-only properties of
' GroupViewModel, grouped per field as a value getter, a _Label getter, a _Visible getter and, for
' dates, a _Formatted getter. Value getters return a fixed value when Bootstrapper.isDesignMode is
' set; otherwise they read the lookup with null-conditional access, so an absent lookup gives
' Nothing, or False for the Boolean fields. The Label, Visible and Formatted getters first ask a
' per-field hook keyed by the "TeacherID_" property name, and use built-in rules only when the
' hook gives no answer. The Visible getters call their value getter, so the designer and
' missing-lookup behaviour of each value also decides its visibility.
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy

Partial Public Class GroupViewModel
  Inherits RecordCardBaseViewModel(Of GroupModel)

  ''' <summary>
  ''' The attribute carries a table name and column name; the getter itself uses neither. The
  ''' designer check comes first, so in designer mode TeacherID_TeacherLK is not read at all.
  ''' Outside it, ?. turns a Nothing lookup into a Nothing result instead of an exception.
  ''' </summary>
  <VSEditor("tblTeacher", "Faculty")>
  Public ReadOnly Property TeacherID_Faculty As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.TeacherID_TeacherLK?.Faculty
    End Get
  End Property

  ''' <summary>
  ''' UserGetLabelDsc is asked first, with the full property key. When it returns False, the text
  ''' comes from EnsembleViewModel.GetTextString, which gets the bare column key "Faculty" and an
  ''' English default. Any other field whose fallback uses the key "Faculty" therefore shares the
  ''' same text lookup.
  ''' </summary>
  Public ReadOnly Property TeacherID_Faculty_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_Faculty", txt) = False Then
        txt = EnsembleViewModel.GetTextString("Faculty", "Faculty")
      End If
      Return txt
    End Get
  End Property

  ''' <summary>
  ''' The hook result decides the case: No always hides the field and Yes always shows it.
  ''' NullValues hides it only in ViewRecord mode when the value is empty, and shows it in every
  ''' other ViewMode. Example: NullValues, ViewRecord and a Nothing lookup make TeacherID_Faculty
  ''' Nothing, so HasValue is False and the field is hidden.
  ''' </summary>
  Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' In designer mode TeacherID_Faculty returns a fixed Guid, so HasValue is True there
            ' and this test cannot hide the field.
            If Me.TeacherID_Faculty.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      ' Reached only when the hook returns something other than No, Yes or NullValues, and such a
      ' field is hidden.
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "TeacherContract")>
  Public ReadOnly Property TeacherID_TeacherContract As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' The lookup's TeacherContract is passed through unchanged as a nullable Guid; no check is
      ' made that it refers to an existing record.
      Return Me.TeacherID_TeacherLK?.TeacherContract
    End Get
  End Property

  Public ReadOnly Property TeacherID_TeacherContract_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_TeacherContract", txt) = False Then
        ' The hook key here is "TeacherID_TeacherContract", but the fallback key is
        ' "TeacherContract", whose default text adds a space between the words.
        txt = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_TeacherContract_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_TeacherContract")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' The emptiness test calls the value getter again, so any change to
            ' TeacherID_TeacherContract, such as a new designer value, also changes when this
            ' field shows.
            If Me.TeacherID_TeacherContract.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "LineManager")>
  Public ReadOnly Property TeacherID_LineManager As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Reads LineManager from the same lookup record as the fields above; an absent lookup and an
      ' unset LineManager both give Nothing here and cannot be told apart.
      Return Me.TeacherID_TeacherLK?.LineManager
    End Get
  End Property

  Public ReadOnly Property TeacherID_LineManager_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_LineManager", txt) = False Then
        txt = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_LineManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' Under NullValues in ViewRecord mode, a Nothing LineManager hides the field and any
            ' Guid, including the designer one, shows it.
            If Me.TeacherID_LineManager.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The value is a Boolean, not Boolean?. If(x, False) turns the Nothing that ?. gives for an
  ''' absent lookup into False, so callers see a missing lookup and a False flag the same way, and
  ''' designer mode also gives False.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionModerator")>
  Public ReadOnly Property TeacherID_VisionModerator As Boolean
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return False
      End If
      Return If(Me.TeacherID_TeacherLK?.VisionModerator, False)
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionModerator_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_VisionModerator", txt) = False Then
        txt = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_VisionModerator")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          ' A Boolean has no empty state, so under NullValues this field is shown in ViewRecord
          ' and every other mode, whether the flag is True or False.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "VisionAdministrator")>
  Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Like TeacherID_VisionModerator, this gives False both when the lookup is missing and in
      ' designer mode.
      Return If(Me.TeacherID_TeacherLK?.VisionAdministrator, False)
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_VisionAdministrator", txt) = False Then
        txt = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_VisionAdministrator")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          ' As with TeacherID_VisionModerator, NullValues shows this field in every ViewMode,
          ' because the Boolean value gives nothing to test for emptiness.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' A nullable Date taken straight from the lookup. In designer mode the value comes from CDate
  ''' applied to a text literal rather than a Date literal.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheck")>
  Public ReadOnly Property TeacherID_DBSCheck As Date?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheck
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue takes priority. Otherwise a present date is written as a two-digit day,
  ''' an abbreviated month name and a two-digit year, separated by hyphens, and an absent date
  ''' leaves the empty string, which callers receive instead of Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
    Get
      Dim txt As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSCheck", txt) = False Then
        If Me.TeacherID_DBSCheck.HasValue Then
          ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so the text
          ' follows the UI language. Boxing the Nullable passes its underlying Date to
          ' String.Format, so the custom date pattern applies.
          txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheck)
        End If
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSCheck_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheck", txt) = False Then
        ' The fallback key and the default text are both "DBSCheck", so the default reads the same
        ' as the key.
        txt = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheck")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' The check uses the raw nullable date, not the _Formatted text, so a formatting hook
            ' that returns an empty string does not hide the field.
            If Me.TeacherID_DBSCheck.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "DBSCheckSubmit")>
  Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' Same source and null behaviour as TeacherID_DBSCheck, but reading the DBSCheckSubmit
      ' member of the lookup.
      Return Me.TeacherID_TeacherLK?.DBSCheckSubmit
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
    Get
      Dim txt As String = ""
      ' The hook key matches the value property's name, "TeacherID_DBSCheckSubmit", so overrides
      ' are looked up per field and not per column.
      If Me.UserGetFormattedValue("TeacherID_DBSCheckSubmit", txt) = False Then
        If Me.TeacherID_DBSCheckSubmit.HasValue Then
          txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheckSubmit)
        End If
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheckSubmit", txt) = False Then
        txt = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' A Nothing date hides the field only while a record is being viewed; in other modes
            ' it stays visible even when empty.
            If Me.TeacherID_DBSCheckSubmit.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength:=30 is only an attribute argument. The getter returns the lookup's string unchanged,
  ''' with no trimming or length check, and returns Nothing when the lookup is absent.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
  Public ReadOnly Property TeacherID_DBSCheckRef As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(DBSCheckRef Value)"
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheckRef
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheckRef", txt) = False Then
        txt = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' In Visual Basic, = treats Nothing and "" as equal for strings, so this hides the
            ' field both when the lookup is missing and when the reference is empty. A string of
            ' spaces counts as present and stays visible.
            If Me.TeacherID_DBSCheckRef = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' Another nullable date from the lookup; it has its own _Formatted getter below, like the
      ' other Date? fields in this file.
      Return Me.TeacherID_TeacherLK?.DBSFormSentToContactDate
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
    Get
      Dim txt As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", txt) = False Then
        If Me.TeacherID_DBSFormSentToContactDate.HasValue Then
          ' The same dd-MMM-yy pattern is used for every date here, so any change to the display
          ' format has to be made in each _Formatted getter.
          txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSFormSentToContactDate)
        End If
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", txt) = False Then
        txt = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' As with the other date fields, only HasValue is tested, so any stored date, however
            ' old, counts as present.
            If Me.TeacherID_DBSFormSentToContactDate.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' Reads DBSFormReturnedFromContactDate. Nothing in this getter compares it with the sent
      ' date, so the two dates are shown independently.
      Return Me.TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
    Get
      Dim txt As String = ""
      If Me.UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", txt) = False Then
        If Me.TeacherID_DBSFormReturnedFromContactDate.HasValue Then
          ' With no hook answer and no date, txt stays "", and the bound view gets an empty
          ' string.
          txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSFormReturnedFromContactDate)
        End If
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", txt) = False Then
        txt = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            If Me.TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength:=255 is declared on the attribute only. This getter returns the notes text
  ''' unchanged, whatever its length.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
  Public ReadOnly Property TeacherID_DBSCheckNotes As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(DBSCheckNotes Value)"
      End If
      Return Me.TeacherID_TeacherLK?.DBSCheckNotes
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_DBSCheckNotes", txt) = False Then
        txt = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' As with TeacherID_DBSCheckRef, a Nothing or "" note hides the field in ViewRecord
            ' under NullValues, while whitespace-only notes still show.
            If Me.TeacherID_DBSCheckNotes = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "BOPAExpires")>
  Public ReadOnly Property TeacherID_BOPAExpires As Date?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' Reads BOPAExpires as a nullable date; no comparison with the current date is made here, so
      ' an expired value is returned like any other.
      Return Me.TeacherID_TeacherLK?.BOPAExpires
    End Get
  End Property

  Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
    Get
      Dim txt As String = ""
      ' The formatting hook is keyed "TeacherID_BOPAExpires", and the built-in format is used only
      ' when that hook returns False.
      If Me.UserGetFormattedValue("TeacherID_BOPAExpires", txt) = False Then
        If Me.TeacherID_BOPAExpires.HasValue Then
          txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_BOPAExpires)
        End If
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property TeacherID_BOPAExpires_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_BOPAExpires", txt) = False Then
        ' The fallback key and default text are both "BOPAExpires", so an empty text table shows
        ' the raw key.
        txt = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_BOPAExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            If Me.TeacherID_BOPAExpires.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "BOPALocalAuthority")>
  Public ReadOnly Property TeacherID_BOPALocalAuthority As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' A nullable Guid from the lookup's BOPALocalAuthority member; like the other Guid fields it
      ' has no _Formatted getter, so only the raw Guid is exposed here.
      Return Me.TeacherID_TeacherLK?.BOPALocalAuthority
    End Get
  End Property

  Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_BOPALocalAuthority", txt) = False Then
        txt = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            If Me.TeacherID_BOPALocalAuthority.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' A string with MaxLength:=20 on the attribute; the getter returns the lookup's value as stored.
  ''' </summary>
  <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
  Public ReadOnly Property TeacherID_NINumber As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(NINumber Value)"
      End If
      Return Me.TeacherID_TeacherLK?.NINumber
    End Get
  End Property

  Public ReadOnly Property TeacherID_NINumber_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_NINumber", txt) = False Then
        txt = EnsembleViewModel.GetTextString("NINumber", "NINumber")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_NINumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' Visibility tests the raw string with VB's string equality, so a missing lookup and
            ' an empty value both hide the field in ViewRecord under NullValues.
            If Me.TeacherID_NINumber = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblTeacher", "JobRole")>
  Public ReadOnly Property TeacherID_JobRole As Guid?
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' JobRole follows the Guid pattern: a fixed Guid in designer mode, otherwise the lookup's
      ' value or Nothing.
      Return Me.TeacherID_TeacherLK?.JobRole
    End Get
  End Property

  Public ReadOnly Property TeacherID_JobRole_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_JobRole", txt) = False Then
        txt = EnsembleViewModel.GetTextString("JobRole", "Job Role")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_JobRole")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' Under NullValues in ViewRecord mode the field is hidden only when JobRole has no
            ' value.
            If Me.TeacherID_JobRole.HasValue = False Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The attribute names tblContact, not tblTeacher, yet the value is still read from
  ''' TeacherID_TeacherLK like every other field in this file.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property TeacherID_Title As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(Title Value)"
      End If
      Return Me.TeacherID_TeacherLK?.Title
    End Get
  End Property

  Public ReadOnly Property TeacherID_Title_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_Title", txt) = False Then
        txt = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_Title_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' In designer mode the fixed text "(Title Value)" is non-empty, so this test keeps the
            ' field visible there.
            If Me.TeacherID_Title = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property TeacherID_FirstName As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      End If
      ' FirstName is read from the same lookup object as the tblTeacher fields, so one Nothing
      ' lookup empties every field in this file at once.
      Return Me.TeacherID_TeacherLK?.FirstName
    End Get
  End Property

  Public ReadOnly Property TeacherID_FirstName_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_FirstName", txt) = False Then
        txt = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' Empty means Nothing or "" under VB string equality; case and whitespace are not
            ' considered.
            If Me.TeacherID_FirstName = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property TeacherID_Email As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      End If
      ' Email is returned as stored, with no format check, and is Nothing when the lookup is
      ' absent.
      Return Me.TeacherID_TeacherLK?.Email
    End Get
  End Property

  Public ReadOnly Property TeacherID_Email_Label As String
    Get
      Dim txt As String = ""
      If Me.UserGetLabelDsc("TeacherID_Email", txt) = False Then
        txt = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property TeacherID_Email_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NullValues
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
            ' Under NullValues, a missing Email hides the field only in ViewRecord mode and leaves
            ' it visible in the other modes.
            If Me.TeacherID_Email = "" Then
              Return False
            End If
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property TeacherID_WorkEmail As String
    Get
      If Core.ViewModels.Bootstrapper.isDesignMode Then
        Return "(WorkEmail Value)"
      End If
      ' WorkEmail comes from the same lookup record as Email and is read independently of it, so
      ' neither value is used in place of the other.
      Return Me.TeacherID_TeacherLK?.WorkEmail
    End Get
  End Property

  Public ReadOnly Property TeacherID_WorkEmail_Label As String
    Get
      Dim txt As String = ""
      ' The hook key "TeacherID_WorkEmail" lets a per-field label override the shared "WorkEmail"
      ' text, which is used only when the hook returns False.
      If Me.UserGetLabelDsc("TeacherID_WorkEmail", txt) = False Then
        txt = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return txt
    End Get
  End Property
End Class
