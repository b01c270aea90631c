' Exposes read-only fields of the teacher linked to this assignment through the
' TeacherID_TeacherLK lookup object, drawing on both tblTeacher and tblContact columns. Each field
' comes as a group of properties: a value, a _Label caption, a _Visible flag, and for the expiry
' date a _Formatted string. Value getters return fixed placeholders in design mode and otherwise
' read the lookup afresh on every get, so they follow whatever teacher the lookup currently holds.
' Label and visibility getters first ask the user hooks UserGetLabelDsc and
' UserCodeCheckVisibility, keyed by the full property name. Only when the hooks give no answer do
' they fall back to EnsembleViewModel.GetTextString and a rule based on ViewMode and on whether
' the value is empty.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class VisionAssignmentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "TeacherID (Teacher)"

  ''' <summary>
  ''' Nullable date read from the teacher lookup. It has no value when no teacher is linked, and it
  ''' returns a fixed date in design mode so a bound date control has something to render.
  ''' </summary>
  <VSEditor("tblTeacher", "BOPAExpires")>
  Public ReadOnly Property TeacherID_BOPAExpires As Nullable(Of Date)
    Get
      ' The design-mode test comes before any lookup access, so a designer surface never evaluates
      ' TeacherID_TeacherLK.
      If Bootstrapper.isDesignMode = True Then
        ' CDate parses this text using the current culture's date rules, because the month is
        ' written as an abbreviated name.
        Return CDate("01-Jan-2000")
      Else
        ' The lookup is read once into a local, so the null test and the field read use the same
        ' object and the lookup property is evaluated only once per get.
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          ' Nothing converts to an empty Nullable(Of Date), so HasValue is False. The _Formatted
          ' property then yields an empty string, and _Visible hides the field in display mode.
          Return Nothing
        Else
          Return objLK.BOPAExpires
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Display text for the expiry date. A user hook that returns True supplies the text as it
  ''' stands, even an empty one. Otherwise the date is formatted here, and an absent date gives "".
  ''' </summary>
  Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("TeacherID_BOPAExpires", strValue) = False Then
        ' The pattern gives a two-digit day, the abbreviated month name and a two-digit year,
        ' separated by hyphens. Month names come from CurrentUICulture rather than CurrentCulture,
        ' so the language of the abbreviation follows the UI language.
        If TeacherID_BOPAExpires.HasValue = True Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_BOPAExpires)
      End If
      Return strValue
    End Get
  End Property

  ''' <summary>
  ''' Caption lookup shared by every _Label property below. The hook is keyed by the prefixed
  ''' property name, so overrides can differ per assignment view. The fallback text is looked up by
  ''' the bare column name, with a literal caption passed alongside.
  ''' </summary>
  Public ReadOnly Property TeacherID_BOPAExpires_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_BOPAExpires", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
      End If
      Return strValue
    End Get
  End Property

  ''' <summary>
  ''' Decides whether the field is shown. An explicit hide or show from the user hook wins outright.
  ''' For the default answer, visibility depends on the view mode and on whether the value is empty.
  ''' Every _Visible property below follows this same shape.
  ''' </summary>
  Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
    Get
      ' The hook key matches the one used for the label, so one override name controls both the
      ' caption and the visibility of this field.
      Select Case UserCodeCheckVisibility("TeacherID_BOPAExpires")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          ' In display mode an empty field is hidden to avoid a blank row. In any other mode it
          ' stays visible so the field can be seen whether or not it holds a value.
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_BOPAExpires.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any enum value other than the three handled cases hides the field rather than showing
        ' it.
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Nullable Guid reference held on the teacher record. The design-mode placeholder is a real
  ''' Guid, so HasValue is True and the field counts as non-empty on a design surface.
  ''' </summary>
  <VSEditor("tblTeacher", "BOPALocalAuthority")>
  Public ReadOnly Property TeacherID_BOPALocalAuthority As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          ' No linked teacher yields an empty Nullable(Of Guid), not a Guid value.
          Return Nothing
        Else
          Return objLK.BOPALocalAuthority
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_BOPALocalAuthority", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          ' Same default rule as the expiry date: in display mode the field is hidden exactly when
          ' the Guid has no value.
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_BOPALocalAuthority.HasValue = False Then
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
  ''' National-insurance-style text column; the attribute records a MaxLength of 20 for the editor.
  ''' Design mode returns a bracketed placeholder so the layout shows a sample string.
  ''' </summary>
  <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
  Public ReadOnly Property TeacherID_NINumber As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(NINumber Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          ' A String property returns Nothing here, not "". Callers that use .Length or other
          ' instance members must allow for Nothing.
          Return Nothing
        Else
          Return objLK.NINumber
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_NINumber_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_NINumber", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("NINumber", "NINumber")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_NINumber")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            ' VB string "=" treats Nothing as equal to "", so a missing teacher lookup hides the
            ' field in display mode just as a blank stored value does.
            If TeacherID_NINumber = "" Then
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
  ''' Job role is exposed only as its Guid reference. No description text is resolved in this
  ''' getter.
  ''' </summary>
  <VSEditor("tblTeacher", "JobRole")>
  Public ReadOnly Property TeacherID_JobRole As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.JobRole
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_JobRole_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_JobRole", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("JobRole", "Job Role")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_JobRole")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            ' Hidden in display mode only when no Guid is present; any Guid value counts as
            ' filled.
            If TeacherID_JobRole.HasValue = False Then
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
  ''' Though the attribute names tblContact, the value is still read through the same teacher lookup
  ''' object as the tblTeacher fields. The recorded MaxLength is 10.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property TeacherID_Title As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(Title Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.Title
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_Title_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_Title", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Title")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            ' Relies on the same Nothing-equals-empty string comparison as NINumber, so a missing
            ' lookup and a blank title behave alike.
            If TeacherID_Title = "" Then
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
  ''' First name from the contact columns, with MaxLength 30. Design mode shows the bracketed
  ''' placeholder.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property TeacherID_FirstName As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(FirstName Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.FirstName
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_FirstName_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_FirstName", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_FirstName")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_FirstName = "" Then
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
  ''' Personal email column, with MaxLength 100. It is read straight from the lookup with no
  ''' validation or trimming.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property TeacherID_Email As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(Email Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.Email
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_Email_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_Email", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Email")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_Email = "" Then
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
  ''' Work email is a separate column from Email, with its own hook keys, so each can be hidden or
  ''' relabelled independently.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property TeacherID_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(WorkEmail Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.WorkEmail
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_WorkEmail_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_WorkEmail", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_WorkEmail = "" Then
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
  ''' Mobile number column, with MaxLength 20. It is returned exactly as stored on the lookup.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property TeacherID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(Mobile1 Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.Mobile1
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_Mobile1_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_Mobile1", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_Mobile1 = "" Then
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
  ''' First address line, with MaxLength 50. The address fields below each follow the same value,
  ''' label and visibility pattern.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property TeacherID_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(AddressLine1 Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.AddressLine1
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherID_AddressLine1_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_AddressLine1", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_AddressLine1 = "" Then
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
  ''' Second address line, with MaxLength 50. It is often empty, so in display mode the default rule
  ''' commonly hides it.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property TeacherID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(AddressLine2 Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.AddressLine2
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_AddressLine2_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_AddressLine2", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_AddressLine2 = "" Then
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
  ''' Town column, with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property TeacherID_Town As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(Town Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.Town
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_Town_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_Town", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("Town", "Town")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Town")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_Town = "" Then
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
  ''' County column, with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property TeacherID_County As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(County Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.County
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_County_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_County", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("County", "County")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_County")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_County = "" Then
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
  ''' Post code column, with MaxLength 10. It is returned as stored, with no formatting applied.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property TeacherID_PostCode As String
    Get
      If Bootstrapper.isDesignMode = True Then
        Return "(PostCode Value)"
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.PostCode
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_PostCode_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_PostCode", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PostCode")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_PostCode = "" Then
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
  ''' Nullable Guid reference held on the contact columns. It has no value when no teacher is
  ''' linked.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property TeacherID_ZendevioContactID As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode = True Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.ZendevioContactID
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_ZendevioContactID", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            If TeacherID_ZendevioContactID.HasValue = False Then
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
  ''' Non-nullable Boolean. Both the design-mode branch and the missing-lookup branch return
  ''' Nothing, which VB converts to False, so an unlinked teacher reads the same as a stored False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        ' Nothing assigned to a Boolean is False, so the designer shows an unchecked box.
        Return Nothing
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.BlockAllCommunication
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_BlockAllCommunication", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          ' Both branches return True, so under the default rule a Boolean field is always shown.
          ' False is a real value here, not an empty one.
          If ViewMode = ViewModeEnum.DisplayMode Then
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
  ''' Flag read from tblTeacher. A missing lookup yields False through the same Nothing-to-Boolean
  ''' conversion.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionLicenceAllocated")>
  Public ReadOnly Property TeacherID_VisionLicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        Return Nothing
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.VisionLicenceAllocated
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_VisionLicenceAllocated", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          ' As with the other flags, the default rule does not depend on the value; only the hook
          ' can hide this field.
          If ViewMode = ViewModeEnum.DisplayMode Then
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
  ''' Another licence flag from tblTeacher. It is independent of the Vision flag and has its own
  ''' hook keys.
  ''' </summary>
  <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
  Public ReadOnly Property TeacherID_AppraiseLicenceAllocated As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        Return Nothing
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.AppraiseLicenceAllocated
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
      End If
      Return strValue
    End Get
  End Property

  Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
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
  ''' Archive flag for the teacher record. It reads False both when the teacher is not archived and
  ''' when no teacher is linked.
  ''' </summary>
  <VSEditor("tblTeacher", "Archive")>
  Public ReadOnly Property TeacherID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then
        Return Nothing
      Else
        Dim objLK = TeacherID_TeacherLK
        If objLK Is Nothing Then
          Return Nothing
        Else
          Return objLK.Archive
        End If
      End If
    End Get
  End Property


  Public ReadOnly Property TeacherID_Archive_Label As String
    Get
      Dim strValue As String = ""
      If UserGetLabelDsc("TeacherID_Archive", strValue) = False Then
        strValue = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return strValue
    End Get
  End Property

  ''' <summary>
  ''' Visible by default in every view mode, so only a CVHide answer or an unrecognised hook result
  ''' removes it.
  ''' </summary>
  Public ReadOnly Property TeacherID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Archive")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVHide
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVShow
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CVDefault
          If ViewMode = ViewModeEnum.DisplayMode Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region ' TeacherID (Teacher)

End Class
