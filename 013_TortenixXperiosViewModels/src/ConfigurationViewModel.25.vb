' Exposes the fields of a linked service-type record as read-only bindable values, each read
' through PupilConsent1ServiceType_ServiceTypeLK. Each field follows one pattern: a value getter
' that returns a fixed value in design mode and otherwise reads the lookup, falling back to
' Nothing, 0 or False when no record is linked; a _Label getter; and a _Visible getter. Labels
' come from user code first, then a language-string lookup with an English default. Visibility is
' settled by UserCodeCheckVisibility first, and only its Notspecified answer lets ViewMode decide.
' Coded fields add a _Formatted getter and per-option _Visible getters, and nothing is cached, so
' every read recomputes from the lookup.
Imports Tortenix.Xperios

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports System.ComponentModel

Imports VelneNor.SDK

Partial Public Class ConfigurationViewModel


    ''' <summary>
    ''' Shown by default in every mode, because both ViewMode branches under Notspecified return
    ''' True, so only a Hide answer from user code can hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            ' User code gets the first say through the field's key string; the key must match the
            ' property prefix exactly, or user-code overrides for this field will not be found.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified defers to the record-card mode, but here View and every other
                    ' mode give the same answer.
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any answer other than Hide, Show or Notspecified hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Guid reference to the service type's manager, read from the linked lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property PupilConsent1ServiceType_Manager As Guid?
        Get
            ' Design mode returns a fixed Guid without touching the lookup, so a designer surface
            ' can bind without a loaded record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional yields Nothing when no lookup record is linked, which the
                ' nullable Guid return type can carry; a record whose Manager column is empty also
                ' gives Nothing.
                Return PupilConsent1ServiceType_ServiceTypeLK()?.Manager
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the Manager field, computed on each read.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Manager_Label As String
        Get
            Dim lLabel = ""
            ' UserGetLabelDsc is tried first; only when it returns False does the language lookup
            ' supply the caption, keyed "Manager" with "Manager" as its English default. When it
            ' returns True, whatever lLabel holds after the call is returned.
            If Not UserGetLabelDsc("PupilConsent1ServiceType_Manager", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' User code decides first; with no user-code answer, View mode shows the field only when a
    ''' manager Guid is present, and edit modes always show it so a value can be entered.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_Manager_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' IsNothing is True both when no lookup record is linked and when the
                            ' record has no manager, so either case hides the field in View mode.
                            Return If(IsNothing(PupilConsent1ServiceType_Manager), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Guid reference to the service type's assistant manager, read the same way as Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property PupilConsent1ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives Nothing when the lookup returns Nothing, so callers must handle a missing
                ' value even outside design mode.
                Return PupilConsent1ServiceType_ServiceTypeLK()?.AssistantManager
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for AssistantManager; user code overrides, otherwise the language key
    ''' "AssistantManager" with default "Assistant Manager".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AssistantManager_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_AssistantManager", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Manager visibility: Hide and Show from user code win, and under
    ''' Notspecified View mode hides an empty value.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AssistantManager_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' Hidden in View mode when the Guid has no value, whether because no
                            ' record is linked or the column is empty.
                            Return If(IsNothing(PupilConsent1ServiceType_AssistantManager), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Booking type code, read as an Integer; the _Formatted getter maps 0, 1 and 2 to display
    ''' text.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' Integer cannot hold Nothing, so an unlinked record falls back to 0 explicitly
                ' instead of using the null-conditional.
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, 0, PupilConsent1ServiceType_ServiceTypeLK.BookingType)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the booking type code; user code may supply the text, otherwise the code is
    ''' mapped by the Select below.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType_Formatted As String
        Get
            Dim lFormatted = ""
            ' When UserGetFormattedValue returns True its text is used and the built-in mapping is
            ' skipped entirely.
            If Not UserGetFormattedValue("PupilConsent1ServiceType_BookingType", lFormatted) Then
                ' Worked example: a code of 2 yields "List", 1 yields "Groups", and 0 yields
                ' "Individual", which is also what an unlinked record shows because the value
                ' getter falls back to 0.
                Select Case PupilConsent1ServiceType_BookingType
                    Case 0
                        lFormatted = "Individual"
                    Case 1
                        lFormatted = "Groups"
                    Case 2
                        lFormatted = "List"
                    ' Any code outside 0 to 2, for example 5 or -1, formats as an empty string
                    ' rather than raising an error.
                    Case Else
                        lFormatted = ""
                End Select
            End If

            Return lFormatted
        End Get
    End Property
    ''' <summary>
    ''' Caption for BookingType; user code overrides, otherwise the language key "BookingType" with
    ''' default "Booking Type".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_BookingType", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the Integer fields further down, this check tests the lookup record rather than
    ''' comparing the value with 0, because 0 is a real code here.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' Zero is both the fallback for a missing record and the code that
                            ' formats as "Individual", so View mode hides the field only when no
                            ' record is linked.
                            Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Individual" option for code 0; it consults only user code and ignores
    ''' ViewMode, so it is shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_BookingType_Individual")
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
    ''' Visibility of the "Groups" option for code 1, decided only by user code and shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_BookingType_Groups")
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
    ''' Visibility of the "List" option for code 2, decided only by user code and shown by default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_BookingType_List")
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
    ''' First delegate type text, limited to 50 characters by the editor attribute; the getter
    ''' itself does not truncate.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            Else
                ' Returns Nothing when no lookup record is linked; string comparisons in the
                ' visibility getter treat that the same as an empty string.
                Return PupilConsent1ServiceType_ServiceTypeLK()?.DelegateType1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for DelegateType1; user code overrides, otherwise the language key "DelegateType1"
    ''' with default "Delegate Type 1".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType1_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_DelegateType1", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' With no user-code answer, View mode hides an empty delegate type and other modes always show
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' record and an empty column hide the field in View mode.
                            Return If(PupilConsent1ServiceType_DelegateType1 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second delegate type text, same 50-character editor limit and same Nothing fallback as
    ''' DelegateType1.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                Return PupilConsent1ServiceType_ServiceTypeLK()?.DelegateType2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for DelegateType2; user code overrides, otherwise the language key "DelegateType2"
    ''' with default "Delegate Type 2".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType2_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_DelegateType2", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Same rule as DelegateType1: View mode hides the field when the text is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return If(PupilConsent1ServiceType_DelegateType2 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Third delegate type text, read from the lookup with a Nothing fallback when no record is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType3 Value)"
            Else
                Return PupilConsent1ServiceType_ServiceTypeLK()?.DelegateType3
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType3_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_DelegateType3", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when the text is Nothing or empty; Show or Hide from user code
    ''' overrides this.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType3_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return If(PupilConsent1ServiceType_DelegateType3 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fourth delegate type text, read from the lookup with a Nothing fallback when no record is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                Return PupilConsent1ServiceType_ServiceTypeLK()?.DelegateType4
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType4_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_DelegateType4", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when the text is Nothing or empty; other modes show it unless user
    ''' code says Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DelegateType4_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return If(PupilConsent1ServiceType_DelegateType4 = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Catalog flag; design mode and an unlinked record both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property PupilConsent1ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The explicit check is needed because a Boolean cannot be Nothing; False is used
                ' when no record is linked.
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent1ServiceType_ServiceTypeLK.ShowInCatalog)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ShowInCatalog_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_ShowInCatalog", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so unlike the text and Guid fields this one stays visible in
    ''' View mode even when False.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ShowInCatalog_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so ViewMode has no effect here.
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Guid reference to a note-of-interest area, read from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property PupilConsent1ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the lookup record is absent or its column holds no value.
                Return PupilConsent1ServiceType_ServiceTypeLK()?.NoteOfInterestArea
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_NoteOfInterestArea", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Follows the Guid pattern: under Notspecified, View mode hides the field when no Guid is
    ''' present.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_NoteOfInterestArea_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' IsNothing treats a missing record and a record without an area the
                            ' same way.
                            Return If(IsNothing(PupilConsent1ServiceType_NoteOfInterestArea), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag read from the lookup; False when no record is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property PupilConsent1ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The Integer literal 0 converts to False for the Boolean return type, so design
                ' mode reports the flag as off.
                Return 0
            Else
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent1ServiceType_ServiceTypeLK.RequestAdditionalContactsIfAdult)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_RequestAdditionalContactsIfAdult", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible in every mode unless user code hides it, because both ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' One-character discount type code; the _Formatted getter maps "N", "P" and "V" to text, and
    ''' design mode returns "N".
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "N"
            Else
                Return PupilConsent1ServiceType_ServiceTypeLK()?.MultiActivityDiscountType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the discount type code; user-code text takes priority over the built-in
    ''' mapping.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim lFormatted = ""
            If Not UserGetFormattedValue("PupilConsent1ServiceType_MultiActivityDiscountType", lFormatted) Then
                Select Case PupilConsent1ServiceType_MultiActivityDiscountType
                    ' Case Nothing uses VB string equality, so it matches both a Nothing value
                    ' from an unlinked record and an empty string, and either gives "".
                    Case Nothing
                        lFormatted = ""
                    Case "N"
                        lFormatted = "None"
                    Case "P"
                        lFormatted = "Percentage"
                    Case "V"
                        lFormatted = "Value"
                    ' Codes are matched case-sensitively under the default comparison, so a
                    ' lower-case "p" or any other letter formats as "".
                    Case Else
                        lFormatted = ""
                End Select
            End If

            Return lFormatted
        End Get
    End Property
    ''' <summary>
    ''' Caption for MultiActivityDiscountType; user code overrides, otherwise the language key
    ''' "MultiActivityDiscountType" with default "Multi Activity Discount Type".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_MultiActivityDiscountType", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, View mode hides the field when the code is Nothing or empty; an
    ''' unrecognised code is still shown even though it formats as "".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' Because Nothing = "" is True in VB, an unlinked record hides the
                            ' field just as an empty code does.
                            Return If(PupilConsent1ServiceType_MultiActivityDiscountType = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "None" option for code "N", decided only by user code and shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityDiscountType_None")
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
    ''' Visibility of the "Percentage" option for code "P", decided only by user code and shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityDiscountType_Percentage")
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
    ''' Visibility of the "Value" option for code "V", decided only by user code and shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityDiscountType_Value")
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
    ''' Discount amount as a Single; design mode returns 1 and an unlinked record gives 0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The Integer 0 fallback widens to Single, so an unlinked record reads as 0.0, the
                ' same as a stored zero.
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, 0, PupilConsent1ServiceType_ServiceTypeLK.MultiActivityDiscountValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text form of the discount value; user code may supply it, otherwise it is plain
    ''' String.Format output.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim lFormatted = ""
            ' "{0}" applies no number format and uses the current culture, so 12.5 may appear as
            ' "12.5" or "12,5" depending on the thread's culture.
            If Not UserGetFormattedValue("PupilConsent1ServiceType_MultiActivityDiscountValue", lFormatted) Then lFormatted = String.Format("{0}", PupilConsent1ServiceType_MultiActivityDiscountValue)
            Return lFormatted
        End Get
    End Property
    ''' <summary>
    ''' Caption for MultiActivityDiscountValue; user code overrides, otherwise the language key
    ''' "MultiActivityDiscountValue" with default "Multi Activity Discount Value".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_MultiActivityDiscountValue", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, View mode hides a zero value; other modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' Only exactly 0 hides the field, so a negative value or a tiny value
                            ' such as 0.001 is still shown in View mode.
                            Return If(PupilConsent1ServiceType_MultiActivityDiscountValue = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Adult discount as a Single; design mode returns 1 and an unlinked record gives 0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' An unlinked record and a stored zero both read as 0 and cannot be told apart
                ' here.
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, 0, PupilConsent1ServiceType_ServiceTypeLK.MultiActivityAdultDiscount)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text form of the adult discount; user-code text wins, otherwise culture-dependent
    ''' String.Format output of the Single.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim lFormatted = ""
            If Not UserGetFormattedValue("PupilConsent1ServiceType_MultiActivityAdultDiscount", lFormatted) Then lFormatted = String.Format("{0}", PupilConsent1ServiceType_MultiActivityAdultDiscount)
            Return lFormatted
        End Get
    End Property
    ''' <summary>
    ''' Caption for MultiActivityAdultDiscount; user code overrides, otherwise the language key
    ''' "MultiActivityAdultDiscount" with default "Multi Activity Adult Discount".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_MultiActivityAdultDiscount", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the value equals 0, unless user code answers Show.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return If(PupilConsent1ServiceType_MultiActivityAdultDiscount = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer maximum count for the multi-activity discount; design mode returns 1 and an unlinked
    ''' record gives 0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Same explicit Nothing check as the other value-type fields, with 0 as the
                ' fallback.
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, 0, PupilConsent1ServiceType_ServiceTypeLK.MultiActivityDiscountMaxNo)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for MultiActivityDiscountMaxNo; user code overrides, otherwise the language key
    ''' "MultiActivityDiscountMaxNo" with default "Multi Activity Discount Max No".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_MultiActivityDiscountMaxNo", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, View mode hides the field when the count is 0, which covers both a
    ''' stored zero and an unlinked record.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            ' Worked example: a count of 3 shows the field in View mode, while 0
                            ' hides it; in edit modes both are shown.
                            Return If(PupilConsent1ServiceType_MultiActivityDiscountMaxNo = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Withdrawal-email flag; False in design mode and when no record is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(PupilConsent1ServiceType_ServiceTypeLK Is Nothing, False, PupilConsent1ServiceType_ServiceTypeLK.SendWithdrawalEmail)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for SendWithdrawalEmail; user code overrides, otherwise the language key
    ''' "SendWithdrawalEmail" with default "Send Withdrawal Email".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim lLabel = ""
            If Not UserGetLabelDsc("PupilConsent1ServiceType_SendWithdrawalEmail", lLabel) Then lLabel = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Like the other Boolean fields, it stays visible in View mode even when False, because both
    ''' ViewMode branches return True; only user code can hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CoreEnums.RecordCardModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


End Class
