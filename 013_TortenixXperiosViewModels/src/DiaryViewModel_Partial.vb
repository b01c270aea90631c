' Adds read-only display properties to DiaryViewModel for the fields of a linked tuition applicant
' record. Field values come from TuitionApplicant_TuitionApplicantLK through null-conditional
' access, and most fields also get a _Label getter and a _Visible getter, with _Formatted text for
' the status and the start date. Label, format and visibility getters ask the UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility hooks first, and fall back to a built-in rule
' only when a hook returns False or reports Notspecified. Several built-in visibility rules read
' ViewMode and the field's own value getter, so visibility depends on the value getters working.
' Every body sits under the CLIENT compile constant, and other builds return Nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading
Imports VelneNor.SDK

Partial Public Class DiaryViewModel


    ''' <summary>
    ''' Turns the one-letter applicant status code into display text. The UserGetFormattedValue hook
    ''' gets the first chance, and the built-in code table is used only when that call returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Formatted As String
        Get
#If CLIENT Then
            ' Starts as an empty string so that a missing status, or a code outside the table, is
            ' shown as blank text and not as Nothing.
            Dim responseFValue As String = ""
            ' When the hook returns True, whatever responseFValue holds after the call is returned
            ' unchanged and the table below is skipped.
            If (Not UserGetFormattedValue("TuitionApplicant_Status", responseFValue)) Then
                ' A status of Nothing is caught here before the Select Case, so the table only
                ' ever compares real codes and the result stays blank.
                If (Me.TuitionApplicant_Status Is Nothing) Then
                    responseFValue = ""
                Else
                    ' Maps each known code to its text. For example, "O" gives "Offered" and "Q"
                    ' gives "Waiting Schedule". Thirteen codes are listed, and adding a status
                    ' means adding a Case here and, if it needs its own switch, a matching
                    ' _Visible property below.
                    Select Case Me.TuitionApplicant_Status
                        Case "A"
                            responseFValue = "Active"
                        Case "C"
                            responseFValue = "Cancelled Application"
                        Case "D"
                            responseFValue = "Offer Declined"
                        Case "E"
                            responseFValue = "Evaluating"
                        Case "L"
                            responseFValue = "Considering"
                        Case "M"
                            responseFValue = "Modification Requested"
                        Case "O"
                            responseFValue = "Offered"
                        Case "Q"
                            responseFValue = "Waiting Schedule"
                        Case "R"
                            responseFValue = "Requested Cancellation"
                        Case "T"
                            responseFValue = "Teacher Accepted"
                        Case "V"
                            responseFValue = "Validation Required"
                        Case "W"
                            responseFValue = "Waiting List"
                        Case "Z"
                            responseFValue = "Progressing"
                        ' A code that is not in the table yields blank text, not an error, so a
                        ' new status shows as empty until it is added above.
                        Case Else
                            responseFValue = ""
                    End Select
                End If
            End If
            Return responseFValue
#Else
            ' Builds without CLIENT have no formatting logic and always return Nothing.
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the caption for the status field. A text supplied by UserGetLabelDsc wins, and
    ''' otherwise the caption comes from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_Status", labelDescription) = False) Then
                ' Reached only when the hook returns False. It passes a lookup key and a readable
                ' text to GetLanguageString.
                labelDescription = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the status field is shown. An explicit Hide or Show from the hook is final,
    ''' and Notspecified falls through to a rule based on the view mode and whether a status is
    ''' present.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' No override was given, so the field's own content decides, but only in view mode
                ' 0.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' Under VB string comparison a Nothing status and a zero-length status
                            ' both equal "", so in view mode 0 the field is hidden in both cases.
                            If (Me.TuitionApplicant_Status = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Any view mode other than 0 shows the status even when it is blank.
                        Case Else
                            Return True
                    End Select
                ' Any enum value besides the three listed hides the field.
                Case Else : Return False
            End Select
#Else
            ' Under VB rules Nothing converts to False for a Boolean, so non-CLIENT builds report
            ' the field as hidden.
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' One visibility switch per status option, each keyed by its own name. Unlike the field-level
    ''' rule, there is no value check, so Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Active_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no override the option stays visible in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the other option switches: Hide gives False, Show and Notspecified
    ''' give True, and anything else gives False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Cancelled_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule, with only the key passed to UserCodeCheckVisibility differing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferDeclined_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule again. A hook returning Hide for this key is the only way to hide it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Evaluating_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule. The key string must match what the hook expects exactly, or
    ''' Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Considering_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed by "TuitionApplicant_Status_ModificationRequested".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule. The key here is "TuitionApplicant_Status_OfferPlaced", and hooks must use that
    ''' exact text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferPlaced_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule. The key here is "TuitionApplicant_Status_QueuedToSchedule", and hooks must use
    ''' that exact text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_QueuedToSchedule_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_QueuedToSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed by "TuitionApplicant_Status_RequestedCancellation".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed by "TuitionApplicant_Status_TeacherAccepted".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_TeacherAccepted_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_TeacherAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed by "TuitionApplicant_Status_ValidationRequired".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ValidationRequired_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed by "TuitionApplicant_Status_Waiting".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Waiting_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The last option switch, with the same rule and keyed by
    ''' "TuitionApplicant_Status_Progressing".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Progressing_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' InterestSource 
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TuitionApplicant_InterestSource As System.Nullable(Of System.Guid)
        Get
#If CLIENT Then
            ' In design mode a fixed placeholder Guid is returned, so no linked record is touched.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When the linked record is Nothing, the null-conditional access yields a Nullable
            ' with no value, which the _Visible rule treats as absent.
            Return Me.TuitionApplicant_TuitionApplicantLK?.InterestSource
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook when it supplies one, otherwise from XperiosLanguage with
    ''' the InterestSource key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_InterestSource", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the status visibility, except that presence is tested with HasValue because
    ''' the value is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' In view mode 0 the field is hidden when no source is set, including
                            ' when the linked record itself is missing.
                            If (Me.TuitionApplicant_InterestSource.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' StartDate 
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As System.Nullable(Of System.DateTime)
        Get
#If CLIENT Then
            ' Design mode gets a fixed placeholder date, so the formatted and visible getters have
            ' something to show.
            If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")
            ' Yields an empty Nullable(Of DateTime) when the linked record is missing.
            Return Me.TuitionApplicant_TuitionApplicantLK?.StartDate
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the start date as text. The hook is asked first, and otherwise the built-in pattern
    ''' is used only when a date is present.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
#If CLIENT Then
            Dim responseFValue As String = ""
            If (Not UserGetFormattedValue("TuitionApplicant_StartDate", responseFValue)) Then
                ' Without a date the result stays an empty string, not Nothing.
                If (Me.TuitionApplicant_StartDate.HasValue) Then
                    ' Boxing the Nullable passes the underlying DateTime, so the pattern applies:
                    ' two-digit day, the abbreviated month name of the current UI culture, and a
                    ' two-digit year, joined by hyphens.
                    responseFValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_StartDate)
                End If
            End If
            Return responseFValue
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the StartDate
    ''' key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_StartDate", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' In view mode 0 the field is hidden when no start date is set, and in other modes it is
    ''' shown. Hook overrides win as usual.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            If (Me.TuitionApplicant_StartDate.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' Notes 
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_Notes As System.String
        Get
#If CLIENT Then
            ' Design mode shows a fixed placeholder text in place of the notes.
            If (Bootstrapper.IsDesignMode) Then Return "(Notes Value)"
            ' Returns Nothing when the linked record is missing, which the _Visible check below
            ' treats the same as empty text.
            Return Me.TuitionApplicant_TuitionApplicantLK?.Notes
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the Notes key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_Notes", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Notes_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' A Nothing value and a zero-length value both equal "" here, so blank
                            ' notes are hidden in view mode 0.
                            If (Me.TuitionApplicant_Notes = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' HireRequired 
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
#If CLIENT Then
            ' A Boolean field, so design mode uses a fixed False.
            If (Bootstrapper.IsDesignMode) Then Return False
            ' The null-conditional access gives a nullable result, and If collapses a missing
            ' linked record to False so that this property never needs to be nullable.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.HireRequired, False)
#Else
            ' Nothing assigned to a Boolean is False, so non-CLIENT builds read as not required.
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the HireRequired
    ''' key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_HireRequired", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireRequired_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only Case Else, so every view mode shows the field. A False
                    ' value is still a value worth showing, unlike the blank checks used for the
                    ' other fields.
                    Select Case (Me.ViewMode)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' HireID 
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TuitionApplicant_HireID As System.Nullable(Of System.Guid)
        Get
#If CLIENT Then
            ' Design mode returns the fixed placeholder Guid.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty when the linked record is missing or no hire is set.
            Return Me.TuitionApplicant_TuitionApplicantLK?.HireID
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the HireID key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_HireID", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireID_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' In view mode 0 the field is visible only when a hire Guid is set.
                            If (Me.TuitionApplicant_HireID.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' CurrentLevel 
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As System.String
        Get
#If CLIENT Then
            ' Design mode shows a fixed placeholder text.
            If (Bootstrapper.IsDesignMode) Then Return "(CurrentLevel Value)"
            ' Returns Nothing when the linked record is missing.
            Return Me.TuitionApplicant_TuitionApplicantLK?.CurrentLevel
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the CurrentLevel
    ''' key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_CurrentLevel", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' A Nothing or zero-length level hides the field in view mode 0, as
                            ' with Notes.
                            If (Me.TuitionApplicant_CurrentLevel = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' Activity 
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TuitionApplicant_Activity As System.Guid
        Get
#If CLIENT Then
            ' Non-nullable Guid, so design mode returns the fixed placeholder directly.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing linked record collapses to Guid.Empty instead of Nothing, because this
            ' property's type cannot hold Nothing.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.Activity, Guid.Empty)
#Else
            ' Nothing assigned to a Guid gives Guid.Empty, so non-CLIENT builds match the
            ' missing-record result.
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the Activity key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Activity_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_Activity", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Activity_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else is present, so with no override the activity is shown in
                    ' every view mode, even when it is Guid.Empty.
                    Select Case (Me.ViewMode)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' TeacherID 
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As System.Nullable(Of System.Guid)
        Get
#If CLIENT Then
            ' Design mode returns the fixed placeholder Guid.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty when the linked record is missing or no teacher is assigned.
            Return Me.TuitionApplicant_TuitionApplicantLK?.TeacherID
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the TeacherID
    ''' key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_TeacherID", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherID_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' In view mode 0 the field is hidden until a teacher Guid is present.
                            If (Me.TuitionApplicant_TeacherID.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' Subject 
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TuitionApplicant_Subject As System.Nullable(Of System.Guid)
        Get
#If CLIENT Then
            ' Design mode returns the fixed placeholder Guid.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty when the linked record is missing or no subject is set.
            Return Me.TuitionApplicant_TuitionApplicantLK?.Subject
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the Subject key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subject_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_Subject", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Subject_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' In view mode 0 the field is visible only when a subject Guid is set.
                            If (Me.TuitionApplicant_Subject.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' ActivityRate 
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TuitionApplicant_ActivityRate As System.Nullable(Of System.Guid)
        Get
#If CLIENT Then
            ' Design mode returns the fixed placeholder Guid.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty when the linked record is missing or no rate is set.
            Return Me.TuitionApplicant_TuitionApplicantLK?.ActivityRate
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the ActivityRate
    ''' key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityRate_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_ActivityRate", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityRate_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' In view mode 0 the field is visible only when a rate Guid is set.
                            If (Me.TuitionApplicant_ActivityRate.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' Bursary1 
    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TuitionApplicant_Bursary1 As System.Nullable(Of System.Guid)
        Get
#If CLIENT Then
            ' Design mode returns the fixed placeholder Guid.
            If (Bootstrapper.IsDesignMode) Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty when the linked record is missing or no bursary is set.
            Return Me.TuitionApplicant_TuitionApplicantLK?.Bursary1
#Else
            Return Nothing
#End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook first, otherwise from XperiosLanguage with the Bursary1 key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1_Label As String
        Get
#If CLIENT Then
            Dim labelDescription As String = ""
            If (UserGetLabelDsc("TuitionApplicant_Bursary1", labelDescription) = False) Then
                labelDescription = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return labelDescription
#Else
            Return Nothing
#End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Bursary1_Visible As Boolean
        Get
#If CLIENT Then
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case (Me.ViewMode)
                        Case 0 ' Start with ViewModeEnum
                            ' In view mode 0 the field is visible only when a bursary Guid is set.
                            If (Me.TuitionApplicant_Bursary1.HasValue) Then
                                Return True
                            Else
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
#Else
            Return Nothing
#End If
        End Get
    End Property


    ' Bursary1Amt 
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt As System.Decimal
        Get
#If CLIENT Then
            ' Design mode shows an amount of 1, so the field is not blank in the designer.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' A missing linked record or amount collapses to 0D, so callers always get a plain
            ' Decimal. A zero amount therefore cannot be told apart from a missing one.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.Bursary1Amt, 0D)
#Else
            ' Nothing assigned to a Decimal is 0, so non-CLIENT builds read as a zero amount.
            Return Nothing
#End If
        End Get
    End Property

End Class
