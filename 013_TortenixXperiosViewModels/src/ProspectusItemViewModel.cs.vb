' Exposes fields of the service type record returned by Me.ServiceType_ServiceTypeLK as read-only
' properties on the prospectus item view model, so a view can bind to them without reaching into
' that record. Most fields come as a group: a value property, a _Label property for its caption,
' and a _Visible property that decides whether it is shown. Two coded fields also get a _Formatted
' text property. Every value getter returns a fixed placeholder in design mode and the type's
' default when no record is found. Labels and visibility first ask the user hooks UserGetLabelDsc
' and UserCodeCheckVisibility, and only fall back to built-in rules when the hook gives no answer.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy


Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel


    ''' <summary>
    ''' Passes AssignmentInfo through from the service type record. When no record is found the
    ''' result is Nothing, and the matching _Visible property then treats it the same as an empty
    ''' string.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get

            ' In design mode no record is loaded, so a fixed placeholder string is returned and
            ' the field still shows some text in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(AssignmentInfo Value)"
            End If
            ' The record is read once into a local variable, so the null test and the field read
            ' below both use the same object.
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            ' With no record the property returns Nothing rather than raising an error. Any
            ' binding to this property must therefore allow a null string.
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.AssignmentInfo

        End Get
    End Property
    ''' <summary>
    ''' Works out the caption in two steps. A user-supplied description from UserGetLabelDsc wins.
    ''' If there is none, the language lookup runs with the column name as key and the English text
    ''' as the default.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim ll As String = ""

            ' UserGetLabelDsc returns True when it has supplied a label, and whatever it left in
            ' ll is then returned unchanged. On False, ll is replaced by the language string, so a
            ' blank label from the hook is only kept when the hook reports success.
            If Not UserGetLabelDsc("ServiceType_AssignmentInfo", ll) Then
                ll = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Decides visibility in order. An explicit Hide or Show from the user hook is final. Only
    ''' Notspecified falls through to the view-mode rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_AssignmentInfo")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user override, list mode shows the field only when it has text. Every
                ' other view mode always shows it, so an empty field stays editable in detail
                ' views.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            ' In VB a string compared with "" is also equal when it is Nothing. A
                            ' missing record (Nothing) and an empty AssignmentInfo ("") are
                            ' therefore both hidden in list mode, while "x" is shown.
                            If ServiceType_AssignmentInfo = "" Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                ' Reached only for enum values other than Hide, Show and Notspecified. These hide
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read-through pattern for ApplicationText, limited by the attribute to 4000 characters.
    ''' Nothing is returned when no record is found.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ApplicationText

        End Get
    End Property
    ''' <summary>
    ''' Caption for ApplicationText. A hook label takes priority over the language string keyed
    ''' "ApplicationText".
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ApplicationText", ll) Then
                ll = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Same three-way decision as the other text fields. In list mode an empty or missing
    ''' ApplicationText hides the column cell.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ApplicationText")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            ' Nothing and "" both compare equal to "" here, so either one hides
                            ' the value in list mode.
                            If ServiceType_ApplicationText = "" Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-through of AcceptedText from the service type record. It returns a design placeholder
    ''' in the designer and Nothing when no record is found.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.AcceptedText

        End Get
    End Property
    ''' <summary>
    ''' Caption for AcceptedText, taken from the user hook first and from the language table second.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_AcceptedText", ll) Then
                ll = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for AcceptedText. The user override comes first, then list mode hides empty
    ''' values, and all other modes show the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_AcceptedText")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            If ServiceType_AcceptedText = "" Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-through of OfferAcceptanceInfo with the same 4000-character attribute and the same null
    ''' behaviour as the other text fields.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.OfferAcceptanceInfo

        End Get
    End Property
    ''' <summary>
    ''' Caption for OfferAcceptanceInfo. The fallback key is the bare column name, without the
    ''' ServiceType_ prefix that the hook uses.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", ll) Then
                ll = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for OfferAcceptanceInfo. Only list mode with no override looks at the value
    ''' itself.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            If ServiceType_OfferAcceptanceInfo = "" Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-through of WithdrawalEmailText. It returns Nothing when no service type record is
    ''' found.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.WithdrawalEmailText

        End Get
    End Property
    ''' <summary>
    ''' Caption for WithdrawalEmailText from the hook, or else the language string keyed
    ''' "WithdrawalEmailText".
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_WithdrawalEmailText", ll) Then
                ll = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for WithdrawalEmailText. An empty or missing value is hidden only in list mode
    ''' when no override applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            If ServiceType_WithdrawalEmailText = "" Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of DirectPurchase. In a Boolean property, Return Nothing yields False,
    ''' so a missing record cannot be told apart from a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.DirectPurchase

        End Get
    End Property
    ''' <summary>
    ''' Caption for DirectPurchase. The hook label wins over the language default.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_DirectPurchase", ll) Then
                ll = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Boolean fields have no list-mode emptiness test. Without an override the Select Case on
    ''' ViewMode has only Case Else, so the field shows in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_DirectPurchase")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select Case has a single Case Else branch, so any ViewMode value
                    ' returns True.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of UseOfferProcess. It is False in design mode and also False when no
    ''' record is found.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.UseOfferProcess

        End Get
    End Property
    ''' <summary>
    ''' Caption for UseOfferProcess, with "Use Offer Process" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_UseOfferProcess", ll) Then
                ll = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for UseOfferProcess. Hide and Show from the hook are final, Notspecified always
    ''' shows, and any other value hides.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_UseOfferProcess")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressSchedules. A missing record reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ProgressSchedules

        End Get
    End Property
    ''' <summary>
    ''' Caption for ProgressSchedules from the hook or the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ProgressSchedules", ll) Then
                ll = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for ProgressSchedules follows the Boolean rule: it shows in every view mode
    ''' unless the hook says Hide or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ProgressSchedules")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressActivities. A missing record gives False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ProgressActivities

        End Get
    End Property
    ''' <summary>
    ''' Caption for ProgressActivities. The language key is "ProgressActivities", while the built-in
    ''' default text reads "Progress Pupils", so the displayed default differs from the property
    ''' name.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ProgressActivities", ll) Then
                ll = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for ProgressActivities uses the same Boolean rule with no view-mode distinction.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ProgressActivities")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressActivitiesAutomatically. It is False in design mode and when
    ''' no record is found.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ProgressActivitiesAutomatically

        End Get
    End Property
    ''' <summary>
    ''' Caption for ProgressActivitiesAutomatically. The default text is "Progress Pupils
    ''' Automatically" when neither the hook nor the language table supplies one.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", ll) Then
                ll = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for ProgressActivitiesAutomatically. Without an override it is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer read-through of ProgressActivitiesReminderPeriod. Return Nothing yields 0 for an
    ''' Integer, so a missing record reads as a period of 0. Design mode returns 1 so the designer
    ''' shows a non-zero value.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod() As Integer
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ProgressActivitiesReminderPeriod

        End Get
    End Property
    ''' <summary>
    ''' Caption for ProgressActivitiesReminderPeriod, defaulting to "Progress Pupils Reminder
    ''' Period".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", ll) Then
                ll = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for the reminder period. Here list mode tests for 0 rather than an empty string,
    ''' because the value is numeric.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            ' In list mode with no override, 0 hides the value and any other
                            ' number, such as 7, shows it. A missing record also yields 0, so it
                            ' is hidden the same way.
                            If ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte read-through of ProgressActivitiesTimeLimit, so the value lies in 0 to 255. A missing
    ''' record reads as 0, and design mode shows 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit() As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ProgressActivitiesTimeLimit

        End Get
    End Property
    ''' <summary>
    ''' Caption for ProgressActivitiesTimeLimit, defaulting to "Progress Pupils Time Limit".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", ll) Then
                ll = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for the time limit. Unlike the reminder period, 0 is not hidden in list mode;
    ''' without an override it always shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte read-through of StartDateOption. The _Formatted property below reads this value as a
    ''' set of bit flags. A missing record gives 0, meaning no flags set. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption() As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.StartDateOption

        End Get
    End Property
    ''' <summary>
    ''' Builds readable text from the StartDateOption flags. A user hook can supply the whole text;
    ''' otherwise the text is built from the bits.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted() As String
        Get
            Dim ll As String = ""
            ' If UserGetFormattedValue returns True, ll holds its text and the bit decoding is
            ' skipped entirely.
            If UserGetFormattedValue("ServiceType_StartDateOption", ll) = False Then
                ' Each set bit adds one phrase, in the fixed order 1, 2, 4. Later phrases are
                ' joined with " And ". For example, 5 (bits 1 and 4) gives "Start ASAP And Start
                ' Next Term", 0 gives an empty string, and 8 also gives an empty string because
                ' bits above 4 are never tested.
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is only added when ll already holds a phrase, so a single flag
                    ' such as 2 yields "Start of Term or Half Term" with no leading " And ".
                    If ll <> "" Then
                        ll += " And "
                    End If
                    ll += "Start ASAP"
                End If
                ' Bit 2 is tested independently of bit 1, so 3 produces both phrases rather than
                ' choosing one.
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If ll <> "" Then
                        ll += " And "
                    End If
                    ll += "Start of Term or Half Term"
                End If
                ' Bit 4 is the last flag checked. With all three set (7) the result is all three
                ' phrases, joined in bit order.
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If ll <> "" Then
                        ll += " And "
                    End If
                    ll += "Start Next Term"
                End If
            End If
            Return ll
        End Get

    End Property
    ''' <summary>
    ''' Caption for StartDateOption from the hook, or else the language string with "Start Date
    ''' Option" as the default.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_StartDateOption", ll) Then
                ll = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for the StartDateOption field as a whole. Without an override it shows in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_StartDateOption")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a single StartDateOption choice. It asks the hook under its own key, and
    ''' Notspecified shows it with no view-mode test, so each choice can be hidden separately from
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
            Select Case vv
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
    ''' Per-choice visibility under the key "ServiceType_StartDateOption_StartNextHalfTerm".
    ''' Notspecified shows the choice, and any value other than Hide, Show or Notspecified hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
            Select Case vv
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
    ''' Per-choice visibility for the Start Next Term option. It works the same way and is
    ''' independent of the other two choices.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
            Select Case vv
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
    ''' Byte read-through of StartDateOverrun, in the range 0 to 255. A missing record reads as 0,
    ''' and design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun() As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.StartDateOverrun

        End Get
    End Property
    ''' <summary>
    ''' Caption for StartDateOverrun, defaulting to "Start Date Overrun".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", ll) Then
                ll = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for StartDateOverrun. Without an override it shows in every view mode, including
    ''' list mode when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_StartDateOverrun")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code for InvoiceFrequency, limited by the attribute to length 1. Design
    ''' mode returns "T", which the _Formatted property shows as "Termly". A missing record returns
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency() As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "T"
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.InvoiceFrequency

        End Get
    End Property
    ''' <summary>
    ''' Turns the InvoiceFrequency code into display text. The user hook may supply the text first;
    ''' otherwise the known codes are mapped.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted() As String
        Get
            Dim ll As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", ll) = False Then
                ' A Nothing code yields an empty string, so the Select Case below only ever sees a
                ' real string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    ll = ""
                Else
                    ' "T" maps to "Termly" and "Y" to "Yearly". Any other code, including "",
                    ' gives an empty string rather than echoing the raw code.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T" : ll = "Termly"
                        Case "Y" : ll = "Yearly"
                        Case Else
                            ll = ""
                    End Select
                End If
            End If
            Return ll
        End Get

    End Property
    ''' <summary>
    ''' Caption for InvoiceFrequency from the hook, or else the language string defaulting to
    ''' "Invoice Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", ll) Then
                ll = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for InvoiceFrequency. In list mode with no override, a missing or empty code
    ''' hides it. Any non-empty code, even an unmapped one like "M", shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.List
                            ' Nothing = "" is True in VB, so a null code from a missing record is
                            ' hidden in list mode just like an empty one.
                            If ServiceType_InvoiceFrequency = "" Then Return False Else Return True

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Termly choice under its own hook key. Without an override it is always
    ''' shown, whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
            Select Case vv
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
    ''' Visibility of the Yearly choice. It uses the same per-choice rule as Termly and is
    ''' independent of it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
            Select Case vv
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
    ''' Boolean read-through of AutoSchedule. It is False in design mode and False when no record is
    ''' found.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.AutoSchedule

        End Get
    End Property
    ''' <summary>
    ''' Caption for AutoSchedule, defaulting to "Auto Schedule".
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_AutoSchedule", ll) Then
                ll = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for AutoSchedule. Without an override it is always shown, and an unlisted hook
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_AutoSchedule")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressActivitiesDiscountsReApply. A missing record reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.ProgressActivitiesDiscountsReApply

        End Get
    End Property
    ''' <summary>
    ''' Caption for ProgressActivitiesDiscountsReApply, defaulting to "Progress Pupils Discounts Re
    ''' Apply".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", ll) Then
                ll = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for ProgressActivitiesDiscountsReApply follows the Boolean rule, with no
    ''' view-mode distinction.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of IncludeTimeInOfferEmails. It is False in design mode and when no
    ''' record is found.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.IncludeTimeInOfferEmails

        End Get
    End Property
    ''' <summary>
    ''' Caption for IncludeTimeInOfferEmails from the hook, or else the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim ll As String = ""

            If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", ll) Then
                ll = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return ll
        End Get

    End Property

    ''' <summary>
    ''' Visibility for IncludeTimeInOfferEmails. Hide and Show are final, and Notspecified shows the
    ''' field in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim vv = UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
            Select Case vv
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of AllowOrganisations. As with the other flags, design mode and a
    ''' missing record both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations() As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim MergedRecord = Me.ServiceType_ServiceTypeLK
            If MergedRecord Is Nothing Then
                Return Nothing
            End If
            Return MergedRecord.AllowOrganisations

        End Get
    End Property
End Class
