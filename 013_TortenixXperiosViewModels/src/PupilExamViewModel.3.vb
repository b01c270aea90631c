' Exposes fields of the pupil record reached through PupilID_PupilLK as read-only, bindable
' properties of the exam view model. Each field usually comes with companion _Label and _Visible
' properties, and sometimes a _Formatted one. Every value getter first returns a fixed placeholder
' when Bootstrapper.IsDesignMode is set; otherwise it reads the looked-up record through a
' null-conditional, so a missing record yields Nothing or a default instead of an exception. Label
' and formatted getters let the user hooks UserGetLabelDsc and UserGetFormattedValue answer first,
' then fall back to XperiosLanguage or built-in formatting. Visibility getters ask
' UserCodeCheckVisibility first and apply their own rule only when it answers Notspecified; that
' rule is usually to hide empty values in ForView mode.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models



Partial Public Class PupilExamViewModel

    ''' <summary>
    ''' Visibility is resolved in three tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Notspecified falls through to the ViewMode rule. Any other answer leaves the
    ''' Select and reaches the closing Return False.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            ' NameOf keeps the key passed to the user hook in step with the property name, so
            ' renaming the property also renames the key the hook receives.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_MedicalNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode test only matters for the Notspecified answer; a hook that says
                    ' Show keeps the field visible even when it is empty in ForView.
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        ' VB string equality treats Nothing as equal to an empty string. A missing
                        ' pupil record, which leaves PupilID_MedicalNotes as Nothing, and an empty
                        ' note therefore both hide the field in ForView.
                        If PupilID_MedicalNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than ForView the field stays visible even when its
                        ' value is empty or Nothing.
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value outside the three handled cases, and in
            ' that case the field is hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute binds this property to the MedicalInformationXML column of tblPupil with a
    ''' MaxLength of 10000. The getter itself does not check or cut the length.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            ' Design mode returns before PupilID_PupilLK is touched, so the designer shows a
            ' non-empty placeholder instead of Nothing, and the _Visible getter keeps the field
            ' shown.
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            ' The ?. operator yields Nothing when PupilID_PupilLK is Nothing, rather than
            ' throwing.
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property
    ''' <summary>
    ''' The user hook gets first refusal. When UserGetFormattedValue returns True, the text it
    ''' placed in _retVal is returned unchanged; otherwise the raw XML is passed to
    ''' CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            ' _retVal starts as an empty string so it has a defined value before the hook is
            ' called. Its contents are used only when the hook reports success.
            Dim _retVal As String = ""
            If UserGetFormattedValue(NameOf(PupilID_MedicalInformationXML), _retVal) Then
                Return _retVal
            Else
                Return CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
        End Get
    End Property
    ''' <summary>
    ''' A label override from UserGetLabelDsc wins. Otherwise XperiosLanguage is asked for the
    ''' MedicalInformationXML key, with the English text as the second argument.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_MedicalInformationXML), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
        End Get
    End Property
    ''' <summary>
    ''' Follows the same three-tier rule as PupilID_MedicalNotes_Visible. It tests the raw XML, not
    ''' the formatted text, so a Nothing or empty column hides the field in ForView.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_MedicalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        ' The formatter is not involved here: an XML value that would format to
                        ' blank still shows the field, as long as the raw string is non-empty.
                        If PupilID_MedicalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Bound to the UPID column of tblPupil; the attribute caps it at 50 characters.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            ' The placeholder is non-empty, so PupilID_UPID_Visible keeps the field shown while
            ' designing.
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            ' Returns Nothing when no pupil record has been looked up.
            Return PupilID_PupilLK?.UPID
        End Get
    End Property
    ''' <summary>
    ''' Uses the same key for lookup and English text; a user override from UserGetLabelDsc still
    ''' takes precedence.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_UPID), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("UPID", "UPID")
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other string fields: in ForView, Nothing and an empty string both hide the
    ''' UPID, while edit modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_UPID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_UPID = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Boolean column. Unlike the string fields, it has no _Formatted companion here.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            ' Design mode returns False, which is the same value a missing record produces below.
            If Bootstrapper.IsDesignMode Then Return False
            ' Reading SEND through ?. gives a nullable Boolean that is Nothing when there is no
            ' record; If coalesces it to False. A missing record and a stored False therefore look
            ' identical to bindings.
            Return If(PupilID_PupilLK?.SEND, False)
        End Get
    End Property
    ''' <summary>
    ''' The label key and English text are the column name as it stands; XperiosLanguage or the user
    ''' hook can replace it.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_SEND), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("SEND", "SEND")
        End Get
    End Property
    ''' <summary>
    ''' For Boolean fields there is no empty value to test.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_SEND))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this ViewMode test return True, so with Notspecified the
                    ' checkbox is shown in every mode, even when the value is False.
                    If Me.ViewMode = ViewModeEnum.ForView Then

                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a hook answer outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column read with the same coalescing pattern as PupilID_SEND.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Yields False when PupilID_PupilLK is Nothing or its LookedAfterChild is Nothing.
            Return If(PupilID_PupilLK?.LookedAfterChild, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_LookedAfterChild), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified the field is shown whatever its value or ViewMode; only the user hook can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_LookedAfterChild))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column; design mode and a missing record both give False.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Coalescing to False means bindings never receive Nothing from this property.
            Return If(PupilID_PupilLK?.Adult, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Adult), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Adult", "Adult")
        End Get
    End Property
    ''' <summary>
    ''' Like the other Boolean fields, it is hidden only by an explicit Hide (or an unhandled
    ''' answer) from UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Adult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Free-text column capped at 10000 characters by the attribute, following the same string
    ''' pattern as the medical XML.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            ' Nothing when no pupil record is loaded.
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_DisabilityNote), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
        End Get
    End Property
    ''' <summary>
    ''' In ForView a Nothing or empty note hides the field; for example, a note of a single space is
    ''' non-empty and keeps it visible.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_DisabilityNote))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_DisabilityNote = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid column. The value is Nothing when the record's Disability1 is Nothing or
    ''' when no record was looked up.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' Design mode returns a parsed, non-Nothing Guid, so PupilID_Disability1_Visible
            ' treats the field as filled in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. on a nullable Guid member passes Nothing through directly, so no coalescing is
            ' needed here.
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability1), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
        End Get
    End Property
    ''' <summary>
    ''' The Guid fields use a presence test instead of a string comparison.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        ' Tested with Is Nothing: any Guid value, whatever it is, counts as
                        ' present and shows the field in ForView; only Nothing hides it.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Second of the eight parallel Disability Guid columns; it follows exactly the pattern of
    ''' PupilID_Disability1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            ' The parsed Guid is non-Nothing, keeping the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability2), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
        End Get
    End Property
    ''' <summary>
    ''' In ForView the field is hidden only when PupilID_Disability2 is Nothing; edit modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Third Disability Guid column; value, label and visibility behave as for slot 1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no record is loaded or the slot is unset.
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability3), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
        End Get
    End Property
    ''' <summary>
    ''' The same Is Nothing presence rule applies to slot 3.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Fourth Disability Guid column, with the same pattern as the other slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability4), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
        End Get
    End Property
    ''' <summary>
    ''' Each slot decides its visibility independently, so slot 4 can show while slot 3 is hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability4 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Fifth Disability Guid column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability5), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
        End Get
    End Property
    ''' <summary>
    ''' A null slot 5 is hidden in ForView; a user hook answering Show overrides that.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability5))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability5 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Sixth Disability Guid column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability6), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
        End Get
    End Property
    ''' <summary>
    ''' Same presence rule as the other Disability slots.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability6))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability6 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Seventh Disability Guid column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability7), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
        End Get
    End Property
    ''' <summary>
    ''' Hidden in ForView only when PupilID_Disability7 is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability7))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability7 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Eighth and last Disability Guid column in this group.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Disability8), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
        End Get
    End Property
    ''' <summary>
    ''' Same presence rule as slots 1 to 7.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability8))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_Disability8 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer column. If(..., 0) turns a missing record, or a Nothing SchoolYearOffset, into 0.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design mode returns 1 rather than 0, so the _Visible getter does not hide the
            ' preview under its zero test.
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_SchoolYearOffset), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
        End Get
    End Property
    ''' <summary>
    ''' For this Integer field, zero plays the role the empty string plays for text fields.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_SchoolYearOffset))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        ' A stored offset of 0 and a missing record both give 0 and hide the field
                        ' in ForView; values such as -1 or 2 show it. An explicit 0 cannot be
                        ' displayed in ForView unless the hook answers Show.
                        If PupilID_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Single-character code column, capped at 1 by the attribute; its known codes are decoded by
    ''' PupilID_BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns N, which the formatter shows as No.
            If Bootstrapper.IsDesignMode Then Return "N"
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property
    ''' <summary>
    ''' The hook is tried first; when UserGetFormattedValue declines, the stored code is mapped to
    ''' fixed English text, which is not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim _retVal As String = ""
            If UserGetFormattedValue(NameOf(PupilID_BeenInCare), _retVal) Then
                Return _retVal
            Else
                ' Maps N to No, P to Prefer not to say, and Y to Yes. Because VB compares Nothing
                ' equal to an empty string, Case Nothing also catches an empty code. Any other
                ' code, such as X, falls to Case Else and shows blank.
                Select Case PupilID_BeenInCare
                    Case Nothing
                        Return ""
                    Case "N"
                        Return "No"
                    Case "P"
                        Return "Prefer not to say"
                    Case "Y"
                        Return "Yes"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_BeenInCare), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
        End Get
    End Property
    ''' <summary>
    ''' Visibility tests the raw code, not the formatted text. An unknown code such as X is
    ''' non-empty, so the field is shown in ForView even though its formatted text is blank.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_BeenInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_BeenInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Controls the No choice for BeenInCare. It is keyed by a literal string rather than NameOf,
    ''' so renaming this property does not change the key the hook receives.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With Notspecified the choice is shown regardless of ViewMode or the stored code.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Controls the Prefer not to say choice; the literal key must match the spelling used by the
    ''' user hook, PupilID_BeenInCare_PerferNotToSay.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Controls the Yes choice; only an explicit Hide (or an unhandled answer) removes it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Free-text column capped at 50 characters; it is not validated or parsed here.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            ' Nothing when no pupil record is loaded.
            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_TimeInCare), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
        End Get
    End Property
    ''' <summary>
    ''' In ForView a Nothing or empty TimeInCare hides the field, whatever BeenInCare holds.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_TimeInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then
                        If PupilID_TimeInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column, coalesced to False like the other flags.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing record and a stored False both read as False.
            Return If(PupilID_PupilLK?.YoungCarer, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_YoungCarer), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
        End Get
    End Property
    ''' <summary>
    ''' Shown in every ViewMode when the hook answers Notspecified, because both branches return
    ''' True.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_YoungCarer))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ForView Then

                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid column holding the first contact reference from the pupil record; it is
    ''' Nothing when unset or when no record was loaded.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Design mode returns a parsed, non-Nothing Guid instead of Nothing.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Contact1ID
        End Get
    End Property
    ''' <summary>
    ''' A user override from UserGetLabelDsc wins; otherwise the Contact1ID key is resolved through
    ''' XperiosLanguage with the English text Contact 1 ID.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc(NameOf(PupilID_Contact1ID), _retVal) Then Return _retVal
            Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
        End Get
    End Property

End Class
