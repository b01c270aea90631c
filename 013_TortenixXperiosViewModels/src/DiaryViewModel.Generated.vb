' Exposes the TuitionApplicant columns of the diary view as read-only, bindable properties of the
' partial class DiaryViewModel. Each column follows the same path: a value property reads the
' matching member of TuitionApplicant_TuitionApplicantLK, or a fixed sample in design mode. Date
' columns also get a _Formatted text property, and each column gets a _Label caption; most also
' get a _Visible flag. Every _Formatted, _Label and _Visible getter asks a user-code hook first
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and applies its built-in
' rule only when the hook gives no answer. The visibility rules read ViewMode and the value
' properties, so those must resolve whenever visibility is queried. Option Strict On applies
' unless the Nullable compilation constant is defined as true.
#If Not Nullable Then
Option Strict On
#End If
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

#Region "TuitionApplicant"

#Region "Table fields"

#Region "TuitionApplicant (ActivityPlanType)"
  'Column ActivityPlanType is already placed as table field

#Region "TuitionApplicant_ActivityPlanType (Visibility definitions)"
''' <summary>
''' Returns the visibility of ActivityPlanType
''' </summary>
  Public ReadOnly Property TuitionApplicant_ActivityPlanType_Visible As Boolean
    Get
      ' The hook's answer is checked first. Hide and Show are final, and a result that matches
      ' none of the three handled enum members falls to Case Else and hides the field. A new enum
      ' member would therefore hide every field here until a case is added for it.
      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When user code makes no decision, View mode hides an empty plan type so the read-only
          ' layout skips it. In every other ViewMode the field stays visible even when empty.
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' VB's = on strings treats Nothing and "" as equal, so a plan type that is Nothing is
            ' hidden here just like an empty one.
            If TuitionApplicant_ActivityPlanType = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Each plan-type choice has its own hook key, built from the field key plus the option name, so
  ''' user code can hide single choices. When unspecified, the option is shown whatever the ViewMode
  ''' or the current value, unlike the field itself.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ActivityPlanType_ClassroomLesson_Visible As Boolean
    Get
      ' The key literal must match exactly what user code tests for. Renaming the property without
      ' changing this string leaves the hook keyed on the old name.
      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_ClassroomLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The GroupLesson option can only be removed by the hook answering Hide or an unrecognized
  ''' value. ViewMode and the stored plan type play no part.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ActivityPlanType_GroupLesson_Visible As Boolean
    Get
      ' The option flag is independent of TuitionApplicant_ActivityPlanType_Visible, so a hidden
      ' field can still report visible options. A binding that shows both needs to combine the two
      ' results.
      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_GroupLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The IndividualLesson option follows the same three-way mapping. Only Show and Notspecified
  ''' give True.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ActivityPlanType_IndividualLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_IndividualLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The SharedLesson option is keyed "TuitionApplicant_ActivityPlanType_SharedLesson". Changing
  ''' that string breaks any user-code rule written for it.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ActivityPlanType_SharedLesson_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_SharedLesson")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The Undefined choice is handled like the named lesson types, with no special case for it as a
  ''' default or placeholder.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ActivityPlanType_Undefined_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_Undefined")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (ChangeRequestDate)"
  'Column ChangeRequestDate is already placed as table field

  <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
  Public ReadOnly Property TuitionApplicant_ChangeRequestDate As Date?
    Get
      ' In design mode a fixed sample date is returned before TuitionApplicant_TuitionApplicantLK
      ' is read, so no record is needed. The View-mode visibility check then always sees a value.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' ?. yields Nothing when TuitionApplicant_TuitionApplicantLK is Nothing, so the Date? is
      ' empty both for a missing record and for a record without a date. Callers cannot tell these
      ' two cases apart.
      Return TuitionApplicant_TuitionApplicantLK?.ChangeRequestDate
    End Get
  End Property

  ''' <summary>
  ''' Gives the date as display text, letting user code supply its own string before the default
  ''' pattern is used.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Formatted As String
    Get
      Dim result As String = ""
      ' If the hook returns True, its result is returned as it stands, even when blank, and the
      ' default pattern below is skipped.
      If Not UserGetFormattedValue("TuitionApplicant_ChangeRequestDate", result) Then
        ' A Date? without a value leaves result as first assigned, so no text is produced for a
        ' missing date.
        If TuitionApplicant_ChangeRequestDate.HasValue Then
          ' dd-MMM-yy joins a two-digit day, the culture's abbreviated month name and a two-digit
          ' year with hyphens. CurrentUICulture is used rather than CurrentCulture, so the month
          ' text follows the display language. The Date? is boxed as its underlying Date, so the
          ' custom pattern applies.
          result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ChangeRequestDate)
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Label As String
    Get
      Dim result As String = ""
      ' The caption hook may answer first. Only when it returns False is the language lookup
      ' called, with the bare column name as key and the spaced caption as its second argument.
      If Not UserGetLabelDsc("TuitionApplicant_ChangeRequestDate", result) Then
        result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_ChangeRequestDate (Visibility definitions)"
''' <summary>
''' Returns the visibility of ChangeRequestDate
''' </summary>
  Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Visible As Boolean
    Get
      ' The decision order matches ActivityPlanType: first the hook, then the View-mode emptiness
      ' rule, and unknown enum values hide the field.
      Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' Is Nothing on a Date? is True when it has no value. That covers both an unset date
            ' and a missing TuitionApplicant_TuitionApplicantLK, and either one hides the field in
            ' View mode.
            If Me.TuitionApplicant_ChangeRequestDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (ChangeRequestInfo)"
  'Column ChangeRequestInfo is already placed as table field

  <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
  Public ReadOnly Property TuitionApplicant_ChangeRequestInfo As String
    Get
      ' Design mode returns a readable placeholder that names the column. MaxLength:=1000 on the
      ' attribute is metadata for the editor; this getter never truncates or checks length.
      If Bootstrapper.IsDesignMode Then
        Return "(ChangeRequestInfo Value)"
      End If
      ' The text is passed through with no trimming, so whitespace-only text counts as non-empty
      ' in the visibility check below.
      Return TuitionApplicant_TuitionApplicantLK?.ChangeRequestInfo
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Label As String
    Get
      Dim result As String = ""
      ' The hook key carries the TuitionApplicant_ prefix while the language key is the bare
      ' column name. Renaming has to keep the two in step separately.
      If Not UserGetLabelDsc("TuitionApplicant_ChangeRequestInfo", result) Then
        result = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_ChangeRequestInfo (Visibility definitions)"
''' <summary>
''' Returns the visibility of ChangeRequestInfo
''' </summary>
  Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' Text columns test = "" rather than Is Nothing, so in View mode both a Nothing string
            ' and an empty one hide the field.
            If TuitionApplicant_ChangeRequestInfo = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (TransferedTo)"
  'Column TransferedTo is already placed as table field

  <VSEditor("tblTuitionApplicant", "TransferedTo")>
  Public ReadOnly Property TuitionApplicant_TransferedTo As Guid?
    Get
      ' Design mode returns a parsed constant Guid. Because it has a value, TransferedTo stays
      ' visible in View mode inside the designer.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Only the raw Guid is exposed. Nothing in this class turns it into display text, so binding
      ' it shows the identifier itself.
      Return TuitionApplicant_TuitionApplicantLK?.TransferedTo
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_TransferedTo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_TransferedTo", result) Then
        ' The default caption keeps the column's own spelling, "Transfered To".
        result = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_TransferedTo (Visibility definitions)"
''' <summary>
''' Returns the visibility of TransferedTo
''' </summary>
  Public ReadOnly Property TuitionApplicant_TransferedTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' For Guid? columns, emptiness means no value. Both an unset reference and a missing
            ' lookup object hide TransferedTo in View mode.
            If Me.TuitionApplicant_TransferedTo Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (TransferedFrom)"
  'Column TransferedFrom is already placed as table field

  <VSEditor("tblTuitionApplicant", "TransferedFrom")>
  Public ReadOnly Property TuitionApplicant_TransferedFrom As Guid?
    Get
      ' As with TransferedTo, design mode returns before the null-conditional read, so the lookup
      ' object is never touched there.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' A missing lookup object and an unset TransferedFrom both give Nothing.
      Return TuitionApplicant_TuitionApplicantLK?.TransferedFrom
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_TransferedFrom_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_TransferedFrom", result) Then
        ' If UserGetLabelDsc supplies a caption, this language lookup is not called at all.
        result = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_TransferedFrom (Visibility definitions)"
''' <summary>
''' Returns the visibility of TransferedFrom
''' </summary>
  Public ReadOnly Property TuitionApplicant_TransferedFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' Outside View mode TransferedFrom is shown even when it has no value.
            If Me.TuitionApplicant_TransferedFrom Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (AcademicYear)"
  'Column AcademicYear is already placed as table field

  <VSEditor("tblTuitionApplicant", "AcademicYear")>
  Public ReadOnly Property TuitionApplicant_AcademicYear As Guid?
    Get
      ' The design-mode sample gives AcademicYear a value, so the designer shows it even in View
      ' mode.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' AcademicYear is read as a Guid?, not as a year number. No year arithmetic or range check
      ' happens here.
      Return TuitionApplicant_TuitionApplicantLK?.AcademicYear
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_AcademicYear_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_AcademicYear", result) Then
        ' The caption is "Academic Year" unless the label hook answers first.
        result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_AcademicYear (Visibility definitions)"
''' <summary>
''' Returns the visibility of AcademicYear
''' </summary>
  Public ReadOnly Property TuitionApplicant_AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' In View mode, AcademicYear is hidden when the Guid? has no value.
            If Me.TuitionApplicant_AcademicYear Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (AcceptedDate)"
  'Column AcceptedDate is already placed as table field

  <VSEditor("tblTuitionApplicant", "AcceptedDate")>
  Public ReadOnly Property TuitionApplicant_AcceptedDate As Date?
    Get
      ' Design mode returns the same sample date as the other date columns, so AcceptedDate is
      ' never empty there.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TuitionApplicant_TuitionApplicantLK?.AcceptedDate
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_AcceptedDate_Formatted As String
    Get
      Dim result As String = ""
      ' The formatting hook is keyed by the full property-style name, not by the column name that
      ' the label lookup uses.
      If Not UserGetFormattedValue("TuitionApplicant_AcceptedDate", result) Then
        If TuitionApplicant_AcceptedDate.HasValue Then
          ' Same pattern and culture as ChangeRequestDate, so both dates render alike. Changing
          ' one without the other makes the layout inconsistent.
          result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_AcceptedDate)
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_AcceptedDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_AcceptedDate", result) Then
        ' The label hook is consulted before this default caption is fetched.
        result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_AcceptedDate (Visibility definitions)"
''' <summary>
''' Returns the visibility of AcceptedDate
''' </summary>
  Public ReadOnly Property TuitionApplicant_AcceptedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_AcceptedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' In View mode, an AcceptedDate without a value hides the field. In edit modes it
            ' stays visible so a date can be shown as blank.
            If Me.TuitionApplicant_AcceptedDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (ProgressedTo)"
  'Column ProgressedTo is already placed as table field

  <VSEditor("tblTuitionApplicant", "ProgressedTo")>
  Public ReadOnly Property TuitionApplicant_ProgressedTo As Guid?
    Get
      ' The design-mode sample Guid keeps ProgressedTo visible in the designer.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' ProgressedTo is a Guid? reference with the same null propagation as the other columns.
      Return TuitionApplicant_TuitionApplicantLK?.ProgressedTo
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ProgressedTo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_ProgressedTo", result) Then
        ' The default caption is "Progressed To", fetched under the key "ProgressedTo".
        result = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_ProgressedTo (Visibility definitions)"
''' <summary>
''' Returns the visibility of ProgressedTo
''' </summary>
  Public ReadOnly Property TuitionApplicant_ProgressedTo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' In View mode, ProgressedTo shows only when it has a value.
            If Me.TuitionApplicant_ProgressedTo Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (ProgressedFrom)"
  'Column ProgressedFrom is already placed as table field

  <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
  Public ReadOnly Property TuitionApplicant_ProgressedFrom As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' ProgressedFrom is Nothing both when the lookup object is missing and when the column is
      ' unset.
      Return TuitionApplicant_TuitionApplicantLK?.ProgressedFrom
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ProgressedFrom_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_ProgressedFrom", result) Then
        ' The caption comes from the hook when one is given, otherwise from the language lookup.
        result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_ProgressedFrom (Visibility definitions)"
''' <summary>
''' Returns the visibility of ProgressedFrom
''' </summary>
  Public ReadOnly Property TuitionApplicant_ProgressedFrom_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' This mirrors ProgressedTo, so the pair appear and disappear independently of each
            ' other.
            If Me.TuitionApplicant_ProgressedFrom Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (ProgressedNotification)"
  'Column ProgressedNotification is already placed as table field

  <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
  Public ReadOnly Property TuitionApplicant_ProgressedNotification As Date?
    Get
      ' Design mode returns the sample date so ProgressedNotification renders in the designer.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TuitionApplicant_TuitionApplicantLK?.ProgressedNotification
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ProgressedNotification_Formatted As String
    Get
      Dim result As String = ""
      ' If the hook returns False, the built-in date pattern is used.
      If Not UserGetFormattedValue("TuitionApplicant_ProgressedNotification", result) Then
        If TuitionApplicant_ProgressedNotification.HasValue Then
          ' The pattern and CurrentUICulture match the other date columns, so every date in this
          ' view reads the same way.
          result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ProgressedNotification)
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ProgressedNotification_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_ProgressedNotification", result) Then
        result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_ProgressedNotification (Visibility definitions)"
''' <summary>
''' Returns the visibility of ProgressedNotification
''' </summary>
  Public ReadOnly Property TuitionApplicant_ProgressedNotification_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedNotification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' Is Nothing on this Date? checks HasValue, so a missing notification date hides the
            ' field in View mode only.
            If Me.TuitionApplicant_ProgressedNotification Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (Term1InvoiceLineID)"
  'Column Term1InvoiceLineID is already placed as table field

  <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID As Guid?
    Get
      ' Design mode returns a parsed constant Guid, so Term1InvoiceLineID has a value in the
      ' designer.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' The identifier is exposed as is, and nothing here resolves it to an invoice line.
      Return TuitionApplicant_TuitionApplicantLK?.Term1InvoiceLineID
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_Term1InvoiceLineID", result) Then
        ' The caption inserts spaces around the term number: "Term 1 Invoice Line ID".
        result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_Term1InvoiceLineID (Visibility definitions)"
''' <summary>
''' Returns the visibility of Term1InvoiceLineID
''' </summary>
  Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Term1InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' In View mode, an unset Term1InvoiceLineID is hidden.
            If Me.TuitionApplicant_Term1InvoiceLineID Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (Term2InvoiceLineID)"
  'Column Term2InvoiceLineID is already placed as table field

  <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Term2InvoiceLineID uses the same lookup as the other term columns. Each term has its own
      ' property, with no indexed access across terms.
      Return TuitionApplicant_TuitionApplicantLK?.Term2InvoiceLineID
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_Term2InvoiceLineID", result) Then
        result = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_Term2InvoiceLineID (Visibility definitions)"
''' <summary>
''' Returns the visibility of Term2InvoiceLineID
''' </summary>
  Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Term2InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            ' In View mode, Term2InvoiceLineID is hidden when it has no value, independently of
            ' the other terms.
            If Me.TuitionApplicant_Term2InvoiceLineID Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (Term3InvoiceLineID)"
  'Column Term3InvoiceLineID is already placed as table field

  <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-mode constant is parsed on every get, not cached.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TuitionApplicant_TuitionApplicantLK?.Term3InvoiceLineID
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_Term3InvoiceLineID", result) Then
        result = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_Term3InvoiceLineID (Visibility definitions)"
''' <summary>
''' Returns the visibility of Term3InvoiceLineID
''' </summary>
  Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Term3InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            If Me.TuitionApplicant_Term3InvoiceLineID Is Nothing Then
              ' Term3InvoiceLineID shows in View mode only when it has a value.
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (Term4InvoiceLineID)"
  'Column Term4InvoiceLineID is already placed as table field

  <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-mode sample lets Term4InvoiceLineID pass the View-mode value check in the
        ' designer.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TuitionApplicant_TuitionApplicantLK?.Term4InvoiceLineID
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_Term4InvoiceLineID", result) Then
        result = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_Term4InvoiceLineID (Visibility definitions)"
''' <summary>
''' Returns the visibility of Term4InvoiceLineID
''' </summary>
  Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Term4InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            If Me.TuitionApplicant_Term4InvoiceLineID Is Nothing Then
              ' Term4InvoiceLineID is hidden in View mode when it is unset.
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (Term5InvoiceLineID)"
  'Column Term5InvoiceLineID is already placed as table field

  <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns before TuitionApplicant_TuitionApplicantLK is read, as for every
        ' column.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TuitionApplicant_TuitionApplicantLK?.Term5InvoiceLineID
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_Term5InvoiceLineID", result) Then
        result = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
      End If
      Return result
    End Get
  End Property

#Region "TuitionApplicant_Term5InvoiceLineID (Visibility definitions)"
''' <summary>
''' Returns the visibility of Term5InvoiceLineID
''' </summary>
  Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_Term5InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModelViewMode.View Then  'Runtime layout definition
            If Me.TuitionApplicant_Term5InvoiceLineID Is Nothing Then
              ' In View mode, Term5InvoiceLineID is hidden when its Guid? has no value.
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region
#End Region

#Region "TuitionApplicant (Term6InvoiceLineID)"
  'Column Term6InvoiceLineID is already placed as table field

  <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
  Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Term6InvoiceLineID is read like the other terms and is Nothing when the lookup object is
      ' missing.
      Return TuitionApplicant_TuitionApplicantLK?.Term6InvoiceLineID
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_Term6InvoiceLineID", result) Then
        ' The label hook goes first, and the default caption "Term 6 Invoice Line ID" is used only
        ' when the hook returns False.
        result = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
      End If
      Return result
    End Get
  End Property


#End Region

#End Region

#End Region
End Class
