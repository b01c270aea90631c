' Projects fields of two linked lookup records, the task result lookup returned by
' TaskResult_TaskResultLK and the teacher lookup returned by TeacherID_TeacherLK, onto the diary
' view model as read-only properties a bound view can display. Most fields come as a value
' property plus _Label and _Visible companions, and date fields add a _Formatted string. Value
' getters return fixed placeholders in design mode and Nothing or False when the lookup is
' missing. Label, visibility and formatting getters first ask the UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue hooks and fall back to built-in rules only
' when the hook gives nothing. Nothing is cached, so every read re-evaluates the lookup and the
' hooks.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels

   Partial Public Class DiaryViewModel
      Inherits ListModifyItemBaseViewModel

      ''' <summary>
      ''' Reads the task result lookup's ChargeCustomer flag. The VSEditor attribute pairs the
      ''' property with the table name and column name given, and the other value properties in this
      ''' class follow the same pattern.
      ''' </summary>
      <VSEditor("tblTaskResult", "ChargeCustomer")>
      Public ReadOnly Property TaskResult_ChargeCustomer As Boolean
         Get
            Dim result As Boolean
            ' In design mode the lookup is never touched, so the designer can render the property
            ' without live data. Booleans fall back to False in that case.
            If Bootstrapper.IsDesignMode Then
               result = False
            Else
               ' The lookup property is read once into a local so the null test and the field read
               ' below see the same object, rather than evaluating TaskResult_TaskResultLK twice.
               Dim lookup As LKTaskResultViewModel = TaskResult_TaskResultLK
               ' No linked task result gives False, which a caller cannot tell apart from a lookup
               ' whose flag is genuinely unset.
               If lookup Is Nothing Then
                  result = False
               Else
                  result = lookup.ChargeCustomer
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for the ChargeCustomer field. The label getters all try the user hook first and
      ''' use the language table only as a fallback.
      ''' </summary>
      Public ReadOnly Property TaskResult_ChargeCustomer_Label As String
         Get
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, its text in result is used unchanged. Otherwise
            ' GetLanguageString looks up the key and falls back to the English default given as
            ' its second argument.
            If Not UserGetLabelDsc("TaskResult_ChargeCustomer", result) Then
               result = GalsaniaLanguage.GetLanguageString("ChargeCustomer", "Charge Customer")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Decides whether the ChargeCustomer field is shown. The _Visible getters share this
      ''' pattern, where an explicit Hide or Show from the hook always wins.
      ''' </summary>
      Public ReadOnly Property TaskResult_ChargeCustomer_Visible As Boolean
         Get
            Dim result As Boolean
            ' The key passed here is the property's own name, so a hook override is addressed by
            ' the exact property name, not by the column name.
            Select Case UserCodeCheckVisibility("TaskResult_ChargeCustomer")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               ' With no preference from the hook, boolean fields are shown in every view mode.
               ' They have no empty state to test the way the string, date and Guid fields do.
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               ' Any enum value other than the three handled above hides the field, so a new
               ' visibility value added later defaults to hidden until it is handled here.
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Same lookup projection as ChargeCustomer, reading the MakeupRequired flag, with False for
      ''' design mode or a missing task result.
      ''' </summary>
      <VSEditor("tblTaskResult", "MakeupRequired")>
      Public ReadOnly Property TaskResult_MakeupRequired As Boolean
         Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
               result = False
            Else
               Dim lookup As LKTaskResultViewModel = TaskResult_TaskResultLK
               If lookup Is Nothing Then
                  result = False
               Else
                  result = lookup.MakeupRequired
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Label key and fallback text follow the field name. A hook answer for
      ''' "TaskResult_MakeupRequired" replaces both.
      ''' </summary>
      Public ReadOnly Property TaskResult_MakeupRequired_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TaskResult_MakeupRequired", result) Then
               result = GalsaniaLanguage.GetLanguageString("MakeupRequired", "Makeup Required")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Hook-driven visibility for MakeupRequired. As a boolean it has no emptiness rule, so
      ''' Notspecified shows it in every mode.
      ''' </summary>
      Public ReadOnly Property TaskResult_MakeupRequired_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TaskResult_MakeupRequired")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' String projection of ColourHex. MaxLength:=9 travels with the VSEditor attribute only and
      ''' is not enforced by this read-only getter.
      ''' </summary>
      <VSEditor("tblTaskResult", "ColourHex", MaxLength:=9)>
      Public ReadOnly Property TaskResult_ColourHex As String
         Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
               ' Design mode returns a readable placeholder string so bound text shows something
               ' in the designer.
               result = "(ColourHex Value)"
            Else
               Dim lookup As LKTaskResultViewModel = TaskResult_TaskResultLK
               If lookup Is Nothing Then
                  ' A missing task result yields Nothing rather than an empty string. The
                  ' visibility check below treats the two alike.
                  result = Nothing
               Else
                  result = lookup.ColourHex
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for ColourHex, resolved through the user hook first and then the language table.
      ''' </summary>
      Public ReadOnly Property TaskResult_ColourHex_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TaskResult_ColourHex", result) Then
               result = GalsaniaLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Unlike the boolean fields, strings get an extra emptiness rule when the hook gives no
      ''' preference.
      ''' </summary>
      Public ReadOnly Property TaskResult_ColourHex_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TaskResult_ColourHex")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  ' Only in View mode are empty values hidden. In any other mode the field stays
                  ' visible so the user can see that it is empty.
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     ' VB's = on strings treats Nothing as equal to "". For example, in View mode
                     ' with no task result, TaskResult_ColourHex is Nothing, the test is True and
                     ' the field hides. With a value such as "#FF0000" it shows.
                     If TaskResult_ColourHex = "" Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     ' Outside View mode the ColourHex field is shown even when empty.
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects the AvailableOnline flag. A missing lookup reads as False, as with the other
      ''' boolean projections.
      ''' </summary>
      <VSEditor("tblTaskResult", "AvailableOnline")>
      Public ReadOnly Property TaskResult_AvailableOnline As Boolean
         Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
               result = False
            Else
               Dim lookup As LKTaskResultViewModel = TaskResult_TaskResultLK
               If lookup Is Nothing Then
                  result = False
               Else
                  result = lookup.AvailableOnline
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for AvailableOnline, with the hook taking precedence over the language table.
      ''' </summary>
      Public ReadOnly Property TaskResult_AvailableOnline_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TaskResult_AvailableOnline", result) Then
               result = GalsaniaLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for AvailableOnline. Notspecified shows it regardless of view mode because
      ''' booleans have no emptiness check.
      ''' </summary>
      Public ReadOnly Property TaskResult_AvailableOnline_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TaskResult_AvailableOnline")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects RegisterKey as a nullable Guid so that a missing task result can be expressed as
      ''' Nothing.
      ''' </summary>
      <VSEditor("tblTaskResult", "RegisterKey")>
      Public ReadOnly Property TaskResult_RegisterKey As Guid?
         Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
               ' Design mode yields a fixed parsed Guid, so HasValue is True and the visibility
               ' rule below keeps the field shown in the designer.
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
               Dim lookup As LKTaskResultViewModel = TaskResult_TaskResultLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  ' The lookup's RegisterKey is passed through as is, so a lookup whose key is
                  ' itself empty also reads as Nothing.
                  result = lookup.RegisterKey
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for RegisterKey, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TaskResult_RegisterKey_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TaskResult_RegisterKey", result) Then
               result = GalsaniaLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for RegisterKey. Nullable fields use HasValue as their emptiness test instead
      ''' of comparing with "".
      ''' </summary>
      Public ReadOnly Property TaskResult_RegisterKey_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TaskResult_RegisterKey")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     ' For example, in View mode with no task result the getter returns Nothing,
                     ' HasValue is False and the field hides. In edit modes it would still show.
                     If Not TaskResult_RegisterKey.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for the Archive entry. Only the label and visibility pair is defined here, using
      ''' the key "TaskResult_Archive".
      ''' </summary>
      Public ReadOnly Property TaskResult_Archive_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TaskResult_Archive", result) Then
               result = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Archive visibility depends on the hook alone. Notspecified shows it in every mode because
      ''' no value is tested here.
      ''' </summary>
      Public ReadOnly Property TaskResult_Archive_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TaskResult_Archive")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects the teacher's DateStarted through the teacher lookup, with Nothing when no
      ''' teacher is linked.
      ''' </summary>
      <VSEditor("tblTeacher", "DateStarted")>
      Public ReadOnly Property TeacherID_DateStarted As Date?
         Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
               ' Design mode supplies a fixed sample date parsed by CDate, so the formatted and
               ' visibility companions have a value to work with.
               result = CDate("01-Jan-2000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.DateStarted
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Text form of DateStarted for display. It is empty when no date is present and the hook
      ''' does not supply text.
      ''' </summary>
      Public ReadOnly Property TeacherID_DateStarted_Formatted As String
         Get
            Dim result As String = ""
            ' A True result from UserGetFormattedValue means the hook has already produced the
            ' display text, so the default formatting is skipped.
            If Not UserGetFormattedValue("TeacherID_DateStarted", result) Then
               ' A missing date leaves result as "", so no "dd-MMM-yy" text is produced for
               ' Nothing.
               If TeacherID_DateStarted.HasValue Then
                  ' Formats with the UI culture, so month abbreviations follow the user's
                  ' interface language. For example, 5 March 2021 under an English UI culture
                  ' gives "05-Mar-21".
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for DateStarted, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_DateStarted_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DateStarted", result) Then
               result = GalsaniaLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for DateStarted. Each nullable date field uses HasValue as its emptiness test
      ''' in View mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     ' In View mode, a teacher with no start date, or no linked teacher at all,
                     ' hides this field. Edit modes keep it visible.
                     If Not TeacherID_DateStarted.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects DateFinished from the teacher lookup. Nothing covers both an open-ended record
      ''' and a missing teacher.
      ''' </summary>
      <VSEditor("tblTeacher", "DateFinished")>
      Public ReadOnly Property TeacherID_DateFinished As Date?
         Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
               result = CDate("01-Jan-2000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.DateFinished
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Display text for DateFinished using the same hook-then-"dd-MMM-yy" rule as DateStarted.
      ''' </summary>
      Public ReadOnly Property TeacherID_DateFinished_Formatted As String
         Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TeacherID_DateFinished", result) Then
               If TeacherID_DateFinished.HasValue Then
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for DateFinished, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_DateFinished_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DateFinished", result) Then
               result = GalsaniaLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for DateFinished. In View mode it hides when HasValue is False, otherwise it
      ''' defers to the hook.
      ''' </summary>
      Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If Not TeacherID_DateFinished.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' String projection of PayReference. The MaxLength of 20 is metadata on the attribute, not a
      ''' check in this getter.
      ''' </summary>
      <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
      Public ReadOnly Property TeacherID_PayReference As String
         Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
               result = "(PayReference Value)"
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.PayReference
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for PayReference, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_PayReference_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_PayReference", result) Then
               result = GalsaniaLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for PayReference, following the string rule where empty values are hidden only
      ''' in View mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     ' Nothing and "" both compare equal to "" here, so a missing teacher and a
                     ' blank reference are both hidden in View mode.
                     If TeacherID_PayReference = "" Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects DOB from the teacher lookup as a nullable date.
      ''' </summary>
      <VSEditor("tblTeacher", "DOB")>
      Public ReadOnly Property TeacherID_DOB As Date?
         Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
               result = CDate("01-Jan-2000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.DOB
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Display text for DOB. It is formatted "dd-MMM-yy" in the UI culture unless the hook
      ''' supplies the text, and it is empty when there is no date.
      ''' </summary>
      Public ReadOnly Property TeacherID_DOB_Formatted As String
         Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TeacherID_DOB", result) Then
               If TeacherID_DOB.HasValue Then
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' The language key and the fallback text are the same string here, so an untranslated label
      ''' reads "DOB".
      ''' </summary>
      Public ReadOnly Property TeacherID_DOB_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DOB", result) Then
               result = GalsaniaLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for DOB. In View mode it hides when there is no date, and in other modes it is
      ''' shown unless the hook says Hide.
      ''' </summary>
      Public ReadOnly Property TeacherID_DOB_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_DOB")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If Not TeacherID_DOB.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects the QualifiedTeacher flag. A missing teacher reads as False.
      ''' </summary>
      <VSEditor("tblTeacher", "QualifiedTeacher")>
      Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
         Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
               result = False
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = False
               Else
                  result = lookup.QualifiedTeacher
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for QualifiedTeacher, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", result) Then
               result = GalsaniaLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for QualifiedTeacher. Notspecified shows it in every mode because booleans skip
      ''' the emptiness test.
      ''' </summary>
      Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' String projection of DfEENo with attribute MaxLength 12. It returns Nothing when no
      ''' teacher is linked.
      ''' </summary>
      <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
      Public ReadOnly Property TeacherID_DfEENo As String
         Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
               result = "(DfEENo Value)"
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.DfEENo
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' The fallback text passed to GetLanguageString is used only when the language table has no
      ''' entry for "DfEENo".
      ''' </summary>
      Public ReadOnly Property TeacherID_DfEENo_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DfEENo", result) Then
               result = GalsaniaLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for DfEENo. In View mode it hides when the value compares equal to "", which
      ''' includes Nothing.
      ''' </summary>
      Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If TeacherID_DfEENo = "" Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' String projection of TravelBase, carrying attribute MaxLength 30.
      ''' </summary>
      <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
      Public ReadOnly Property TeacherID_TravelBase As String
         Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
               result = "(TravelBase Value)"
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.TravelBase
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for TravelBase, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_TravelBase_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_TravelBase", result) Then
               result = GalsaniaLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for TravelBase, following the string emptiness rule in View mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If TeacherID_TravelBase = "" Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects the teacher's Area as a nullable Guid. A missing teacher yields Nothing.
      ''' </summary>
      <VSEditor("tblTeacher", "Area")>
      Public ReadOnly Property TeacherID_Area As Guid?
         Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.Area
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for Area. The key and the fallback text are both "Area".
      ''' </summary>
      Public ReadOnly Property TeacherID_Area_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_Area", result) Then
               result = GalsaniaLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for Area. In View mode it hides when HasValue is False, as the other Guid
      ''' fields do.
      ''' </summary>
      Public ReadOnly Property TeacherID_Area_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_Area")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If Not TeacherID_Area.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects Faculty as a nullable Guid from the teacher lookup, with a fixed parsed Guid in
      ''' design mode.
      ''' </summary>
      <VSEditor("tblTeacher", "Faculty")>
      Public ReadOnly Property TeacherID_Faculty As Guid?
         Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.Faculty
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for Faculty, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_Faculty_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_Faculty", result) Then
               result = GalsaniaLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for Faculty. Notspecified in View mode shows it only when the Guid has a value.
      ''' </summary>
      Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If Not TeacherID_Faculty.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects LineManager as a nullable Guid. Nothing means either no teacher or no value on
      ''' the teacher.
      ''' </summary>
      <VSEditor("tblTeacher", "LineManager")>
      Public ReadOnly Property TeacherID_LineManager As Guid?
         Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
               result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.LineManager
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for LineManager, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_LineManager_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_LineManager", result) Then
               result = GalsaniaLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for LineManager, following the nullable rule where HasValue decides in View
      ''' mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If Not TeacherID_LineManager.HasValue Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' String projection of TeacherQualification, with attribute MaxLength 1000.
      ''' </summary>
      <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
      Public ReadOnly Property TeacherID_TeacherQualification As String
         Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
               result = "(TeacherQualification Value)"
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.TeacherQualification
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for TeacherQualification, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_TeacherQualification_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_TeacherQualification", result) Then
               result = GalsaniaLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for TeacherQualification. In View mode an empty or missing value hides it.
      ''' </summary>
      Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If TeacherID_TeacherQualification = "" Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' String projection of BioText, the longest field here with attribute MaxLength 10000.
      ''' Design mode returns a placeholder.
      ''' </summary>
      <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
      Public ReadOnly Property TeacherID_BioText As String
         Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
               result = "(BioText Value)"
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.BioText
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for BioText, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_BioText_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_BioText", result) Then
               result = GalsaniaLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for BioText. Because Nothing equals "" in VB string comparison, a teacher with
      ''' no bio is hidden in View mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_BioText_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_BioText")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                     If TeacherID_BioText = "" Then
                        result = False
                     Else
                        result = True
                     End If
                  Else
                     result = True
                  End If
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects the VisionModerator flag. A missing teacher reads as False.
      ''' </summary>
      <VSEditor("tblTeacher", "VisionModerator")>
      Public ReadOnly Property TeacherID_VisionModerator As Boolean
         Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
               result = False
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = False
               Else
                  result = lookup.VisionModerator
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for VisionModerator, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_VisionModerator_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionModerator", result) Then
               result = GalsaniaLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for VisionModerator. Notspecified shows it in every mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects the VisionAdministrator flag, with False for design mode or a missing teacher.
      ''' </summary>
      <VSEditor("tblTeacher", "VisionAdministrator")>
      Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
         Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
               result = False
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = False
               Else
                  result = lookup.VisionAdministrator
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Caption for VisionAdministrator, hook first, then the language table.
      ''' </summary>
      Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionAdministrator", result) Then
               result = GalsaniaLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Visibility for VisionAdministrator, decided by the hook. Notspecified shows it in every
      ''' mode.
      ''' </summary>
      Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
         Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
               Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                  result = False
               Case TortenixCoreEnums.CheckVisibilityEnum.Show
                  result = True
               Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                  result = True
               Case Else
                  result = False
            End Select
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Projects DBSCheck from the teacher lookup as a nullable date, with the shared design-mode
      ''' sample date.
      ''' </summary>
      <VSEditor("tblTeacher", "DBSCheck")>
      Public ReadOnly Property TeacherID_DBSCheck As Date?
         Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
               result = CDate("01-Jan-2000")
            Else
               Dim lookup As LKTeacherViewModel = TeacherID_TeacherLK
               If lookup Is Nothing Then
                  result = Nothing
               Else
                  result = lookup.DBSCheck
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' Display text for DBSCheck. The hook's text wins, otherwise it is "dd-MMM-yy" in the UI
      ''' culture, or "" when there is no date.
      ''' </summary>
      Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
         Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSCheck", result) Then
               If TeacherID_DBSCheck.HasValue Then
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
               End If
            End If
            Return result
         End Get
      End Property

      ''' <summary>
      ''' The language key and the fallback text are the same string, so an untranslated label shows
      ''' "DBSCheck" verbatim.
      ''' </summary>
      Public ReadOnly Property TeacherID_DBSCheck_Label As String
         Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheck", result) Then
               result = GalsaniaLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return result
         End Get
      End Property

   End Class

End Namespace
