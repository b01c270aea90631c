' Exposes the fields of the service type held in PupilConsent5ServiceType_ServiceTypeLK as
' read-only properties for the configuration view, each with a label, a visibility flag and, for
' coded or numeric fields, display text. Every value getter returns a fixed placeholder when
' Bootstrapper.IsDesignMode is true and otherwise reads the field through a null-conditional
' access on the loaded service type. Label and Formatted getters first ask user code for an
' override keyed by the prefixed property name, and use built-in text only when that call returns
' False. Visible getters let an explicit Hide or Show from UserCodeCheckVisibility decide. With
' Notspecified and ViewMode at its default, the ones for Guid, string and numeric fields hide an
' empty value by calling the matching value getter, while Boolean fields and option entries stay
' shown.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel


    ''' <summary>
    ''' The attribute pairs the property with column AssistantManager of tblServiceType. The
    ''' user-code hooks below are keyed by the string "PupilConsent5ServiceType_AssistantManager",
    ''' not by the property itself, so renaming the property means changing that key in the Label
    ''' and Visible getters as well.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property PupilConsent5ServiceType_AssistantManager As Guid?
        Get

            ' In the designer a fixed, non-null Guid is returned without touching the service
            ' type. The Visible check tests for Nothing, so it shows the field there and the
            ' layout can be seen.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' At run time the null-conditional read yields Nothing when no service type is
                ' loaded. The Guid? return type carries that Nothing through, and the Visible
                ' getter treats it as an empty field.
                Return PupilConsent5ServiceType_ServiceTypeLK?.AssistantManager
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the AssistantManager field, which user code can replace per view.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AssistantManager_Label As String
        Get

            Dim out As String = ""
            ' UserGetLabelDsc fills out and returns True when user code supplies a label for this
            ' prefixed name. The built-in text is used only when it returns False.
            If (UserGetLabelDsc("PupilConsent5ServiceType_AssistantManager", out) = False) Then
                ' The language lookup is keyed by the bare column name rather than the prefixed
                ' property name, and the readable English text is passed alongside the key.
                out = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If

            Return out

        End Get
    End Property

    ''' <summary>
    ''' Decides whether the AssistantManager field is shown.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_AssistantManager_Visible As Boolean
        Get
            ' Visibility is decided in two stages. An explicit Hide or Show from user code wins
            ' outright, and only Notspecified falls through to the data-driven rule.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AssistantManager")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode = Nothing compares ViewMode with its type's default value, so the
                    ' empty-value test applies only in that mode. Any other ViewMode shows the
                    ' field even when it has no value.
                    If ViewMode = Nothing Then
                        ' The field hides when no service type is loaded, and also when a loaded
                        ' service type has no AssistantManager. Both cases reach here as Nothing.
                        If PupilConsent5ServiceType_AssistantManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result other than the three named members hides the field, so a new member
                ' of the enum is hidden here until a case is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to column BookingType. It is an Integer code, so unlike the Guid? and string fields it
    ''' cannot carry Nothing to the Visible getter.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property PupilConsent5ServiceType_BookingType As Integer
        Get

            ' In the designer 0 is returned. The formatted property shows it as "Individual", and
            ' the Visible check looks only at whether a service type is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            Else
                ' If(..., 0) turns the Nothing from an unloaded service type into 0, which is
                ' indistinguishable from a stored code 0. That is why the Visible getter tests the
                ' service type rather than this value.
                Return If(PupilConsent5ServiceType_ServiceTypeLK?.BookingType, 0)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text for the booking-type code.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_BookingType_Formatted As String
        Get

            Dim out As String = ""
            ' User code gets the first chance to format the value. The built-in mapping runs only
            ' when UserGetFormattedValue returns False, and its branches return directly, so out
            ' reaches the final Return only when an override was supplied.
            If (UserGetFormattedValue("PupilConsent5ServiceType_BookingType", out) = False) Then

                ' Codes 0, 1 and 2 map to Individual, Groups and List. For example, a stored 1
                ' yields "Groups", and with no service type loaded the value is 0, so this also
                ' yields "Individual".
                Select Case PupilConsent5ServiceType_BookingType
                    Case 0
                        ' The option texts are fixed English strings, not language lookups like
                        ' the labels use.
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    ' A code outside 0 to 2, for example 5, yields an empty string rather than the
                    ' number.
                    Case Else
                        Return ""
                End Select
            End If

            Return out
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_BookingType_Label As String
        Get

            Dim out As String = ""
            ' The override key is the prefixed property name, and the language fallback uses
            ' "BookingType".
            If (UserGetLabelDsc("PupilConsent5ServiceType_BookingType", out) = False) Then
                out = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_BookingType_Visible As Boolean
        Get
            ' User code can force this field hidden or shown regardless of whether a service type
            ' is loaded.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_BookingType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' A booking type of 0, the code shown as "Individual", is a real value,
                        ' so the field is hidden, while ViewMode equals its default value, only
                        ' when no service type is loaded.
                        If PupilConsent5ServiceType_ServiceTypeLK Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside the default ViewMode the field is shown even with no service
                        ' type loaded, displaying the code 0 text.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Individual entry within the booking-type choice. User code can hide or
    ''' force it, and with Notspecified it is always shown, because no value is tested.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' The key is the field key plus the option name, so each option can be hidden
            ' separately from the field itself.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_BookingType_Individual")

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
    ''' Same rule for the Groups entry: shown unless user code returns Hide or an unlisted result.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_BookingType_Groups")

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
    ''' Same rule for the List entry, keyed by the "_List" suffix.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_BookingType_List")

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
    ''' Maps to column DelegateType1 with a maximum length of 50 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property PupilConsent5ServiceType_DelegateType1 As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The bracketed placeholder is not empty, so in the designer the Visible check
                ' shows the field.
                Return "(DelegateType1 Value)"
            Else
                ' Yields Nothing when no service type is loaded.
                Return PupilConsent5ServiceType_ServiceTypeLK?.DelegateType1
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType1_Label As String
        Get

            Dim out As String = ""
            ' A user-supplied label for this key takes precedence over the language text "Delegate
            ' Type 1".
            If (UserGetLabelDsc("PupilConsent5ServiceType_DelegateType1", out) = False) Then
                out = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType1_Visible As Boolean
        Get
            ' Explicit Hide or Show from user code is honoured before the value is looked at.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_DelegateType1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' In Visual Basic a string compared with Nothing is equal both when it is
                        ' Nothing and when it is "". So, with ViewMode at its default, an empty
                        ' DelegateType1 hides the field just as an unloaded service type does.
                        If PupilConsent5ServiceType_DelegateType1 = Nothing Then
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
    ''' Maps to column DelegateType2, with the same 50-character limit as DelegateType1.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property PupilConsent5ServiceType_DelegateType2 As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The designer placeholder is non-empty, which keeps the field visible at design
                ' time.
                Return "(DelegateType2 Value)"
            Else
                ' Yields Nothing when no service type is loaded, which the Visible getter treats
                ' as empty.
                Return PupilConsent5ServiceType_ServiceTypeLK?.DelegateType2
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType2_Label As String
        Get

            Dim out As String = ""
            ' The override key is the prefixed name, and the fallback language key is
            ' "DelegateType2".
            If (UserGetLabelDsc("PupilConsent5ServiceType_DelegateType2", out) = False) Then
                out = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_DelegateType2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' This hides the field for both a Nothing and an empty DelegateType2, by
                        ' the Visual Basic string rule; a single space counts as a value and shows
                        ' it.
                        If PupilConsent5ServiceType_DelegateType2 = Nothing Then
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
    ''' Maps to column DelegateType3, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property PupilConsent5ServiceType_DelegateType3 As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The non-empty designer placeholder keeps the field visible at design time.
                Return "(DelegateType3 Value)"
            Else
                ' Yields Nothing when no service type is loaded.
                Return PupilConsent5ServiceType_ServiceTypeLK?.DelegateType3
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType3_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the text comes from the language lookup
            ' for "DelegateType3".
            If (UserGetLabelDsc("PupilConsent5ServiceType_DelegateType3", out) = False) Then
                out = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_DelegateType3")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' A Nothing or empty DelegateType3 hides the field while ViewMode is at
                        ' its default value.
                        If PupilConsent5ServiceType_DelegateType3 = Nothing Then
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
    ''' Maps to column DelegateType4, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property PupilConsent5ServiceType_DelegateType4 As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The non-empty designer placeholder keeps the field visible at design time.
                Return "(DelegateType4 Value)"
            Else
                ' Yields Nothing when no service type is loaded.
                Return PupilConsent5ServiceType_ServiceTypeLK?.DelegateType4
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType4_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the text comes from the language lookup
            ' for "DelegateType4".
            If (UserGetLabelDsc("PupilConsent5ServiceType_DelegateType4", out) = False) Then
                out = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_DelegateType4")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' A Nothing or empty DelegateType4 hides the field while ViewMode is at
                        ' its default value.
                        If PupilConsent5ServiceType_DelegateType4 = Nothing Then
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
    ''' Maps to the Boolean column ShowInCatalog.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property PupilConsent5ServiceType_ShowInCatalog As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The designer shows the flag as False; its Visible getter does not depend on the
                ' value.
                Return False
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.ShowInCatalog
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_ShowInCatalog_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for "ShowInCatalog" is
            ' used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_ShowInCatalog", out) = False) Then
                out = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ShowInCatalog")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True. A Boolean has no empty state to test, so
                    ' unless user code says Hide, the field is shown, including when the flag is
                    ' False.
                    If ViewMode = Nothing Then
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
    ''' Maps to column NoteOfInterestArea, a Guid? like AssistantManager.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property PupilConsent5ServiceType_NoteOfInterestArea As Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' In the designer a fixed, non-null Guid is returned, so the Is Nothing test in
                ' the Visible getter shows the field there.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Yields Nothing when no service type is loaded or when the loaded one has no
                ' NoteOfInterestArea.
                Return PupilConsent5ServiceType_ServiceTypeLK?.NoteOfInterestArea
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_NoteOfInterestArea_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for "NoteOfInterestArea"
            ' is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_NoteOfInterestArea", out) = False) Then
                out = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_NoteOfInterestArea")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' HasValue decides visibility in the default ViewMode. Any non-null Guid
                        ' shows the field, whatever its value.
                        If PupilConsent5ServiceType_NoteOfInterestArea Is Nothing Then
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
    ''' Maps to the Boolean column RequestAdditionalContactsIfAdult.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property PupilConsent5ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for
            ' "RequestAdditionalContactsIfAdult" is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_RequestAdditionalContactsIfAdult", out) = False) Then
                out = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_RequestAdditionalContactsIfAdult")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other Boolean fields, both branches show the field, so only user
                    ' code can hide it.
                    If ViewMode = Nothing Then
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
    ''' MaxLength 1 makes this a single-character code, which the Formatted getter translates.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The designer returns "N", so the Formatted getter shows "None" at design time.
                Return "N"
            Else
                ' Yields Nothing when no service type is loaded.
                Return PupilConsent5ServiceType_ServiceTypeLK?.MultiActivityDiscountType
            End If

        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType_Formatted As String
        Get

            Dim out As String = ""
            ' Built-in text is used only when user code supplies no formatted value for this key.
            If (UserGetFormattedValue("PupilConsent5ServiceType_MultiActivityDiscountType", out) = False) Then

                ' An unloaded service type or a Nothing code returns an empty string before the
                ' code is matched.
                If PupilConsent5ServiceType_MultiActivityDiscountType Is Nothing Then
                    Return ""
                Else
                    ' N, P and V map to None, Percentage and Value. Any other code, for example
                    ' "X", falls to Case Else and displays nothing.
                    Select Case PupilConsent5ServiceType_MultiActivityDiscountType
                        Case "N"
                            Return "None"
                        Case "P"
                            Return "Percentage"
                        Case "V"
                            Return "Value"
                        Case Else
                            Return ""
                    End Select
                End If
            End If

            Return out
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for
            ' "MultiActivityDiscountType" is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_MultiActivityDiscountType", out) = False) Then
                out = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' The string test treats Nothing and "" alike, so an empty code hides the
                        ' field. The code "N" is a value, though, so a "None" discount type still
                        ' shows.
                        If PupilConsent5ServiceType_MultiActivityDiscountType = Nothing Then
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
    ''' Visibility of the None entry of the discount-type choice; with Notspecified it is shown
    ''' without looking at the stored code.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityDiscountType_None")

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
    ''' The Percentage entry follows the same rule and is keyed by the "_Percentage" suffix.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityDiscountType_Percentage")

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
    ''' The Value entry follows the same rule and is keyed by the "_Value" suffix.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityDiscountType_Value")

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
    ''' Maps to column MultiActivityDiscountValue, a Single.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountValue As Single
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The designer returns 1, which is non-zero, so the field is visible there and the
                ' Formatted getter shows "1".
                Return 1
            Else
                ' If(..., 0.0F) gives 0 when no service type is loaded, and the Visible getter
                ' then treats it as empty.
                Return If(PupilConsent5ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0.0F)
            End If

        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountValue_Formatted As String
        Get

            Dim out As String = ""
            If (UserGetFormattedValue("PupilConsent5ServiceType_MultiActivityDiscountValue", out) = False) Then
                ' Interpolation formats the Single with the current culture, so 12.5 shows as
                ' "12.5" under a culture with a point as decimal separator and as "12,5" under one
                ' with a comma.
                out = $"{PupilConsent5ServiceType_MultiActivityDiscountValue}"
            End If

            Return out
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountValue_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for
            ' "MultiActivityDiscountValue" is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_MultiActivityDiscountValue", out) = False) Then
                out = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' Comparing a Single with Nothing compares it with 0. A stored discount of
                        ' exactly 0 therefore hides the field in the default ViewMode, just as an
                        ' unloaded service type does, while 0.5 shows it.
                        If PupilConsent5ServiceType_MultiActivityDiscountValue = Nothing Then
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
    ''' Maps to column MultiActivityAdultDiscount, a Single.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityAdultDiscount As Single
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The non-zero designer value keeps the field visible at design time.
                Return 1
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
            End If

        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get

            Dim out As String = ""
            ' User code may supply the display text; otherwise the value is formatted as shown
            ' below.
            If (UserGetFormattedValue("PupilConsent5ServiceType_MultiActivityAdultDiscount", out) = False) Then
                ' Formatted with the current culture, the same as the discount value above; no
                ' rounding or percent sign is added.
                out = $"{PupilConsent5ServiceType_MultiActivityAdultDiscount}"
            End If

            Return out
        End Get
    End Property
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityAdultDiscount_Label As String
        Get

            Dim out As String = ""
            If (UserGetLabelDsc("PupilConsent5ServiceType_MultiActivityAdultDiscount", out) = False) Then
                ' The language fallback key is "MultiActivityAdultDiscount".
                out = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityAdultDiscount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' An adult discount of 0 counts as empty here, so the field hides in the
                        ' default ViewMode.
                        If PupilConsent5ServiceType_MultiActivityAdultDiscount = Nothing Then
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
    ''' Maps to column MultiActivityDiscountMaxNo, an Integer.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountMaxNo As Integer
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The designer returns 1 so that the field shows at design time.
                Return 1
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get

            Dim out As String = ""
            If (UserGetLabelDsc("PupilConsent5ServiceType_MultiActivityDiscountMaxNo", out) = False) Then
                ' User code may supply the label; otherwise the language text for
                ' "MultiActivityDiscountMaxNo" is used.
                out = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_MultiActivityDiscountMaxNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Nothing Then
                        ' An Integer compared with Nothing is compared with 0. A maximum of 0
                        ' hides the field in the default ViewMode, while 1 or more shows it.
                        If PupilConsent5ServiceType_MultiActivityDiscountMaxNo = Nothing Then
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
    ''' Maps to the Boolean column SendWithdrawalEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendWithdrawalEmail As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.SendWithdrawalEmail
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SendWithdrawalEmail_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for
            ' "SendWithdrawalEmail" is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_SendWithdrawalEmail", out) = False) Then
                out = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendWithdrawalEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean field with no empty state: it is shown in every ViewMode unless
                    ' user code hides it.
                    If ViewMode = Nothing Then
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
    ''' Maps to the Boolean column SendTransferEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendTransferEmail As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.SendTransferEmail
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SendTransferEmail_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for "SendTransferEmail"
            ' is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_SendTransferEmail", out) = False) Then
                out = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If

            Return out

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendTransferEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode unless user code returns Hide or an unlisted result.
                    If ViewMode = Nothing Then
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
    ''' Maps to the Boolean column SendNextLessonEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property PupilConsent5ServiceType_SendNextLessonEmail As Boolean
        Get

            ' The designer shows the flag as False without reading a service type.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilConsent5ServiceType_ServiceTypeLK?.SendNextLessonEmail
            End If

        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_SendNextLessonEmail_Label As String
        Get

            Dim out As String = ""
            ' User code may supply the label; otherwise the language text for
            ' "SendNextLessonEmail" is used.
            If (UserGetLabelDsc("PupilConsent5ServiceType_SendNextLessonEmail", out) = False) Then
                out = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If

            Return out

        End Get
    End Property

End Class
