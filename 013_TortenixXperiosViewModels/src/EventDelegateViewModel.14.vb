' Exposes fields of a pupil record and of an additional-information form to a view as read-only
' properties. Each field is a group of getters. The value getter reads one member of
' PupilID_PupilLK or AdditionalInformationForm_TortenixFormLK. The _Label getter prefers a user
' override from UserGetLabelDsc and otherwise falls back to XperiosLanguage.GetLanguageString.
' Most fields also have a _Visible getter driven by UserCodeCheckVisibility. When no visibility is
' configured, several _Visible getters read their own value getter in VIEW mode and hide empty
' values, so their answer depends on the pupil loaded at the moment they are asked. In design
' mode, value getters skip the lookups and return fixed placeholders.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Each pupil field here comes as a set of properties. The value is read through
    ''' PupilID_PupilLK, or AdditionalInformationForm_TortenixFormLK for the form fields. The _Label
    ''' property gives a user override or else a language string. The _Visible property maps the
    ''' configured visibility for that field's key onto a Boolean.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            ' Unlike most _Visible getters here, this one has no view-mode test and inspects no
            ' value. Show and Notspecified both give True and Hide gives False. Any other
            ' CheckVisibilityEnum value falls to Case Else, which hides the field.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column AllowTeacherToView of tblTortenixForm. The value
    ''' comes from the form lookup, not from the pupil lookup that the PupilID_ properties use.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            ' In design mode there is no form to read, so False is returned before
            ' AdditionalInformationForm_TortenixFormLK is touched.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup is read once into a local, so the null test and the member read below
            ' work on the same object from a single property access.
            Dim oObj = AdditionalInformationForm_TortenixFormLK
            ' With no form loaded the flag reads as False, the same result as a form whose flag is
            ' off, so callers see no difference between the two.
            If oObj Is Nothing Then Return False
            Return oObj.AllowTeacherToView
        End Get
    End Property


    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever it left in strResult is returned unchanged, even
    ''' an empty string. Only a False result brings in the language string, whose English fallback
    ''' text is given as the second argument.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            ' The override key carries the full AdditionalInformationForm_ prefix, while the
            ' language key below is the bare field name. An override therefore targets this form
            ' field specifically, but the translated text is looked up by field name alone.
            If Me.UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")

            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean field, both branches of the view-mode test return True. So an unset
    ''' configuration shows the field in VIEW and edit modes alike, and only Hide or an unlisted
    ''' enum value hides it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        Return True
                    Else
                        Return True
                    End If
                ' Case Else covers any CheckVisibilityEnum value other than the three listed, and
                ' it hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive follows the same label rule. The override is looked up under
    ''' AdditionalInformationForm_Archive, and otherwise language key Archive is used, with fallback
    ''' text identical to the key.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm_Archive", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")

            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Archive mirrors AllowTeacherToView: no value is inspected. With Notspecified,
    ''' both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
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
    ''' PupilNo is an Integer, so the design-mode placeholder is the number 1 rather than a
    ''' bracketed text marker like the string fields use.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim oObj = PupilID_PupilLK
            ' Return Nothing from an Integer property yields 0, so a missing pupil reads as
            ' PupilNo 0. PupilID_PupilNo_Visible tests for exactly that 0 when deciding whether to
            ' hide the field.
            If oObj Is Nothing Then Return Nothing
            Return oObj.PupilNo
        End Get
    End Property


    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            ' Same override-then-language order as the form labels. The override key carries the
            ' PupilID_ prefix, and the language key PupilNo does not.
            If Me.UserGetLabelDsc("PupilID_PupilNo", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get


            ' Each call resolves the configured visibility afresh through UserCodeCheckVisibility.
            ' In VIEW mode it also reads PupilID_PupilNo, which goes back through PupilID_PupilLK.
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' In VIEW mode, 0 counts as empty. With no pupil loaded, PupilID_PupilNo
                        ' returns 0 and the field is hidden, while a pupil numbered 1234 shows it.
                        ' A real pupil whose stored number is 0 is hidden too, since the two cases
                        ' give the same 0.
                        If PupilID_PupilNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Any view mode other than VIEW shows the field whatever its value,
                        ' including 0.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records tblContact rather than tblPupil as the source table, yet the value is
    ''' still read from the pupil lookup. The getter itself does not trim the text or check it
    ''' against the MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            ' Design mode returns a bracketed marker string, so a layout shows text in the place
            ' where the last name will appear.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim oObj = PupilID_PupilLK
            ' Nothing, not an empty string, is returned when there is no pupil. Callers that
            ' concatenate or measure this value must allow for Nothing.
            If oObj Is Nothing Then Return Nothing
            Return oObj.LastName
        End Get
    End Property


    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_LastName", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("LastName", "Last Name")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get


            ' Configured Show or Hide wins outright. Only Notspecified falls through to the
            ' value-dependent rule below.
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' Hide if value is blank or Null
                        If PupilID_LastName = "" Then Return False
                        Return True
                    Else
                        ' Outside VIEW mode, an empty last name still shows.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DietaryNeeds and the notes fields below carry MaxLength 10000 on the attribute. As with
    ''' LastName, the getter returns the stored text exactly as the pupil object holds it.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            ' The design-mode marker names the field, so each text field can be told apart on a
            ' design surface.
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            Dim oObj = PupilID_PupilLK
            ' A missing pupil gives Nothing here. The visibility rule below still treats it as
            ' blank through VB string comparison.
            If oObj Is Nothing Then Return Nothing
            Return oObj.DietaryNeeds
        End Get
    End Property


    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_DietaryNeeds", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get


            ' The key matches the property name PupilID_DietaryNeeds, so visibility is configured
            ' per property, not per database column.
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' Hide if value is blank or Null
                        If PupilID_DietaryNeeds = "" Then Return False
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
    ''' MedicalNotes follows the DietaryNeeds pattern: placeholder in design mode, Nothing with no
    ''' pupil, and otherwise the stored text unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            ' The value is read live from the pupil object on every access. Nothing here caches
            ' it, so a change to the pupil object is seen on the next read.
            Return oObj.MedicalNotes
        End Get
    End Property


    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_MedicalNotes", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get


            ' In VIEW mode this getter calls PupilID_MedicalNotes, so visibility follows the
            ' current pupil object rather than any earlier snapshot.
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' Hide if value is blank or Null
                        If PupilID_MedicalNotes = "" Then Return False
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
    ''' MedicalInformationXML holds raw text up to the attribute's MaxLength of 10000. Display code
    ''' can use PupilID_MedicalInformationXML_Formatted instead of this raw value.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            ' The raw string is returned without any parsing, so a malformed XML value still comes
            ' back unchanged from this getter.
            Return oObj.MedicalInformationXML
        End Get
    End Property


    ''' <summary>
    ''' The formatted text has its own override hook, UserGetFormattedValue, which is separate from
    ''' the label override. When that hook returns True, its strResult is returned and
    ''' FormatXMLContent is never called.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim strResult As String = ""
            If Me.UserGetFormattedValue("PupilID_MedicalInformationXML", strResult) = False Then
                ' The raw value passed on is Nothing when no pupil is loaded and the bracketed
                ' marker in design mode, so FormatXMLContent receives whichever of those applies.
                strResult = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_MedicalInformationXML", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get


            ' Visibility is decided from the raw XML property, not from the formatted text. A
            ' format override therefore cannot make a field with empty XML visible in VIEW mode.
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' Hide if value is blank or Null
                        If PupilID_MedicalInformationXML = "" Then Return False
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
    ''' UPID is text with a MaxLength of 50 on the attribute. Like the other strings, it comes back
    ''' as Nothing when there is no pupil.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            ' No trimming or validation happens here; the pupil object's value is passed through.
            Return oObj.UPID
        End Get
    End Property


    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_UPID", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("UPID", "UPID")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get


            ' UPID uses the blank-hiding rule, so in VIEW mode a pupil without a UPID simply shows
            ' no UPID row.
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' Hide if value is blank or Null
                        If PupilID_UPID = "" Then Return False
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
    ''' SEND is a Boolean. A missing pupil and a pupil with the flag off both read as False.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim oObj = PupilID_PupilLK
            ' False is returned explicitly here, so the Boolean getters never fall back on Nothing
            ' conversion.
            If oObj Is Nothing Then Return False
            Return oObj.SEND
        End Get
    End Property


    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_SEND", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("SEND", "SEND")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get


            ' Because a Boolean has no empty state, SEND is not hidden for being False. With
            ' Notspecified, the getter returns True in every view mode.
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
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
    ''' LookedAfterChild follows the SEND pattern: False in design mode, False with no pupil, and
    ''' otherwise the stored flag.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return False
            ' The flag is read straight from the pupil object on each access.
            Return oObj.LookedAfterChild
        End Get
    End Property


    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_LookedAfterChild", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get


            ' Visibility ignores the flag's value. An unset configuration shows the checkbox
            ' whether the pupil's flag is True or False.
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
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
    ''' Adult is another Boolean read from the pupil lookup, with False for both design mode and a
    ''' missing pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return False
            Return oObj.Adult
        End Get
    End Property


    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            ' The override key PupilID_Adult is distinct from the language key Adult, so renaming
            ' this label does not require changing the shared language entry.
            If Me.UserGetLabelDsc("PupilID_Adult", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Adult", "Adult")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get


            ' Same outcome as the other Boolean fields: shown unless configuration says Hide or
            ' gives an unlisted value.
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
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
    ''' DisabilityNote is long text with MaxLength 10000 and follows the notes pattern used for
    ''' MedicalNotes.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            ' Nothing is returned when the pupil object is missing. A stored empty string is
            ' returned as "".
            Return oObj.DisabilityNote
        End Get
    End Property


    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_DisabilityNote", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get


            ' In VIEW mode this reads PupilID_DisabilityNote again, so two visibility checks can
            ' give different answers if the pupil changes between them.
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' Hide if value is blank or Null
                        If PupilID_DisabilityNote = "" Then Return False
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
    ''' Disability1 to Disability8 are nullable Guids, each read from a matching member of the pupil
    ''' object.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid. So if VIEW mode is tested in design
            ' mode, the null check in the visibility getter sees a value and does not hide the
            ' field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            ' Return Nothing in a Guid? property gives a null Guid?, not a Guid value. That null
            ' is what PupilID_Disability1_Visible tests with Is Nothing.
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability1
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability1", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get


            ' For the Guid fields, emptiness means null rather than blank text, so the VIEW-mode
            ' test below uses Is Nothing instead of comparison with "".
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' A missing pupil or an unset Disability1 hides the field in VIEW mode.
                        ' Any Guid present shows it, whatever its value.
                        If PupilID_Disability1 Is Nothing Then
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
    ''' Same nullable pattern as Disability1, reading the pupil's Disability2 member.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            ' The Guid? is handed back unchanged, so callers must handle the null case themselves.
            Return oObj.Disability2
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability2", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get


            ' Configured Show or Hide decides outright. Notspecified hides a null Disability2 only
            ' in VIEW mode.
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        If PupilID_Disability2 Is Nothing Then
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
    ''' Disability3 mirrors the other disability slots: non-null placeholder in design mode, null
    ''' with no pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability3
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability3", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get


            ' Each slot has its own visibility key, so one disability field can be hidden by
            ' configuration while the others still follow the null rule.
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        ' A null value here means either no pupil or no third disability recorded;
                        ' both hide the field in VIEW mode.
                        If PupilID_Disability3 Is Nothing Then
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
    ''' Disability4 follows the same read path through PupilID_PupilLK as the other slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability4
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability4", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get


            ' Edit and other non-VIEW modes show Disability4 even when it is null.
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        If PupilID_Disability4 Is Nothing Then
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
    ''' Disability5 uses the same nullable read path. Only the member read from the pupil object
    ''' differs.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability5
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability5", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get


            ' The VIEW-mode rule is the same null test used for the other disability slots.
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        If PupilID_Disability5 Is Nothing Then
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
    ''' Disability6 mirrors Disability5, reading the pupil's Disability6 member.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability6
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability6", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get


            ' An explicit Show makes Disability6 visible even when its value is null in VIEW mode.
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        If PupilID_Disability6 Is Nothing Then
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
    ''' Disability7 follows the same pattern: null when the pupil lookup is missing.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability7
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability7", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get


            ' An explicit Hide removes Disability7 in every view mode, regardless of its value.
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        If PupilID_Disability7 Is Nothing Then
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
    ''' Disability8 is the last of the nullable disability slots and uses the same read path.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oObj = PupilID_PupilLK
            If oObj Is Nothing Then Return Nothing
            Return oObj.Disability8
        End Get
    End Property


    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability8", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")

            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get


            ' As with the other slots, Case Else hides Disability8 for any enum value outside the
            ' three handled.
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.VIEW Then
                        If PupilID_Disability8 Is Nothing Then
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
    ''' SchoolYearOffset is an Integer, with the placeholder 1 in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim oObj = PupilID_PupilLK
            ' Return Nothing gives 0, so a stored offset of 0 and a missing pupil both read as 0.
            ' Callers cannot tell them apart from this getter.
            If oObj Is Nothing Then Return Nothing
            Return oObj.SchoolYearOffset
        End Get
    End Property


    ''' <summary>
    ''' The label uses override key PupilID_SchoolYearOffset first and otherwise language key
    ''' SchoolYearOffset, with the fallback text School Year Offset.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            ' If the value has a custom override then use that otherwise use default value
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_SchoolYearOffset", strResult) = False Then

                ' Use a language specific string
                strResult = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")

            End If
            Return strResult
        End Get
    End Property

End Class
