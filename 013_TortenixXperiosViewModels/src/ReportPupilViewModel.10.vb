Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Partial Public Class ReportPupilViewModel

#Region "---------------------------------------- Useful Lookups ------------------------------------------------------"

#End Region

#Region "---------------------------------------- Properties ----------------------------------------------------------"

    ''' <summary>
    ''' Visible Flag for Property "EventDelegate_PaidValue" (Nullable(Decimal))
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventDelegate_PaidValue_Visible As Boolean
        Get
            ' Resolution order: an explicit user Hide or Show always wins. Only Notspecified falls
            ' through to the view-mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("EventDelegate_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case eViewMode.SingleMode
                            ' In single mode only an amount exactly equal to zero hides the field,
                            ' and negative or positive amounts show it. In every other view mode
                            ' the field is always shown.
                            If EventDelegate_PaidValue = 0 Then Return False Else Return True ' Property EventDelegate_PaidValue (DataTypeEnum.Currency) in SinglePresentation
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get

    End Property

    '-----------------------------EXTERNAL TO TblGroupMemberEvent (Linked In): TblGroupMember --------------------
    '- Look Up Property GroupMemberID_GroupID (Lookup Property Data Type: Unique Identifier (Guid))
    '------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' External Lookup Property GroupMemberID_GroupID 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblGroupMember", "GroupID")>
        Public ReadOnly Property GroupMemberID_GroupID As Guid
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                ' This is reached only outside design mode. Every getter re-reads
                ' GroupMemberID_GroupMemberLK, so values follow whatever lookup item is current at
                ' the moment of reading.
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' The group id is taken directly from the lookup item with no conversion.
                    Return _lookupItem.GroupID
                Else
                    ' The property type is a non-nullable Guid, so Nothing here becomes
                    ' Guid.Empty. A missing lookup item therefore cannot be told apart from an
                    ' empty group id by testing for Nothing.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_GroupID 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_GroupID_Label As String
            Get
                Dim Value As String = ""
                ' The user label hook is tried first. Only when it returns False does the language
                ' lookup run, with "Group ID" as the default text for the key "GroupID".
                If UserGetLabelDsc("GroupMemberID_GroupID", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
                End If
                Return Value
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_GroupID 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_GroupID_Visible As Boolean
            Get
                ' A user override is the only way to hide the group id, because the view-mode rule
                ' below never returns False.
                Select Case UserCodeCheckVisibility("GroupMemberID_GroupID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            ' Only Case Else is present, so unless a user override hides it the
                            ' group id is shown in every view mode. It has no empty-value test
                            ' because this Guid can never be Nothing.
                            Case Else
                                Return True
                        End Select
                    ' Any enum value other than Hide, Show or Notspecified hides the field.
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMemberEvent (Linked In): TblGroupMember --------------------
        '- Look Up Property GroupMemberID_PupilID (Lookup Property Data Type: Unique Identifier (Guid))
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_PupilID 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "PupilID")>
        Public ReadOnly Property GroupMemberID_PupilID As Nullable(Of Guid)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                ' This is the same lookup as the other GroupMemberID_ properties. Each read of
                ' this property, including the one made by the visibility check, fetches it again.
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' PupilID passes through as a nullable value, so Nothing means either no
                    ' lookup item or no pupil on it.
                    Return _lookupItem.PupilID
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_PupilID 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_PupilID_Label As String
            Get
                Dim Value As String = ""
                ' The language key is the bare column name "PupilID", not the property name.
                ' "Pupil ID" is used only when the language lookup supplies nothing for that key.
                If UserGetLabelDsc("GroupMemberID_PupilID", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
                End If
                Return Value
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_PupilID 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_PupilID_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on whether a pupil id
                ' is present, and other modes always show the row.
                Select Case UserCodeCheckVisibility("GroupMemberID_PupilID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' On Nullable(Of Guid), IsNot Nothing tests HasValue. A stored
                                ' pupil id shows the field even when that id is Guid.Empty, and
                                ' only a missing lookup item or a missing id hides it.
                                Return (GroupMemberID_PupilID IsNot Nothing)
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_Status (Lookup Property Data Type: String)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_Status 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
        Public ReadOnly Property GroupMemberID_Status As String
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return "A" 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' Nothing is returned when there is no lookup item. An item holding an empty
                    ' string gives the same result in both the formatted text and the visibility
                    ' check.
                    Return _lookupItem.Status
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' This is the Formatted Value for lookup from tblGroupMember for lookup property "GroupMemberID_Status".
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Formatted As String
            Get
                Dim value As String = ""
                ' When the user hook returns True, value is returned as the hook left it, and none
                ' of the built-in mapping below runs, not even the Nothing check.
                If UserGetFormattedValue("GroupMemberID_Status", value) = False Then
                    ' Nothing comes from a missing lookup item and gives the same empty text as an
                    ' unknown code.
                    If GroupMemberID_Status Is Nothing Then
                        value = ""
                    Else
                        ' Each single-letter code maps to one display text. The visibility rule
                        ' tests the raw code, not this text, so in single mode an unrecognised
                        ' code keeps the field visible while this property returns "".
                        Select Case GroupMemberID_Status
                            Case "A" : value = "Active"
                            Case "C" : value = "Cancelled Application"
                            Case "D" : value = "Offer Declined"
                            Case "E" : value = "Evaluating"
                            Case "L" : value = "Considering"
                            Case "M" : value = "Modification Requested"
                            Case "O" : value = "Offered"
                            Case "R" : value = "Requested Cancellation"
                            Case "S" : value = "Submitted For Audition"
                            Case "V" : value = "Validation Required"
                            Case "W" : value = "Waiting List"
                            Case "Z" : value = "Progressing"
                            ' An unknown code yields empty text rather than the raw letter, so a
                            ' new status letter shows blank until a case is added here.
                            Case Else : value = ""
                        End Select
                    End If
                End If
                ' Every path ends with a non-Nothing string unless the hook itself supplied
                ' Nothing.
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_Status 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Label As String
            Get
                Dim Value As String = ""
                ' The key "Status" and the default text "Status" are the same word, so an
                ' untranslated label and a translated English one look alike.
                If UserGetLabelDsc("GroupMemberID_Status", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("Status", "Status")
                End If
                Return Value
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on the raw status
                ' code, not the formatted text.
                Select Case UserCodeCheckVisibility("GroupMemberID_Status")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' VB string comparison treats Nothing as equal to "", so a missing
                                ' lookup item (Status is Nothing) hides the field in single mode
                                ' just as an empty status does.
                                Return (GroupMemberID_Status <> "")
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "A" Active).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Active_Visible As Boolean
            Get
                ' The override key is the property name without the _Visible suffix, and each
                ' status constant has its own key like this one.
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Active")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    ' Per-code flags have no view-mode rule. Unless overridden, they are shown in
                    ' every mode and whatever the member's current status is.
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "C" Cancelled Application).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Cancelled_Visible As Boolean
            Get
                ' Each status constant has its own override key. Hiding one code therefore leaves
                ' the other codes and the main Status field unaffected.
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Cancelled")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "D" Offer Declined).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_OfferDeclined_Visible As Boolean
            Get
                ' As with the other codes, this flag is not tied to the member's current status.
                ' It stays visible unless the override hides it.
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_OfferDeclined")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "E" Evaluating).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Evaluating_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Evaluating")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "L" Considering).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Considering_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Considering")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "M" Modification Requested).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_ModificationRequested_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_ModificationRequested")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "O" Offered).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Offered_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Offered")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "R" Requested Cancellation).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_RequestedCancellation_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_RequestedCancellation")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "S" Submitted For Audition).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_SubmittedAudition_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_SubmittedAudition")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "V" Validation Required).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_ValidationRequired_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_ValidationRequired")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "W" Waiting List).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Waiting_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Waiting")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Status (Constant "Z" Progressing).
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Status_Progressing_Visible As Boolean
            Get
                ' The last code, "Z", follows the same rule as the others and is shown unless
                ' explicitly hidden.
                Select Case UserCodeCheckVisibility("GroupMemberID_Status_Progressing")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_StartDate (Lookup Property Data Type: Date)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_StartDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "StartDate")>
        Public ReadOnly Property GroupMemberID_StartDate As Nullable(Of DateTime)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' Nothing means no lookup item or no start date, and formatting and visibility
                    ' both treat it as absent.
                    Return _lookupItem.StartDate
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' This is the Formatted Value for lookup from tblGroupMember for lookup property "GroupMemberID_StartDate".
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_StartDate_Formatted As String
            Get
                Dim value As String = ""
                ' A True result from the hook keeps the hook's text even when the date is Nothing.
                ' Otherwise a missing date leaves value as "".
                If UserGetFormattedValue("GroupMemberID_StartDate", value) = False Then
                    If GroupMemberID_StartDate IsNot Nothing Then
                        ' The format uses the UI culture, so the month abbreviation follows the
                        ' user's display language. For example, 5 March 2024 under an English
                        ' culture gives "05-Mar-24", and the two-digit year drops the century.
                        value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_StartDate)
                    End If
                End If
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_StartDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_StartDate_Label As String
            Get
                Dim Value As String = ""
                ' The label key is "StartDate" with "Start Date" as the default, and a user label
                ' overrides both.
                If UserGetLabelDsc("GroupMemberID_StartDate", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
                End If
                Return Value
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_StartDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_StartDate_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on the start date
                ' being present.
                Select Case UserCodeCheckVisibility("GroupMemberID_StartDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' In single mode the start date row is hidden when the date is
                                ' Nothing. Other modes always show it.
                                Return (GroupMemberID_StartDate IsNot Nothing)
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_FinishDate (Lookup Property Data Type: Date)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_FinishDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "FinishDate")>
        Public ReadOnly Property GroupMemberID_FinishDate As Nullable(Of DateTime)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' The finish date may be Nothing even when a start date exists. The two are
                    ' read independently, and no order between them is checked here.
                    Return _lookupItem.FinishDate
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' This is the Formatted Value for lookup from tblGroupMember for lookup property "GroupMemberID_FinishDate".
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_FinishDate_Formatted As String
            Get
                Dim value As String = ""
                If UserGetFormattedValue("GroupMemberID_FinishDate", value) = False Then
                    If GroupMemberID_FinishDate IsNot Nothing Then
                        ' This uses the same pattern and culture as the start date, so both dates
                        ' read alike. For example, 31 July 2025 gives "31-Jul-25" in English.
                        value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_FinishDate)
                    End If
                End If
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_FinishDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_FinishDate_Label As String
            Get
                Dim Value As String = ""
                ' The label key is "FinishDate" with "Finish Date" as the default.
                If UserGetLabelDsc("GroupMemberID_FinishDate", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
                End If
                Return Value
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_FinishDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_FinishDate_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on the finish date
                ' being present.
                Select Case UserCodeCheckVisibility("GroupMemberID_FinishDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' The finish date row is hidden in single mode when the date is
                                ' Nothing, which is independent of the start date's visibility.
                                Return (GroupMemberID_FinishDate IsNot Nothing)
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_Subject (Lookup Property Data Type: Unique Identifier (Guid))
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_Subject 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "Subject")>
        Public ReadOnly Property GroupMemberID_Subject As Nullable(Of Guid)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' Subject is returned as an id, not text, and no display name is resolved in
                    ' this property.
                    Return _lookupItem.Subject
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_Subject 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Subject_Label As String
            Get
                Dim Value As String = ""
                ' The label key and the default text are both "Subject".
                If UserGetLabelDsc("GroupMemberID_Subject", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("Subject", "Subject")
                End If
                Return Value
            End Get
        End Property

        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Subject 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Subject_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on a subject id being
                ' present.
                Select Case UserCodeCheckVisibility("GroupMemberID_Subject")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' In single mode the subject row shows whenever an id is present,
                                ' including Guid.Empty.
                                Return (GroupMemberID_Subject IsNot Nothing)
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_Part (Lookup Property Data Type: String)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_Part 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
        Public ReadOnly Property GroupMemberID_Part As String
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return "(Part Value)" 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' The editor attribute declares a maximum of 50 characters. The value read
                    ' here is passed through as stored, without trimming or truncation.
                    Return _lookupItem.Part
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_Part 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Part_Label As String
            Get
                Dim Value As String = ""
                ' The label key and the default text are both "Part".
                If UserGetLabelDsc("GroupMemberID_Part", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("Part", "Part")
                End If
                Return Value
            End Get
        End Property

        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Part 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Part_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on Part being neither
                ' Nothing nor "".
                Select Case UserCodeCheckVisibility("GroupMemberID_Part")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' This is the same rule as Status: <> "" is False for both Nothing
                                ' and "", so a missing lookup item or an empty part hides the
                                ' field in single mode.
                                Return (GroupMemberID_Part <> "")
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_MemberNo (Lookup Property Data Type: String)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_MemberNo 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
        Public ReadOnly Property GroupMemberID_MemberNo As String
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return "(MemberNo Value)" 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' The member number is text, capped at 20 by the editor attribute, so leading
                    ' zeros and letters are kept as stored.
                    Return _lookupItem.MemberNo
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_MemberNo 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_MemberNo_Label As String
            Get
                Dim Value As String = ""
                ' The label key is "MemberNo" with "Member No" as the default.
                If UserGetLabelDsc("GroupMemberID_MemberNo", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
                End If
                Return Value
            End Get
        End Property

        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_MemberNo 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_MemberNo_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on the member number
                ' being neither Nothing nor "".
                Select Case UserCodeCheckVisibility("GroupMemberID_MemberNo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' A member number that is Nothing or "" hides the field in single
                                ' mode. A value made only of spaces is not equal to "" and stays
                                ' visible.
                                Return (GroupMemberID_MemberNo <> "")
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_Notes (Lookup Property Data Type: String)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_Notes 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
        Public ReadOnly Property GroupMemberID_Notes As String
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return "(Notes Value)" 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' Notes are capped at 255 by the editor attribute and returned as stored.
                    ' Nothing means no lookup item or no notes.
                    Return _lookupItem.Notes
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_Notes 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Notes_Label As String
            Get
                Dim Value As String = ""
                ' The label key and the default text are both "Notes".
                If UserGetLabelDsc("GroupMemberID_Notes", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("Notes", "Notes")
                End If
                Return Value
            End Get
        End Property

        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Notes 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Notes_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on Notes being neither
                ' Nothing nor "".
                Select Case UserCodeCheckVisibility("GroupMemberID_Notes")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' Notes follow the same rule, so whitespace-only notes count as
                                ' present and keep the field visible in single mode.
                                Return (GroupMemberID_Notes <> "")
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_Booker (Lookup Property Data Type: Unique Identifier (Guid))
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_Booker 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "Booker")>
        Public ReadOnly Property GroupMemberID_Booker As Nullable(Of Guid)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' This returns the booker's id only. A missing lookup item and an unset booker
                    ' both give Nothing.
                    Return _lookupItem.Booker
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_Booker 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Booker_Label As String
            Get
                Dim Value As String = ""
                ' The label key and the default text are both "Booker".
                If UserGetLabelDsc("GroupMemberID_Booker", Value) = False Then
                    Value = XperiosLanguage.GetLanguageString("Booker", "Booker")
                End If
                Return Value
            End Get
        End Property

        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_Booker 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_Booker_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on a booker id being
                ' present.
                Select Case UserCodeCheckVisibility("GroupMemberID_Booker")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' The booker row shows in single mode whenever the id has a value.
                                Return (GroupMemberID_Booker IsNot Nothing)
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_LeaveRequestNotificationDate (Lookup Property Data Type: Date)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_LeaveRequestNotificationDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
        Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate As Nullable(Of DateTime)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' Nothing means no lookup item or no notification date recorded.
                    Return _lookupItem.LeaveRequestNotificationDate
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' This is the Formatted Value for lookup from tblGroupMember for lookup property "GroupMemberID_LeaveRequestNotificationDate".
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Formatted As String
            Get
                Dim value As String = ""
                If UserGetFormattedValue("GroupMemberID_LeaveRequestNotificationDate", value) = False Then
                    If GroupMemberID_LeaveRequestNotificationDate IsNot Nothing Then
                        ' This is the same dd-MMM-yy pattern under the UI culture. With no
                        ' notification date the text stays "".
                        value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestNotificationDate)
                    End If
                End If
                ' This returns "" when there is no date and the hook did not claim the value.
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Label for External Lookup Property GroupMemberID_LeaveRequestNotificationDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Label As String
            Get
                Dim Value As String = ""
                ' A user-supplied label takes precedence over the "Notification" default below.
                If UserGetLabelDsc("GroupMemberID_LeaveRequestNotificationDate", Value) = False Then
                    ' The default English text is "Notification", not the property or key name, so
                    ' the fallback label differs from the language key.
                    Value = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
                End If
                Return Value
            End Get
        End Property


        ''' <summary>
        ''' Visible Flag for External Lookup Property GroupMemberID_LeaveRequestNotificationDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Visible As Boolean
            Get
                ' Explicit Hide or Show wins. Otherwise single mode depends on the notification
                ' date being present.
                Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestNotificationDate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case ViewMode
                            Case eViewMode.SingleMode
                                ' In single mode this row is hidden when there is no notification
                                ' date.
                                Return (GroupMemberID_LeaveRequestNotificationDate IsNot Nothing)
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        '-----------------------------EXTERNAL TO TblGroupMember: TblGroupMember --------------------
        '- Look Up Property GroupMemberID_LeaveRequestDate (Lookup Property Data Type: Date)
        '------------------------------------------------------------------------------------------------------------

        ''' <summary>
        ''' External Lookup Property GroupMemberID_LeaveRequestDate 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <VSEditor("tblGroupMember", "LeaveRequestDate")>
        Public ReadOnly Property GroupMemberID_LeaveRequestDate As Nullable(Of DateTime)
            Get
                'Fetch the value based on default item on a lookup list
                If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000") 'This is a preset Value for Design Mode Only based on metadata configuration for this property
                Dim _lookupItem As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If _lookupItem IsNot Nothing Then
                    ' This returns the leave request date as stored, and Nothing when there is no
                    ' lookup item or no date.
                    Return _lookupItem.LeaveRequestDate
                Else
                    Return Nothing
                End If
            End Get
        End Property


#End Region 'Properties

#Region "---------------------------------------- Filtered Lists ------------------------------------------------------"

#End Region

#Region "---------------------------------------- Internal only Properties --------------------------------------------"

#End Region

End Class
