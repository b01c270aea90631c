' Exposes read-only, display-ready values of the contact that a task relates to. Each value is
' read through the null-conditional RelatesToContactID_ContactLK lookup, and each field also gets
' a caption and a visibility flag, while the numeric and date fields also get a text rendering.
' Captions come from the UserGetLabelDsc hook first and from XperiosLanguage otherwise. Visibility
' asks UserCodeCheckVisibility first: its Show and Hide answers win outright, and Notspecified
' falls back to a per-field default that may depend on ViewMode and the current value. Value
' getters return fixed placeholders while Bootstrapper.IsDesignMode is set, and no getter here
' writes any state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TaskItemViewModel

#Region "TaskaPartorRelatesToContactID_ContactCategory"

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Label As String
        Get
            ' Starts empty. If the hook below answers True, whatever is in this variable at that
            ' point is returned as is, and that may still be the empty string.
            Dim strLabelDsc As String = ""
            ' A False answer means user code supplied no caption for this key, so the localized
            ' string keyed "ContactCategory" is used instead, with the readable English text
            ' passed as the second argument.
            If Me.UserGetLabelDsc("RelatesToContactID_ContactCategory", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            ' Recomputed on every read, so a caption that user code or the language table changes
            ' at run time shows up the next time a binding reads it.
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Visible As Boolean
        Get
            ' The hook is consulted first so user code can force the field on or off. The built-in
            ' rule below runs only when the hook has no opinion.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory")
                Case CheckVisibilityEnum.Notspecified
                    ' In Form mode the field is hidden while no category is set. View, List and
                    ' Delete modes show it regardless of the value.
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' Zero means no category here. A value of 0 returns False, while any
                        ' non-zero value, such as 3, returns True.
                        If Me.RelatesToContactID_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            ' Reached only when the hook answers with a value other than Notspecified, Show or
            ' Hide, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_None_Visible As Boolean
        Get
            ' Each suffixed flag in this region has its own hook key, the parent key plus a
            ' suffix, so user code can hide one of them without touching the rest.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_None")
                Case CheckVisibilityEnum.Notspecified
                    ' Unlike the parent flag above, this default ignores both ViewMode and the
                    ' current category value, so it is True in every mode.
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            ' As in every getter here, an unrecognised hook answer falls through the Select Case
            ' and ends as False.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_User_Visible As Boolean
        Get
            ' Keyed "..._User". Nothing ties this flag to the parent flag, so it can be True even
            ' while the parent is False because the category is 0 in Form mode.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_User")
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified and Show both yield True, so only an explicit Hide from the
                    ' hook turns this flag off.
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' Same three-way rule under the "..._XperiosTeacher" key. It reads no value and no
            ' mode, only the hook's answer.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_XperiosTeacher")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            ' Same rule under the "..._Prospect" key. Because every branch returns, the Return
            ' False at the end is reached only for an unhandled hook answer.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Prospect")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Centre_Visible As Boolean
        Get
            ' Same rule under the "..._Centre" key. A Hide answer for the parent key does not hide
            ' this flag, because each key is checked on its own.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Centre")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            ' Same rule under the "..._Repairer" key. It stays True in every ViewMode unless the
            ' hook answers Hide.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Repairer")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' Same rule under the "..._Debtor" key. The key string must match what user code looks
            ' for, so renaming it silently drops any hook rule written for it.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Debtor")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            ' Same rule under the "..._ParentGuardian" key. The default of True does not depend on
            ' whether a contact is loaded.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_ParentGuardian")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            ' Same rule under the "..._Teacher" key. This is a separate key from
            ' "..._XperiosTeacher" above, so a hook rule for one does not reach the other.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Teacher")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            ' Same rule under the "..._XperiosCustomer" key. Only the hook's answer decides it.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_XperiosCustomer")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            ' Same rule under the "..._Creditor" key. Show and Notspecified give the same True
            ' result.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Creditor")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            ' Same rule under the "..._Pupil" key. Any answer other than Notspecified or Show
            ' gives False.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Pupil")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_Booker_Visible As Boolean
        Get
            ' Same rule under the "..._Booker" key. No value or mode check is made.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_Booker")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_School_Visible As Boolean
        Get
            ' Same rule under the "..._School" key. It is independent of the other suffixed flags
            ' and of the parent flag.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_School")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact CategoryName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            ' Same rule under the "..._XperiosUser" key. It is the last of the per-suffix flags in
            ' this region and follows the identical three-way rule.
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ContactCategory_XperiosUser")
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelNotes"

    ''' <summary>
    ''' Notesn
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property RelatesToContactID_Notes As String
        Get
            ' Design mode returns before the lookup, so the designer shows literal placeholder
            ' text without needing a loaded contact.
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            ' The ?. operator yields Nothing when no contact is loaded, so callers can receive
            ' Nothing here rather than an empty string.
            Return Me.RelatesToContactID_ContactLK?.Notes
        End Get
    End Property
    ''' <summary>
    ''' Notesn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Notes_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The hook is asked under the full "RelatesToContactID_Notes" key, but the language
            ' fallback uses the shorter "Notes" key, so it can share a translation with other
            ' screens.
            If Me.UserGetLabelDsc("RelatesToContactID_Notes", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Notesn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Notes")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' VB's = on strings treats Nothing and "" as equal, so in Form mode both a
                        ' missing contact and an empty note hide the field, while a note such as
                        ' "call back" shows it.
                        If Me.RelatesToContactID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelZendevioContactID"

    ''' <summary>
    ''' ZendevioContactIDn
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property RelatesToContactID_ZendevioContactID As System.Nullable(Of System.Guid)
        Get
            ' In design mode a Guid parsed from a fixed literal is returned. It is a non-Nothing
            ' value, so the Form-mode check below shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields Nothing when no contact is loaded, which the visibility check below treats
            ' the same as an empty value.
            Return Me.RelatesToContactID_ContactLK?.ZendevioContactID
        End Get
    End Property
    ''' <summary>
    ''' ZendevioContactIDn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ZendevioContactID_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' A hook caption wins. Otherwise the "ZendevioContactID" language key is used, with
            ' the spaced English text as the second argument.
            If Me.UserGetLabelDsc("RelatesToContactID_ZendevioContactID", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' ZendevioContactIDn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_ZendevioContactID")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' Is Nothing on a Nullable(Of Guid) tests for the absence of a value, so
                        ' in Form mode the field stays hidden until a Guid is present.
                        If Me.RelatesToContactID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Form mode the field is shown even when empty, so a list column
                        ' keeps its place for rows that have no value.
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelBusinessType"

    ''' <summary>
    ''' Business Typen
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property RelatesToContactID_BusinessType As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed, non-Nothing Guid, so the field appears in the designer
            ' under the Form-mode rule below.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing contact yields Nothing through the null-conditional lookup.
            Return Me.RelatesToContactID_ContactLK?.BusinessType
        End Get
    End Property
    ''' <summary>
    ''' Business Typen
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_BusinessType_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The language fallback is keyed "BusinessType", with "Business Type" passed as the
            ' second argument.
            If Me.UserGetLabelDsc("RelatesToContactID_BusinessType", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Business Typen
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_BusinessType")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' In Form mode the field hides while the nullable Guid has no value,
                        ' whether that is because of no contact or no stored value.
                        If Me.RelatesToContactID_BusinessType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelLongitude"

    ''' <summary>
    ''' Longituden
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property RelatesToContactID_Longitude As Single
        Get
            ' Returns 1 in design mode. Being non-zero, it also keeps the Form-mode visibility
            ' default below showing the field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.RelatesToContactID_ContactLK?.Longitude
        End Get
    End Property
    ''' <summary>
    ''' Longituden
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Longitude_Formatted As String
        Get
            Dim strResult As String = ""
            ' The formatting hook gets first say. When it declines, the value is rendered below
            ' with no explicit format provider.
            If Me.UserGetFormattedValue("RelatesToContactID_Longitude", strResult) = False Then
                ' String.Format without a provider uses the current thread culture, so 12.5
                ' becomes "12.5" or "12,5" depending on that culture.
                strResult = String.Format("{0}", Me.RelatesToContactID_Longitude)
            End If
            ' The hook result is returned unchanged when it answers True, even if it left the
            ' string empty.
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Longituden
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Longitude_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' A hook caption takes priority. Otherwise the "Longitude" language key is used.
            If Me.UserGetLabelDsc("RelatesToContactID_Longitude", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Longituden
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Longitude")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' Comparing a Single with Nothing compares it with the type's default of
                        ' 0. So in Form mode a longitude of exactly 0 hides the field, while -0.5
                        ' or 12.5 shows it.
                        If Me.RelatesToContactID_Longitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' View, List and Delete modes show the coordinate even when it is 0.
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelLatitude"

    ''' <summary>
    ''' Latituden
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property RelatesToContactID_Latitude As Single
        Get
            ' Returns 1 in design mode, which is non-zero, so the designer shows the field under
            ' the Form-mode rule.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.RelatesToContactID_ContactLK?.Latitude
        End Get
    End Property
    ''' <summary>
    ''' Latituden
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Latitude_Formatted As String
        Get
            Dim strResult As String = ""
            ' The hook is asked first. The fallback below formats with the current thread culture,
            ' not the UI culture that the date field further down uses.
            If Me.UserGetFormattedValue("RelatesToContactID_Latitude", strResult) = False Then
                ' For example, a latitude of -33.9 renders as "-33.9", or as "-33,9" under a
                ' culture that uses a comma as the decimal separator.
                strResult = String.Format("{0}", Me.RelatesToContactID_Latitude)
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Latituden
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Latitude_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' A hook caption takes priority. Otherwise the "Latitude" language key is used.
            If Me.UserGetLabelDsc("RelatesToContactID_Latitude", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Latituden
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Latitude")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' Nothing here stands for 0, so a latitude of exactly 0 hides the field in
                        ' Form mode, the same as the longitude rule above.
                        If Me.RelatesToContactID_Latitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelBlockAllCommunication"

    ''' <summary>
    ''' Block All Communicationn
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property RelatesToContactID_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False without reading the contact.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property
    ''' <summary>
    ''' Block All Communicationn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_BlockAllCommunication_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("RelatesToContactID_BlockAllCommunication", strLabelDsc) = False Then
                ' The fallback caption is keyed "BlockAllCommunication", with the spaced English
                ' text as the second argument.
                strLabelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Block All Communicationn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_BlockAllCommunication")
                Case CheckVisibilityEnum.Notspecified
                    ' Starts True, and none of the ViewMode branches below changes it. With no
                    ' hook opinion the field is therefore visible in Form, View, List, Delete and
                    ' any other mode.
                    Dim blnDefaultVisibility As Boolean = True
                    ' Every Case here is empty, so the value itself never affects visibility: a
                    ' False flag still shows, unlike the emptiness checks used for the text and
                    ' Guid fields.
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    ' Always True at this point, because nothing above assigns the variable again.
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelTags"

    ''' <summary>
    ''' Tagsn
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property RelatesToContactID_Tags As String
        Get
            ' Design mode returns placeholder text, which is non-empty, so the Form-mode check
            ' below shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
            ' Yields Nothing when no contact is loaded.
            Return Me.RelatesToContactID_ContactLK?.Tags
        End Get
    End Property
    ''' <summary>
    ''' Tagsn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Tags_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The hook is asked under "RelatesToContactID_Tags". If it declines, the "Tags"
            ' language key supplies the caption.
            If Me.UserGetLabelDsc("RelatesToContactID_Tags", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Tagsn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Tags")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' Nothing and "" compare equal under VB string rules, so in Form mode the
                        ' field is hidden both with no contact and with an empty tag string.
                        If Me.RelatesToContactID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelArchive"

    ''' <summary>
    ''' Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The caption is resolved in the same two steps as the others: the hook first, then
            ' the "Archive" language key.
            If Me.UserGetLabelDsc("RelatesToContactID_Archive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_Archive")
                Case CheckVisibilityEnum.Notspecified
                    ' The default starts True and the empty ViewMode branches leave it unchanged,
                    ' so the field shows in every mode unless the hook answers Hide.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelAnonymisedDate"

    ''' <summary>
    ''' Anonymised Daten
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property RelatesToContactID_AnonymisedDate As System.Nullable(Of Date)
        Get
            ' CDate parses the literal by the current culture's rules into a fixed date that is
            ' used only while in design mode.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' A missing contact yields a Nullable(Of Date) without a value through the ?. lookup.
            Return Me.RelatesToContactID_ContactLK?.AnonymisedDate
        End Get
    End Property
    ''' <summary>
    ''' Anonymised Daten
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_AnonymisedDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' Text is produced below only when the hook declines and a date is present. A missing
            ' date leaves the result as the empty string.
            If Me.UserGetFormattedValue("RelatesToContactID_AnonymisedDate", strResult) = False Then
                If Me.RelatesToContactID_AnonymisedDate.HasValue = True Then
                    ' Formats with the UI culture, so the month abbreviation follows the UI
                    ' language: a two-digit day, the abbreviated month and a two-digit year, with
                    ' the century dropped.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.RelatesToContactID_AnonymisedDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Anonymised Daten
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_AnonymisedDate_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' A hook caption wins. Otherwise the "AnonymisedDate" language key is used.
            If Me.UserGetLabelDsc("RelatesToContactID_AnonymisedDate", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Anonymised Daten
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_AnonymisedDate")
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelModeEnum.Form Then
                        ' Is Nothing on the Nullable(Of Date) is True when no date is stored or no
                        ' contact is loaded, and in Form mode either case hides the field.
                        If Me.RelatesToContactID_AnonymisedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelUserArchive"

    ''' <summary>
    ''' User Archiven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property RelatesToContactID_UserArchive As Boolean
        Get
            ' Design mode returns False without touching the contact.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.UserArchive
        End Get
    End Property
    ''' <summary>
    ''' User Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_UserArchive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The caption is looked up under "RelatesToContactID_UserArchive" first, then under
            ' the "UserArchive" language key.
            If Me.UserGetLabelDsc("RelatesToContactID_UserArchive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' User Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_UserArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_UserArchive")
                Case CheckVisibilityEnum.Notspecified
                    ' Starts True and is never changed by the mode branches, so the field is
                    ' visible in every mode unless the hook hides it, whatever the flag's value.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelDebtorArchive"

    ''' <summary>
    ''' Debtor Archiven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property RelatesToContactID_DebtorArchive As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.DebtorArchive
        End Get
    End Property
    ''' <summary>
    ''' Debtor Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_DebtorArchive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The hook is asked first, then the "DebtorArchive" language key with its spaced
            ' English text.
            If Me.UserGetLabelDsc("RelatesToContactID_DebtorArchive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Debtor Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_DebtorArchive")
                Case CheckVisibilityEnum.Notspecified
                    ' The default of True survives every ViewMode branch, so only a Hide answer or
                    ' an unhandled hook answer hides this field.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelSchoolArchive"

    ''' <summary>
    ''' School Archiven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property RelatesToContactID_SchoolArchive As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.SchoolArchive
        End Get
    End Property
    ''' <summary>
    ''' School Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_SchoolArchive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The caption comes from the hook, or failing that from the "SchoolArchive" language
            ' key.
            If Me.UserGetLabelDsc("RelatesToContactID_SchoolArchive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' School Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_SchoolArchive")
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other archive flags, visibility does not depend on the value,
                    ' and a False flag is still shown by default.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelCentreArchive"

    ''' <summary>
    ''' Centre Archiven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property RelatesToContactID_CentreArchive As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.CentreArchive
        End Get
    End Property
    ''' <summary>
    ''' Centre Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_CentreArchive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The caption comes from the hook, or failing that from the "CentreArchive" language
            ' key.
            If Me.UserGetLabelDsc("RelatesToContactID_CentreArchive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Centre Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_CentreArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_CentreArchive")
                Case CheckVisibilityEnum.Notspecified
                    ' Stays True through the empty mode branches, so the hook alone decides
                    ' whether this field hides.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelTeacherArchive"

    ''' <summary>
    ''' Teacher Archiven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property RelatesToContactID_TeacherArchive As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.TeacherArchive
        End Get
    End Property
    ''' <summary>
    ''' Teacher Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_TeacherArchive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The caption comes from the hook, or failing that from the "TeacherArchive" language
            ' key.
            If Me.UserGetLabelDsc("RelatesToContactID_TeacherArchive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Teacher Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_TeacherArchive")
                Case CheckVisibilityEnum.Notspecified
                    ' Visible by default in every ViewMode, and only a Hide answer from the hook
                    ' turns it off.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TaskaPartorLKContactViewModelBookerArchive"

    ''' <summary>
    ''' Booker Archiven
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property RelatesToContactID_BookerArchive As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Me.RelatesToContactID_ContactLK?.BookerArchive
        End Get
    End Property
    ''' <summary>
    ''' Booker Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_BookerArchive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The caption comes from the hook, or failing that from the "BookerArchive" language
            ' key with the spaced English text.
            If Me.UserGetLabelDsc("RelatesToContactID_BookerArchive", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Booker Archiven
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RelatesToContactID_BookerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID_BookerArchive")
                Case CheckVisibilityEnum.Notspecified
                    ' Starts True and no mode branch changes it, so with no hook opinion the field
                    ' is shown in Form, View, List and Delete alike.
                    Dim blnDefaultVisibility As Boolean = True
                    Select Case Me.ViewMode
                        Case ViewModelModeEnum.Form
                        Case ViewModelModeEnum.View
                        Case ViewModelModeEnum.List
                        Case ViewModelModeEnum.Delete
                    End Select
                    Return blnDefaultVisibility
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Hide
                    Return False
            End Select
            ' Reached only for a hook answer other than the three handled above, and it hides the
            ' field.
            Return False
        End Get
    End Property

#End Region

End Class
