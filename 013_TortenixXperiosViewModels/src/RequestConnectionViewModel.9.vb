' Exposes read-only display properties on a connection-request view model for one related pupil
' record and a couple of gender fields. Each pupil value property reads PupilID_PupilLK on every
' call and falls back to a neutral value when no pupil is linked. In designer mode it returns a
' fixed sample instead. Each value also has a Label property, which asks the user hook first and
' then the language table. Each Visible property combines a user visibility override with ViewMode
' and, for optional fields, with whether the value is empty, so a Visible getter calls its value
' getter and through it the lookup again.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class RequestConnectionViewModel

#Region "Properies"

#Region "Properties"

    ''' <summary>
    ''' Decides whether the gender pronoun field is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility always wins. Only Notspecified falls through to the mode and
    ''' emptiness rules below.
    ''' </summary>
    Public ReadOnly Property Gender_Pronoun_Visible As Boolean
        Get
            ' A Boolean defaults to False in VB, so every branch below assigns it explicitly for
            ' readability rather than need.
            Dim result As Boolean
            ' The string key passed here must match the key the visibility hook expects for this
            ' field. Renaming it silently drops any configured override, and the field falls back
            ' to the Notspecified rules.
            Select Case UserCodeCheckVisibility("Gender_Pronoun")
                ' Hide forces the field off regardless of mode or content.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' With no override, read-only View mode hides empty fields so the screen does not
                ' show labels with blank values. Edit-style modes always show the field so the
                ' user can fill it in.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string equality treats Nothing as equal to "", so both a missing
                        ' and an empty pronoun hide the field in View mode.
                        If Gender_Pronoun = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' Any ViewMode other than View shows the field even when it is empty,
                        ' because the user may need to enter a value.
                        result = True
                    End If
                ' Any enum value other than the three handled above falls to hidden, so a new
                ' visibility option hides fields until it is handled here.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the caption for the archive field. A user-defined label takes precedence over the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property Gender_Archive_Label As String
        Get
            ' Starts as "" so the variable holds a defined string before the hook is called.
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, whatever result then holds is returned unchanged.
            ' Only a False return triggers the language lookup.
            If Not UserGetLabelDsc("Gender_Archive", result) Then
                ' The first argument is the language-table key and the second is the default text
                ' used by GetLanguageString. Here both are "Archive".
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the optional text fields, the archive field has no emptiness check. Notspecified
    ''' shows it in every ViewMode.
    ''' </summary>
    Public ReadOnly Property Gender_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Gender_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' No ViewMode test is made here, so View mode still shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                ' Unrecognised visibility values hide the field, matching the other Visible
                ' getters.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags the property with its table and column for the editor. Unlike the text
    ''' fields, it carries no MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            Dim result As Integer
            ' In the designer a fixed sample of 1 is returned, so the bound control shows a number
            ' without a loaded pupil.
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                ' The lookup is read once into a local, so the null check and the member access
                ' use the same object within this call.
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                ' With no linked pupil the number reads as 0. PupilID_PupilNo_Visible then treats
                ' 0 as empty.
                If pupil Is Nothing Then
                    result = 0
                Else
                    result = pupil.PupilNo
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption for the pupil number. The fallback key "PupilNo" omits the PupilID_
    ''' prefix used by the label hook key.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim result As String = ""
            ' The hook key includes the PupilID_ prefix, which keeps these labels separate from
            ' fields of the same name on the pupil itself.
            If Not UserGetLabelDsc("PupilID_PupilNo", result) Then
                result = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hides the pupil number in View mode when it reads 0. This happens both with no pupil linked
    ''' and with a pupil whose PupilNo is 0.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Only reached when no explicit Show or Hide is configured.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Calling PupilID_PupilNo here re-runs its getter, including the
                        ' design-mode check and the lookup read. In design mode it yields 1, so
                        ' the field shows.
                        If PupilID_PupilNo = 0 Then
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
    ''' The MaxLength of 30 is metadata for the editor. This getter does not truncate the value it
    ''' returns.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            Dim result As String
            ' The parenthesised sample makes it obvious in the designer which field a control is
            ' bound to.
            If Bootstrapper.IsDesignMode Then
                result = "(LastName Value)"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                ' Text fields return Nothing rather than "" when no pupil is linked. The VB =
                ' comparison in the Visible getter still treats this as empty.
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.LastName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the "LastName" language key with "Last Name" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim result As String = ""
            ' A True return from the hook bypasses the language table entirely.
            If Not UserGetLabelDsc("PupilID_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Applies the same three-way override and View-mode emptiness rule as the pronoun field, keyed
    ''' on the last name.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Notspecified means no user rule exists for this key.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If no pupil is linked, the value is Nothing and this comparison is True,
                        ' so the field is hidden in View mode.
                        If PupilID_LastName = "" Then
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
    ''' A MaxLength of 10000 marks this as a long free-text column in the editor metadata.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            Dim result As String
            ' The design-mode sample follows the "(Name Value)" pattern used by the other text
            ' fields.
            If Bootstrapper.IsDesignMode Then
                result = "(DietaryNeeds Value)"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.DietaryNeeds
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for dietary needs, using the same hook-then-language fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", result) Then
                result = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Dietary needs show in View mode only when they contain text. In other modes they always show
    ''' unless overridden.
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: ViewMode View with DietaryNeeds "" gives False. ViewMode not View
                    ' with the same value gives True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_DietaryNeeds = "" Then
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
    ''' Passes through the pupil's medical notes. A missing pupil yields Nothing, not an empty
    ''' string.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(MedicalNotes Value)"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.MedicalNotes
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for medical notes, following the same pattern as the other labels.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", result) Then
                result = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same visibility rules as the other optional text fields, keyed on
    ''' "PupilID_MedicalNotes".
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Whitespace-only notes are not equal to "", so they still count as content
                    ' and show the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_MedicalNotes = "" Then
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
    ''' Returns the raw XML text. Display code is expected to bind to the _Formatted property below
    ''' rather than this one.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(MedicalInformationXML Value)"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.MedicalInformationXML
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Produces the display form of the medical information XML. A user formatter is tried first,
    ''' then the shared XML formatter.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            ' The formatted-value hook uses the same key as the raw property, so one configuration
            ' entry covers both.
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", result) Then
                ' Reads PupilID_MedicalInformationXML, so the design-mode sample and the
                ' Nothing-when-no-pupil rule flow into FormatXMLContent.
                result = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the medical information XML field.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", result) Then
                result = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility is judged on the raw XML string, not on the formatted output.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A formatter that returns "" for non-empty XML does not hide the field,
                    ' because only the raw value is tested here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_MedicalInformationXML = "" Then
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
    ''' The MaxLength of 50 is editor metadata only. This getter does not enforce it.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(UPID Value)"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.UPID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key and the default text are both "UPID".
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", result) Then
                result = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hides an empty UPID in View mode and shows it otherwise, unless an explicit override
    ''' applies.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing UPID from a missing pupil compares equal to "" here.
                        If PupilID_UPID = "" Then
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
    ''' This is a Boolean field, so there is no empty state. A missing pupil and the designer both
    ''' read as False.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            Dim result As Boolean
            ' The design-mode sample is False, so a bound checkbox renders unchecked in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                ' With no linked pupil the flag reads False, which is indistinguishable from a
                ' pupil whose flag is False.
                If pupil Is Nothing Then
                    result = False
                Else
                    result = pupil.SEND
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key and the default text are both "SEND".
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_SEND", result) Then
                result = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields always show under Notspecified. An unchecked box is still meaningful
    ''' information, so there is no emptiness test.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' No ViewMode test is made, so the checkbox appears in View mode even when it is
                ' False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Another Boolean passthrough. Both design mode and no pupil yield False.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                ' The local copy avoids reading the lookup twice within this getter.
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = False
                Else
                    result = pupil.LookedAfterChild
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the looked-after-child flag.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", result) Then
                result = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in every mode. Only an explicit Hide or an unrecognised enum value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' No emptiness rule applies to Booleans, so View mode still shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Another Boolean passthrough with False for design mode and for a missing pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = False
                Else
                    result = pupil.Adult
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the adult flag, using the "Adult" language key.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", result) Then
                result = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same always-shown Boolean rule as SEND and LookedAfterChild.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Unlike the Guid and text fields, Notspecified has no ViewMode check here.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A long free-text column, with MaxLength 10000 in the editor metadata.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DisabilityNote Value)"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.DisabilityNote
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the disability note.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", result) Then
                result = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in View mode only when the note has text, like the other optional string fields.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both Nothing and "" make this comparison True and hide the field in View
                        ' mode.
                        If PupilID_DisabilityNote = "" Then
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
    ''' A nullable Guid. Nothing means no value is set, either on the pupil or because no pupil is
    ''' linked.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' Design mode gets a fixed parsed Guid rather than Nothing, so HasValue is True
                ' and the field shows in the designer.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Disability1 through Disability8 repeat this exact shape. A change to one usually
                ' needs the same change in all eight.
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability1
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first disability slot. The default text inserts a space before the digit.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability1", result) Then
                result = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For Guid fields, emptiness is tested with HasValue rather than string or zero comparison.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False both when no pupil is linked and when the pupil's own
                        ' Disability1 is Nothing. Both cases hide the field in View mode.
                        If Not PupilID_Disability1.HasValue Then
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
    ''' Second disability slot, built the same way as Disability1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' This fixed Guid is only used in design mode and gives the property a value
                ' there.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability2
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", result) Then
                result = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when there is no value. Otherwise shown, subject to an explicit
    ''' override.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Any Guid value, whatever it is, counts as present. Only Nothing hides
                        ' the field.
                        If Not PupilID_Disability2.HasValue Then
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
    ''' Third disability slot, passed through from the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability3
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the third disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", result) Then
                result = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rules as the other disability slots, keyed on "PupilID_Disability3".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability3.HasValue Then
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
    ''' Fourth disability slot, passed through from the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability4
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the fourth disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", result) Then
                result = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same HasValue-based View-mode rule as the other disability slots.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability4.HasValue Then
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
    ''' Fifth disability slot, passed through from the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability5
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the fifth disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", result) Then
                result = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same HasValue-based View-mode rule as the other disability slots.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability5.HasValue Then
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
    ''' Sixth disability slot, passed through from the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability6
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the sixth disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", result) Then
                result = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same HasValue-based View-mode rule as the other disability slots.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability6.HasValue Then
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
    ''' Seventh disability slot, passed through from the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability7
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the seventh disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", result) Then
                result = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same HasValue-based View-mode rule as the other disability slots.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability7.HasValue Then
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
    ''' Eighth disability slot, passed through from the pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.Disability8
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the eighth disability slot.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", result) Then
                result = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same HasValue-based View-mode rule as the other disability slots.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability8.HasValue Then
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
    ''' An integer passthrough. Design mode gives the sample 1, and a missing pupil gives 0.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            Dim result As Integer
            ' A non-zero sample keeps the field visible in the designer under the View-mode zero
            ' rule.
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                ' Zero stands in for "no pupil", the same way PupilID_PupilNo does.
                If pupil Is Nothing Then
                    result = 0
                Else
                    result = pupil.SchoolYearOffset
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the school year offset.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Zero counts as empty in View mode. A linked pupil whose offset is exactly 0 therefore has
    ''' the field hidden there.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: an offset of 0 in View mode gives False. An offset of 2 or -1
                        ' gives True, since only zero is tested.
                        If PupilID_SchoolYearOffset = 0 Then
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
    ''' A single-character code column with MaxLength 1. The readable text comes from
    ''' PupilID_BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is the "N" code, which the formatter turns into "No".
                result = "N"
            Else
                Dim pupil As LKPupilViewModel = PupilID_PupilLK
                If pupil Is Nothing Then
                    result = Nothing
                Else
                    result = pupil.BeenInCare
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-letter code to display text. A user formatter registered under the same key
    ''' replaces this mapping entirely.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim result As String = ""
            ' Only when the hook returns False is the built-in mapping used.
            If Not UserGetFormattedValue("PupilID_BeenInCare", result) Then
                ' Nothing is checked first so that a missing pupil gives "" rather than reaching
                ' the Select Case.
                If PupilID_BeenInCare Is Nothing Then
                    result = ""
                Else
                    ' The getter is read again here, which repeats the lookup read and the
                    ' design-mode check.
                    Select Case PupilID_BeenInCare
                        Case "N"
                            result = "No"
                        ' Example: a stored "P" returns "Prefer not to say". These texts are
                        ' literals and are not passed through XperiosLanguage.
                        Case "P"
                            result = "Prefer not to say"
                        Case "Y"
                            result = "Yes"
                        ' Any other code, including "" or an unexpected letter, displays as empty
                        ' text.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

#End Region


#Region "Lookup Properties"


#End Region


#End Region

End Class
