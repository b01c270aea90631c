' Exposes fields of the teacher linked to a tuition applicant as read-only bindable properties,
' each read from the LKTeacherViewModel that TeacherID_TeacherLK returns. Every field has a value
' getter, a _Label getter and a _Visible getter, and the expiry date also has a _Formatted getter.
' Value getters return a fixed value in design mode, and return Nothing (False for Boolean fields)
' when no teacher is linked. Labels and visibility first ask the UserGetLabelDsc and
' UserCodeCheckVisibility hooks, then fall back to built-in rules. None of these getters stores a
' result; each one reads TeacherID_TeacherLK again when it is called.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class TuitionApplicantViewModel
 Inherits Tortenix.ViewModels.PupilActivityViewModel

 ''' <summary>
 ''' The attribute ties this property to the BOPAExpires column of tblTeacher. As a Date?, it
 ''' returns Nothing both when no teacher is linked and when the linked teacher has no date, and the
 ''' _Formatted and _Visible getters below treat both cases as empty.
 ''' </summary>
 <VSEditor("tblTeacher", "BOPAExpires")> Public ReadOnly Property [TeacherID_BOPAExpires] As Date?
  Get
   ' The design-time check runs before the lookup is touched, so a designer surface gets a fixed
   ' date. Traced through TeacherID_BOPAExpires_Formatted, this shows as 01-Jan-00 under an
   ' English UI culture.
   If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
   ' The linked teacher is read once into a local, so the null test and the member read below use
   ' the same instance.
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   ' A missing teacher gives Nothing instead of an exception. That is what lets the Default
   ' visibility rule hide this field in View mode.
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.BOPAExpires
   End If
  End Get
 End Property

 ''' <summary>
 ''' Display text for the expiry date. An override hook gets the first chance to supply it, and the
 ''' built-in format runs only when the hook declines.
 ''' </summary>
 Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
  Get
   Dim result As String = ""
   ' When UserGetFormattedValue returns True, whatever result then holds is returned as it is. A
   ' False return starts the built-in formatting from the empty string.
   If Not Me.UserGetFormattedValue("TeacherID_BOPAExpires", result) Then
    ' The UI culture is used, so the month abbreviation follows the user's display language. The
    ' format dd-MMM-yy gives a two-digit day, a short month name and a two-digit year. With no
    ' date the result stays the empty string. The property is read twice here, so the teacher
    ' lookup is resolved twice.
    If Me.TeacherID_BOPAExpires.HasValue Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_BOPAExpires)
   End If
   Return result
  End Get
 End Property

 ''' <summary>
 ''' Caption for the expiry field. If UserGetLabelDsc does not supply one, GetTextString is called
 ''' with the resource key and a default caption.
 ''' </summary>
 Public ReadOnly Property TeacherID_BOPAExpires_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_BOPAExpires", result) Then result = GetTextString("BOPAExpires", "BOPAExpires")
   Return result
  End Get
 End Property

 ''' <summary>
 ''' Visibility is decided in two stages, the same for every field in this class. An explicit answer
 ''' from the user hook wins. Under Default, a value field is hidden only in View mode when it is
 ''' empty, and is shown in every other ViewMode.
 ''' </summary>
 Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
  Get
   ' The hook is keyed by the full property name, so each field can be shown or hidden on its own
   ' without affecting the others.
   Select Case Me.UserCodeCheckVisibility("TeacherID_BOPAExpires")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    ' Only Default reaches the built-in rule; NotVisible and Visible have already returned.
    Case CheckVisibilityEnum.Default
     ' View mode is the only mode that hides empty values; any other ViewMode returns True
     ' whatever the value.
     If Me.ViewMode = ViewModeEnum.View Then
      ' Is Nothing on a Date? is True when HasValue is False, which covers both no linked teacher
      ' and a teacher with no expiry date.
      If Me.TeacherID_BOPAExpires Is Nothing Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    ' Any CheckVisibilityEnum value other than the three handled above hides the field.
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' This is the raw Guid? key from the BOPALocalAuthority column of tblTeacher. This class does not
 ''' turn it into a name or description.
 ''' </summary>
 <VSEditor("tblTeacher", "BOPALocalAuthority")> Public ReadOnly Property [TeacherID_BOPALocalAuthority] As Guid?
  Get
   ' In design mode a parsed Guid is returned, so HasValue is True and the Default rule shows the
   ' field in the designer.
   If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.BOPALocalAuthority
   End If
  End Get
 End Property

 ''' <summary>
 ''' GetTextString gets the key BOPALocalAuthority and the default caption BOPALocal Authority,
 ''' passed exactly as written.
 ''' </summary>
 Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_BOPALocalAuthority", result) Then result = GetTextString("BOPALocalAuthority", "BOPALocal Authority")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      ' This is the same empty test as for the Date? field, applied to a Guid?. The field is
      ' hidden in View mode when no key is set.
      If Me.TeacherID_BOPALocalAuthority Is Nothing Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' The attribute caps this string column at 20 characters. The getter returns the lookup's text as
 ''' it is, with no trimming or length check.
 ''' </summary>
 <VSEditor("tblTeacher", "NINumber", MaxLength:=20)> Public ReadOnly Property [TeacherID_NINumber] As String
  Get
   ' Design mode returns a non-empty literal, so under the Default rule the field stays visible in
   ' the designer.
   If Bootstrapper.isDesignMode Then Return "(NINumber Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    ' This returns Nothing, not an empty string. The _Visible check below still treats it as
    ' empty.
    Return Nothing
   Else
    Return teacher.NINumber
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_NINumber_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_NINumber", result) Then result = GetTextString("NINumber", "NINumber")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_NINumber")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      ' Visual Basic string = treats Nothing and "" as equal. So the field is hidden both when no
      ' teacher is linked and when the number is blank. A value made only of spaces is not equal
      ' to "" and stays visible.
      If Me.TeacherID_NINumber = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' JobRole is exposed as the raw Guid? key from the lookup. It returns Nothing when no teacher is
 ''' linked, and design mode returns a parsed Guid.
 ''' </summary>
 <VSEditor("tblTeacher", "JobRole")> Public ReadOnly Property [TeacherID_JobRole] As Guid?
  Get
   If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.JobRole
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_JobRole_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_JobRole", result) Then result = GetTextString("JobRole", "Job Role")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_JobRole")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      ' A Guid? with HasValue False hides the field in View mode. A teacher with a role key always
      ' shows it.
      If Me.TeacherID_JobRole Is Nothing Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' From here the attribute names tblContact instead of tblTeacher. The value is still read from
 ''' the same LKTeacherViewModel, so contact columns reach this view model only through the teacher
 ''' lookup.
 ''' </summary>
 <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property [TeacherID_Title] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(Title Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.Title
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_Title_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_Title", result) Then result = GetTextString("Title", "Title")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_Title_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_Title")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      ' Title uses the string empty test: Nothing or "" hides it in View mode, and any other mode
      ' shows it.
      If Me.TeacherID_Title = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' FirstName is capped at 30 characters by the attribute. Apart from its column, limit and hook
 ''' keys, it matches Title.
 ''' </summary>
 <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property [TeacherID_FirstName] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.FirstName
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_FirstName_Label As String
  Get
   Dim result As String = ""
   ' The default caption inserts a space ("First Name"), while the resource key keeps the column
   ' spelling.
   If Not Me.UserGetLabelDsc("TeacherID_FirstName", result) Then result = GetTextString("FirstName", "First Name")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_FirstName")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_FirstName = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' Email and WorkEmail use separate hook keys, so each can be relabelled or hidden without
 ''' touching the other. Both are capped at 100 characters.
 ''' </summary>
 <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property [TeacherID_Email] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(Email Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.Email
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_Email_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_Email", result) Then result = GetTextString("Email", "Email")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_Email_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_Email")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_Email = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' WorkEmail is read from its own member on the teacher lookup. An empty personal Email does not
 ''' affect it.
 ''' </summary>
 <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property [TeacherID_WorkEmail] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.WorkEmail
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_WorkEmail_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_WorkEmail", result) Then result = GetTextString("WorkEmail", "Work Email")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_WorkEmail")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      ' In View mode a teacher with only a personal email shows Email and hides this field.
      If Me.TeacherID_WorkEmail = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' Mobile1 is capped at 20 characters, the same cap as the tblTeacher NINumber field above.
 ''' </summary>
 <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property [TeacherID_Mobile1] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.Mobile1
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_Mobile1_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_Mobile1", result) Then result = GetTextString("Mobile1", "Mobile 1")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_Mobile1")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_Mobile1 = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' The address parts (two lines, town, county and post code) are separate properties with separate
 ''' visibility. In View mode, a partly filled address shows only its non-empty parts.
 ''' </summary>
 <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> Public ReadOnly Property [TeacherID_AddressLine1] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.AddressLine1
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_AddressLine1_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_AddressLine1", result) Then result = GetTextString("AddressLine1", "Address Line 1")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine1")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_AddressLine1 = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' AddressLine2 matches AddressLine1 in cap (50) and behaviour. A blank second line is hidden in
 ''' View mode on its own.
 ''' </summary>
 <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> Public ReadOnly Property [TeacherID_AddressLine2] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.AddressLine2
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_AddressLine2_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_AddressLine2", result) Then result = GetTextString("AddressLine2", "Address Line 2")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine2")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_AddressLine2 = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' Town is also capped at 50 characters and follows the string empty test.
 ''' </summary>
 <VSEditor("tblContact", "Town", MaxLength:=50)> Public ReadOnly Property [TeacherID_Town] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(Town Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.Town
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_Town_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_Town", result) Then result = GetTextString("Town", "Town")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_Town_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_Town")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_Town = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' County, like Town and the address lines, is capped at 50 characters.
 ''' </summary>
 <VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property [TeacherID_County] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(County Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.County
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_County_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_County", result) Then result = GetTextString("County", "County")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_County_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_County")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_County = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' PostCode shares Title's 10-character cap, the smallest of the contact string fields here.
 ''' </summary>
 <VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property [TeacherID_PostCode] As String
  Get
   If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.PostCode
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_PostCode_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_PostCode", result) Then result = GetTextString("PostCode", "Post Code")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_PostCode")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      If Me.TeacherID_PostCode = "" Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' A Guid? identifier from tblContact. It returns Nothing with no linked teacher and a parsed Guid
 ''' in design mode, like the other Guid? fields.
 ''' </summary>
 <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property [TeacherID_ZendevioContactID] As Guid?
  Get
   If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return Nothing
   Else
    Return teacher.ZendevioContactID
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_ZendevioContactID", result) Then result = GetTextString("ZendevioContactID", "Zendevio Contact ID")
   Return result
  End Get
 End Property

 Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_ZendevioContactID")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      ' An unset identifier hides the field in View mode, so a contact without one shows no empty
      ' row.
      If Me.TeacherID_ZendevioContactID Is Nothing Then
       Return False
      Else
       Return True
      End If
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' Boolean fields have no empty state. A missing teacher returns False, so an unlinked applicant
 ''' reads the same as a teacher whose flag is cleared.
 ''' </summary>
 <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property [TeacherID_BlockAllCommunication] As Boolean
  Get
   If Bootstrapper.isDesignMode Then Return False
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    ' This False is the Boolean equivalent of the Nothing returned by the nullable fields above.
    Return False
   Else
    Return teacher.BlockAllCommunication
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_BlockAllCommunication", result) Then result = GetTextString("BlockAllCommunication", "Block All Communication")
   Return result
  End Get
 End Property

 ''' <summary>
 ''' Caption and visibility for a Boolean flag follow the same hooks, but the Default rule below
 ''' never hides the field.
 ''' </summary>
 Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    ' Under Default both ViewMode branches return True, because False is a real value and not an
    ' empty one. The flag is hidden only when the hook returns NotVisible or an unhandled value.
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      Return True
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' This flag comes from tblTeacher, not tblContact. It still returns False in design mode and when
 ''' no teacher is linked.
 ''' </summary>
 <VSEditor("tblTeacher", "VisionLicenceAllocated")> Public ReadOnly Property [TeacherID_VisionLicenceAllocated] As Boolean
  Get
   If Bootstrapper.isDesignMode Then Return False
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return False
   Else
    Return teacher.VisionLicenceAllocated
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_VisionLicenceAllocated", result) Then result = GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
   Return result
  End Get
 End Property

 ''' <summary>
 ''' Same result as the other Boolean flags: the field is shown unless UserCodeCheckVisibility says
 ''' NotVisible or returns an unhandled value.
 ''' </summary>
 Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      Return True
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' A flag read from the teacher lookup. Like the other Boolean fields, it cannot be told apart
 ''' from an unlinked teacher when it is False.
 ''' </summary>
 <VSEditor("tblTeacher", "AppraiseLicenceAllocated")> Public ReadOnly Property [TeacherID_AppraiseLicenceAllocated] As Boolean
  Get
   If Bootstrapper.isDesignMode Then Return False
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return False
   Else
    Return teacher.AppraiseLicenceAllocated
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", result) Then result = GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
   Return result
  End Get
 End Property

 ''' <summary>
 ''' Visibility depends only on the hook result, never on the flag's value or the ViewMode.
 ''' </summary>
 Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      Return True
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

 ''' <summary>
 ''' The archive flag, read from tblTeacher. With no linked teacher it reports False, the same as a
 ''' teacher who is not archived.
 ''' </summary>
 <VSEditor("tblTeacher", "Archive")> Public ReadOnly Property [TeacherID_Archive] As Boolean
  Get
   If Bootstrapper.isDesignMode Then Return False
   Dim teacher As LKTeacherViewModel = Me.TeacherID_TeacherLK
   If teacher Is Nothing Then
    Return False
   Else
    Return teacher.Archive
   End If
  End Get
 End Property

 Public ReadOnly Property TeacherID_Archive_Label As String
  Get
   Dim result As String = ""
   If Not Me.UserGetLabelDsc("TeacherID_Archive", result) Then result = GetTextString("Archive", "Archive")
   Return result
  End Get
 End Property

 ''' <summary>
 ''' Archived and unarchived teachers alike show this flag under Default. Only the hook returning
 ''' NotVisible or an unhandled value hides it.
 ''' </summary>
 Public ReadOnly Property TeacherID_Archive_Visible As Boolean
  Get
   Select Case Me.UserCodeCheckVisibility("TeacherID_Archive")
    Case CheckVisibilityEnum.NotVisible : Return False
    Case CheckVisibilityEnum.Visible : Return True
    Case CheckVisibilityEnum.Default
     If Me.ViewMode = ViewModeEnum.View Then
      Return True
     Else
      Return True
     End If
    Case Else : Return False
   End Select
  End Get
 End Property

End Class
