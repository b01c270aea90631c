' A partial pupil view model that exposes pupil record fields to the UI, each as a group of four
' properties: the value, a label, a visibility flag and a tooltip. Value getters read from
' ItemModel when a record is loaded, fall back to the LKPupilViewModel lookup, and return fixed
' placeholders in design mode. Setters write only to ItemModel, through ChangePropertyValue, and
' then report the earlier value to PropertyModified. Visibility combines the user's configured
' answer with ViewMode and whether the value is empty, while labels and tooltips prefer
' user-defined text over language strings. DisplayName and AbbrvDsc build a title through chains
' of fallbacks that can end at ContactViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

    ''' <summary>
    ''' A Hide or Show answer from the user's configuration wins outright. With nothing
    ''' specified, View mode hides an empty value and every other mode shows the field so it can
    ''' be filled in. Any enum value not listed here hides it.
    ''' </summary>
    Public ReadOnly Property MedicalInformationXML_Visible As Boolean
        Get
            ' Each Case branch assigns result, so the Boolean default of False is never what
            ' decides the answer.
            Dim result As Boolean
            ' The configuration is looked up by the literal field name, so renaming the property
            ' does not rename this key, and the two must be kept in step by hand.
            Select Case UserCodeCheckVisibility("MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read each time the getter runs. In View mode an empty
                    ' MedicalInformationXML gives False, while in any other mode the same empty
                    ' value gives True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, Nothing = "" is True, so a missing value is hidden
                        ' exactly like an empty one.
                        If MedicalInformationXML = "" Then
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
    ''' A non-empty user-defined tooltip overrides the language string. Nothing also compares
    ''' equal to "" here, so it falls through to the language string.
    ''' </summary>
    Public ReadOnly Property MedicalInformationXML_ToolTip As String
        Get
            ' The user-defined tooltip keyed by the field name is tried first, and the language
            ' lookup below runs only when it comes back empty.
            Dim result As String = UserDefinedToolTip("MedicalInformationXML")
            If result = "" Then
                ' The language key is the property name plus "_ToolTip", and the English sentence
                ' is the default that GetLanguageString is given.
                result = XperiosLanguage.GetLanguageString("MedicalInformationXML_ToolTip", "Enter Medical Information XML")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column MedicalNotes of tblPupil with a MaxLength of
    ''' 10000. Nothing in this getter or setter cuts the text to that length.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public Property MedicalNotes As String
        Get
            ' The sources are tried in a fixed order: design placeholder, then the loaded
            ' ItemModel, then the lookup, then Nothing.
            Dim result As String
            ' Design mode never touches the model or the lookup, so the designer gets a
            ' readable placeholder instead.
            If Bootstrapper.IsDesignMode Then
                result = "(MedicalNotes Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Whenever ItemModel exists it wins over the lookup, so once a record is loaded
                ' the lookup value for this field is never read.
                result = ItemModel.MedicalNotes
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' The lookup is read by column name, so this string must match the name that
                ' LKPupilViewModel exposes.
                result = Me.LKPupilViewModel.GetValue(Of String)("MedicalNotes")
            Else
                ' With no record and no lookup the result is Nothing, which the visibility
                ' check treats as empty.
                result = Nothing
            End If
            ' MedicalNotes_Visible calls this getter, so in design mode the non-empty placeholder
            ' keeps the field visible even in View mode.
            Return result
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored and leaves the stored text as it was. An empty
            ' string is the way to clear the field.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' This is captured before ChangePropertyValue so PropertyModified receives the
                ' value from before this assignment.
                Dim oldValue As String = ItemModel.MedicalNotes
                ' PropertyChanged for the field fires only when ChangePropertyValue returns
                ' True.
                If ChangePropertyValue(Of String)(ItemModel.MedicalNotes, value, "MedicalNotes") Then
                    RaisePropertyChanged("MedicalNotes")
                End If
                ' This runs whether or not ChangePropertyValue reported a change, so assigning
                ' the current value still reaches PropertyModified.
                Me.PropertyModified(Of String)("MedicalNotes", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label follows the same pattern as every other _Label property in this class: a user
    ''' label first, then the language string.
    ''' </summary>
    Public ReadOnly Property MedicalNotes_Label As String
        Get
            ' result starts as "" so that it already holds a defined string when UserGetLabelDsc
            ' receives it.
            Dim result As String = ""
            ' UserGetLabelDsc fills result and returns True when a user label is configured.
            ' Only otherwise is the language string looked up, with the English text passed as
            ' its default.
            If Not UserGetLabelDsc("MedicalNotes", result) Then
                ' The language key here is the bare property name, unlike the "_ToolTip" key that
                ' the tooltip uses.
                result = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The same visibility rules as MedicalInformationXML_Visible, judged on MedicalNotes.
    ''' </summary>
    Public ReadOnly Property MedicalNotes_Visible As Boolean
        Get
            ' Emptiness is judged by calling the MedicalNotes getter, so it follows that getter's
            ' chain of sources.
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no record and no lookup the getter gives Nothing, which equals ""
                        ' here, so in View mode the field is hidden. A value such as "Asthma"
                        ' gives True.
                        If MedicalNotes = "" Then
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

    Public ReadOnly Property MedicalNotes_ToolTip As String
        Get
            ' An empty user tooltip falls through to the language string, so a configured tooltip
            ' cannot blank out the default text.
            Dim result As String = UserDefinedToolTip("MedicalNotes")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("MedicalNotes_ToolTip", "Enter Medical Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength is 3 for this column, and the setter passes longer strings to
    ''' ChangePropertyValue as they are.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public Property NationalityCode As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(NationalityCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' As with the other fields, a loaded ItemModel always takes precedence over the
                ' lookup.
                result = ItemModel.NationalityCode
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                result = Me.LKPupilViewModel.GetValue(Of String)("NationalityCode")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored here, as it is for MedicalNotes.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old code is taken before the write. Changing "GBR" to "FRA" passes "GBR" to
                ' PropertyModified.
                Dim oldValue As String = ItemModel.NationalityCode
                If ChangePropertyValue(Of String)(ItemModel.NationalityCode, value, "NationalityCode") Then
                    RaisePropertyChanged("NationalityCode")
                    ' The View-mode visibility of this field depends on whether the code is
                    ' empty, so its visibility binding is refreshed together with the value.
                    RaisePropertyChanged("NationalityCode_Visible")
                End If
                ' This call sits outside the If, so PropertyModified runs even when no
                ' PropertyChanged was raised.
                Me.PropertyModified(Of String)("NationalityCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("NationalityCode", result) Then
                ' The English default "Nationality Code" is used only when neither a user label
                ' nor a language entry supplies text.
                result = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The NationalityCode setter notifies this property, because the empty check below depends
    ''' on the value.
    ''' </summary>
    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing NationalityCode hides the field.
                        ' Because the setter also raises NationalityCode_Visible, typing a code
                        ' makes the field appear without a reload.
                        If NationalityCode = "" Then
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

    Public ReadOnly Property NationalityCode_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("NationalityCode")
            If result = "" Then
                ' The tooltip has the same two-step fallback as the other fields, keyed
                ' "NationalityCode_ToolTip".
                result = XperiosLanguage.GetLanguageString("NationalityCode_ToolTip", "Enter Nationality Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This attribute has no MaxLength, since the property is a Boolean.
    ''' </summary>
    <VSEditor("tblPupil", "PersonalEvacuationPlan")>
    Public Property PersonalEvacuationPlan As Boolean
        Get
            Dim result As Boolean
            ' For Boolean fields the design placeholder and the no-source value are both False, so
            ' design mode shows an unticked field.
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.PersonalEvacuationPlan
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' GetValue(Of Boolean) reads the lookup's "PersonalEvacuationPlan" entry when no
                ' ItemModel is loaded.
                result = Me.LKPupilViewModel.GetValue(Of Boolean)("PersonalEvacuationPlan")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' Boolean setters have no null guard, so every value, including False, is written.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.PersonalEvacuationPlan
                ' Writing False to a field that is already False still reaches PropertyModified
                ' below, even if ChangePropertyValue reports no change.
                If ChangePropertyValue(Of Boolean)(ItemModel.PersonalEvacuationPlan, value, "PersonalEvacuationPlan") Then
                    RaisePropertyChanged("PersonalEvacuationPlan")
                End If
                Me.PropertyModified(Of Boolean)("PersonalEvacuationPlan", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PersonalEvacuationPlan_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PersonalEvacuationPlan", result) Then
                result = XperiosLanguage.GetLanguageString("PersonalEvacuationPlan", "Personal Evacuation Plan")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state. With nothing specified the field is shown in every mode,
    ''' including View, and False is displayed rather than hidden.
    ''' </summary>
    Public ReadOnly Property PersonalEvacuationPlan_Visible As Boolean
        Get
            Dim result As Boolean
            ' Only a Hide answer, or an enum value not listed, hides this field. There is no
            ' ViewMode test in this getter.
            Select Case UserCodeCheckVisibility("PersonalEvacuationPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PersonalEvacuationPlan_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PersonalEvacuationPlan")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PersonalEvacuationPlan_ToolTip", "Enter Personal Evacuation Plan")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Pronouns column has a MaxLength of 30 in the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public Property Pronouns As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Pronouns Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Pronouns
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' The lookup key is the same as the property name for this field, unlike PupilID.
                result = Me.LKPupilViewModel.GetValue(Of String)("Pronouns")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored here, as it is for MedicalNotes.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' oldValue may be Nothing when the model holds no pronouns yet, and it is passed
                ' to PropertyModified unchanged.
                Dim oldValue As String = ItemModel.Pronouns
                If ChangePropertyValue(Of String)(ItemModel.Pronouns, value, "Pronouns") Then
                    RaisePropertyChanged("Pronouns")
                End If
                Me.PropertyModified(Of String)("Pronouns", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Pronouns_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Pronouns", result) Then
                result = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Pronouns_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode empty Pronouns are hidden, and any non-empty text shows the
                        ' field.
                        If Pronouns = "" Then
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

    Public ReadOnly Property Pronouns_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Pronouns")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Pronouns_ToolTip", "Enter Pronouns")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' PupilID is the Guid key of the tblPupil row that this view model edits.
    ''' </summary>
    <VSEditor("tblPupil", "PupilID")>
    Public Property PupilID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid parsed from a literal, so neither the model nor
                ' the lookup is touched.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.PupilID
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' The lookup exposes the pupil's key under the name "ID", not "PupilID", so
                ' this string differs from the property name on purpose.
                result = Me.LKPupilViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing assigned to a Guid gives Guid.Empty.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.PupilID
                ' Only the Guid comparison inside ChangePropertyValue decides whether the two
                ' notifications below are raised.
                If ChangePropertyValue(Of Guid)(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' This also notifies PupilID_PupilIDLK so that anything bound to it
                    ' re-reads after the key changes.
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ' PropertyModified receives the key that was held before this assignment, even
                ' when the new key equals it.
                Me.PropertyModified(Of Guid)("PupilID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID", result) Then
                ' The English default for the key's label is "Pupil ID".
                result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With nothing specified the key is always shown, even in View mode when it is Guid.Empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Dim result As Boolean
            ' Unlike the string and number fields, no ViewMode test applies here, so only a
            ' configured Hide, or an unlisted enum value, hides the key.
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' PupilNo is an Integer column of tblPupil, so there is no MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public Property PupilNo As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-zero, so the zero check in PupilNo_Visible cannot
                ' hide it.
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.PupilNo
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' GetValue(Of Integer) reads the lookup's "PupilNo" entry when no record is
                ' loaded.
                result = Me.LKPupilViewModel.GetValue(Of Integer)("PupilNo")
            Else
                ' The result is zero when nothing is loaded, and PupilNo_Visible then treats
                ' the field as empty.
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.PupilNo
                ' The Integer is compared and written through ChangePropertyValue in the same way
                ' as the string fields.
                If ChangePropertyValue(Of Integer)(ItemModel.PupilNo, value, "PupilNo") Then
                    RaisePropertyChanged("PupilNo")
                End If
                Me.PropertyModified(Of Integer)("PupilNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilNo", result) Then
                result = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Zero counts as empty. In View mode a PupilNo of 0 hides the field, while 1 shows it.
    ''' </summary>
    Public ReadOnly Property PupilNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero is the only value treated as empty. A negative number shows the
                        ' field in View mode.
                        If PupilNo = 0 Then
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

    Public ReadOnly Property PupilNo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilNo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilNo_ToolTip", "Enter Pupil No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' PupilPremium is a Boolean column, and its visibility does not depend on its value.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public Property PupilPremium As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.PupilPremium
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                result = Me.LKPupilViewModel.GetValue(Of Boolean)("PupilPremium")
            Else
                ' Without a record or a lookup the field reads as False, the same as an unticked
                ' box.
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.PupilPremium
                If ChangePropertyValue(Of Boolean)(ItemModel.PupilPremium, value, "PupilPremium") Then
                    RaisePropertyChanged("PupilPremium")
                End If
                Me.PropertyModified(Of Boolean)("PupilPremium", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilPremium_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilPremium", result) Then
                result = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilPremium_Visible As Boolean
        Get
            Dim result As Boolean
            ' With nothing specified the field shows in every ViewMode, whatever its value.
            Select Case UserCodeCheckVisibility("PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilPremium_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PupilPremium")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("PupilPremium_ToolTip", "Enter Pupil Premium")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' SchoolYearOffset is a signed Integer, so negative offsets pass through unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public Property SchoolYearOffset As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-zero, so the zero check in SchoolYearOffset_Visible
                ' cannot hide it.
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.SchoolYearOffset
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                result = Me.LKPupilViewModel.GetValue(Of Integer)("SchoolYearOffset")
            Else
                ' Zero is returned when nothing is loaded, which SchoolYearOffset_Visible treats
                ' as empty in View mode.
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.SchoolYearOffset
                ' An offset that is written back to its current value reaches PropertyModified but
                ' raises no PropertyChanged, if ChangePropertyValue reports no change.
                If ChangePropertyValue(Of Integer)(ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then
                    RaisePropertyChanged("SchoolYearOffset")
                End If
                Me.PropertyModified(Of Integer)("SchoolYearOffset", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SchoolYearOffset", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Zero counts as empty here too. In View mode an offset of 0 is hidden, while -1 or 1 is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only exactly 0 hides the field in View mode. An offset of -1 or 1 shows
                        ' it.
                        If SchoolYearOffset = 0 Then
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

    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SchoolYearOffset")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SchoolYearOffset_ToolTip", "Enter School Year Offset")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute and property use "SEND" as it stands, and the same string keys the label,
    ''' visibility and tooltip lookups.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public Property SEND As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.SEND
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' GetValue(Of Boolean) reads the lookup's "SEND" entry when no record is loaded.
                result = Me.LKPupilViewModel.GetValue(Of Boolean)("SEND")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.SEND
                If ChangePropertyValue(Of Boolean)(ItemModel.SEND, value, "SEND") Then
                    RaisePropertyChanged("SEND")
                End If
                Me.PropertyModified(Of Boolean)("SEND", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SEND_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SEND", result) Then
                ' The English default label is the same text as the key.
                result = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SEND_Visible As Boolean
        Get
            Dim result As Boolean
            ' Like the other Boolean fields, SEND has no empty test, so with nothing specified it
            ' is always shown.
            Select Case UserCodeCheckVisibility("SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property SEND_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SEND")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SEND_ToolTip", "Enter SEND")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' TimeInCare is held as free text with a MaxLength of 50, not as a number or date.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public Property TimeInCare As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(TimeInCare Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.TimeInCare
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                result = Me.LKPupilViewModel.GetValue(Of String)("TimeInCare")
            Else
                ' With no record and no lookup the value is Nothing, which TimeInCare_Visible
                ' hides in View mode.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored here, as it is for MedicalNotes.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.TimeInCare
                If ChangePropertyValue(Of String)(ItemModel.TimeInCare, value, "TimeInCare") Then
                    RaisePropertyChanged("TimeInCare")
                End If
                Me.PropertyModified(Of String)("TimeInCare", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TimeInCare_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TimeInCare", result) Then
                result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TimeInCare_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing text hides the field only in View mode.
                        If TimeInCare = "" Then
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

    Public ReadOnly Property TimeInCare_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("TimeInCare")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("TimeInCare_ToolTip", "Enter Time In Care")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The UPID column is a string with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public Property UPID As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(UPID Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.UPID
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' The lookup key matches the property name.
                result = Me.LKPupilViewModel.GetValue(Of String)("UPID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored here, as it is for MedicalNotes.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.UPID
                ' Assigning "" here is what clears the UPID, since Nothing is ignored by the guard
                ' above.
                If ChangePropertyValue(Of String)(ItemModel.UPID, value, "UPID") Then
                    RaisePropertyChanged("UPID")
                End If
                Me.PropertyModified(Of String)("UPID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property UPID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("UPID", result) Then
                ' The English default label is the key itself.
                result = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property UPID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty UPID is hidden in View mode, like the other string fields.
                        If UPID = "" Then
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

    Public ReadOnly Property UPID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("UPID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("UPID_ToolTip", "Enter UPID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' YoungCarer is a Boolean column with no MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public Property YoungCarer As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.YoungCarer
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                result = Me.LKPupilViewModel.GetValue(Of Boolean)("YoungCarer")
            Else
                result = False
            End If
            Return result
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.YoungCarer
                ' PropertyChanged for YoungCarer depends on ChangePropertyValue, while
                ' PropertyModified below runs on every assignment.
                If ChangePropertyValue(Of Boolean)(ItemModel.YoungCarer, value, "YoungCarer") Then
                    RaisePropertyChanged("YoungCarer")
                End If
                Me.PropertyModified(Of Boolean)("YoungCarer", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property YoungCarer_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("YoungCarer", result) Then
                result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property YoungCarer_Visible As Boolean
        Get
            Dim result As Boolean
            ' With nothing specified the field is always shown, so in View mode False is displayed
            ' rather than hidden.
            Select Case UserCodeCheckVisibility("YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property YoungCarer_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("YoungCarer")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("YoungCarer_ToolTip", "Enter Young Carer")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Contact View Model associated with this Pupil.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel
        Get
            ' The getter returns the stored field with no fallback, so it is Nothing until
            ' something assigns it.
            Return _ContactViewModel
        End Get
        Set(value As ContactViewModel)
            ' No PropertyChanged is raised here, so bindings see a new contact only when they
            ' next re-read.
            _ContactViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Order of preference: the design placeholder, then GetAbbrv, then an abbreviation derived
    ''' from DisplayName when there is no lookup, otherwise the lookup's own abbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the fixed "AB" and calls neither GetAbbrv nor DisplayName.
                result = "AB"
            Else
                ' GetAbbrv is tried first, and any non-empty result is returned without consulting
                ' the lookup or the display name.
                Dim abbreviation As String = GetAbbrv()
                ' Only an empty or Nothing result from GetAbbrv falls through to the
                ' fallbacks.
                If abbreviation = "" Then
                    ' This tests LKViewModel, not LKPupilViewModel, so no cast is made on this
                    ' path.
                    If LKViewModel Is Nothing Then
                        ' This is derived from DisplayName, so it follows the same fallbacks
                        ' as DisplayName below.
                        abbreviation = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        ' With a lookup present, the lookup's own AbbrvDsc is returned as it
                        ' stands, even if it is empty.
                        abbreviation = LKViewModel.AbbrvDsc
                    End If
                End If
                result = abbreviation
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A non-empty GetDisplayName result wins. Otherwise, without a lookup the contact name is
    ''' used, and with a lookup the lookup's display name is used.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes precedence, and the fallbacks below run only when it returns ""
            ' or Nothing.
            Dim result As String = GetDisplayName()
            If result = "" Then
                If LKViewModel Is Nothing Then
                    ' This path needs ContactViewModel to be set. A Nothing ContactName is
                    ' turned into "" so the emptiness test below still works.
                    result = If(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
                    ' A newly added record with no contact name yet gets placeholder text
                    ' instead of a blank title.
                    If result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        result = "Adding New Record"
                    End If
                Else
                    ' With a lookup the contact is not consulted, so ContactViewModel may be
                    ' Nothing on this path.
                    result = LKViewModel.DisplayName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' IncludeContact is a plain flag held in _IncludeContact, and nothing shown here reads it.
    ''' </summary>
    Public Property IncludeContact As Boolean
        Get
            Return _IncludeContact
        End Get
        Set(value As Boolean)
            ' No PropertyChanged is raised here, so bindings do not see this change.
            _IncludeContact = value
        End Set
    End Property

    ''' <summary>
    ''' The other getters in this class call this property on every read that falls through to the
    ''' lookup, so the cast runs each time.
    ''' </summary>
    Public ReadOnly Property LKPupilViewModel As LKPupilViewModel
        Get
            ' CType gives Nothing when LKViewModel is Nothing, which lets the field getters
            ' skip the lookup fallback. It throws InvalidCastException when LKViewModel holds
            ' any other type.
            Return CType(LKViewModel, LKPupilViewModel)
        End Get
    End Property

    ''' <summary>
    ''' ParentExtractViewModel is a private pass-through to _ParentExtractViewModel with no
    ''' notification, and it holds another PupilViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As PupilViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As PupilViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

End Class
