' Exposes the columns of one parameter-portal record to a bound view. Each column appears as a
' value property with label, visibility and, for most columns, tool-tip properties derived from
' it. Every value getter reads straight from ItemModel, and returns a placeholder in design mode.
' Every setter writes through ChangePropertyValue, raises a change notification when that call
' reports a change, and then hands the prior value to PropertyModified. Labels and tool tips ask
' the user-customisation hooks first and fall back to language strings keyed by the field name.
' Visibility combines UserCodeCheckVisibility with ViewMode and, for text fields, with whether the
' field holds text.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports [Default]

Partial Public Class ParameterPortalViewModel

#Region "Standard Methods"



#End Region

#Region "Property Support Methods"


#End Region

#Region "View-Bound Properties"

#Region "GenderQuestion"
    ''' <summary>
    ''' The attribute ties the property to the GenderQuestion column of tblParameterPortal and
    ''' records a maximum length of 128.
    ''' </summary>
    <VSEditor("tblParameterPortal", "GenderQuestion", MaxLength:=128)>
    Public Property GenderQuestion As String
        Get
            ' In design mode the getter returns a fixed placeholder string and never touches
            ' ItemModel. At run time the null-conditional read yields Nothing when no ItemModel is
            ' loaded, so bindings get Nothing instead of an exception.
            Return If(Bootstrapper.IsDesignMode, "(GenderQuestion Value)", ItemModel?.GenderQuestion)
        End Get
        Set(value As String)
            ' A Nothing value is dropped with no notification and no PropertyModified call, so
            ' this setter can clear the field only with an empty string. When no ItemModel is
            ' loaded, every assignment is ignored the same way.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue runs. PropertyModified
                ' therefore receives what the field held before this assignment: typing "Sex?"
                ' over "Gender?" passes "Gender?".
                Dim oldValue = ItemModel.GenderQuestion

                ' PropertyChanged is raised only when ChangePropertyValue returns True, so bound
                ' controls are not refreshed for an assignment it reports as no change.
                If ChangePropertyValue(ItemModel.GenderQuestion, value, NameOf(GenderQuestion)) Then
                    RaisePropertyChanged(NameOf(GenderQuestion))
                End If

                ' PropertyModified runs whether or not ChangePropertyValue reported a change, so
                ' it sees every non-Nothing assignment, including one that writes back the same
                ' text.
                PropertyModified(NameOf(GenderQuestion), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the caption shown beside the GenderQuestion field.
    ''' </summary>
    Public ReadOnly Property GenderQuestion_Label As String
        Get
            ' _result starts empty, so a False return from the hook never leaves it Nothing before
            ' the fallback replaces it.
            Dim _result As String = ""
            ' UserGetLabelDsc gets the first say. When it returns True, _result is returned as it
            ' stands after the call. Otherwise the language lookup on key "GenderQuestion"
            ' supplies the caption, with "Gender Question" as its default text.
            If Not UserGetLabelDsc("GenderQuestion", _result) Then
                _result = XperiosLanguage.GetLanguageString("GenderQuestion", "Gender Question")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the view shows the GenderQuestion field.
    ''' </summary>
    Public ReadOnly Property GenderQuestion_Visible As Boolean
        Get

            ' User code decides first, and the built-in rule below applies only when it answers
            ' Notspecified.
            Dim _vis = UserCodeCheckVisibility("GenderQuestion")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 the field shows only when it holds text. VB compares Nothing
                    ' equal to "", so a record with no question, or no ItemModel at all, hides it
                    ' too. Any other ViewMode shows it regardless. For example, ViewMode 0 with ""
                    ' gives False, ViewMode 0 with "Gender?" gives True, and ViewMode 1 with ""
                    ' gives True.
                    Return If(ViewMode = 0, If(Me.GenderQuestion = "", False, True), True)
                ' Any value other than the three named ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Supplies the hover text for the GenderQuestion editor.
    ''' </summary>
    Public ReadOnly Property GenderQuestion_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("GenderQuestion")

            ' An empty or Nothing result from UserDefinedToolTip (both compare equal to "" in VB)
            ' falls through to the language string keyed "GenderQuestion_ToolTip", defaulting to
            ' "Enter Gender Question".
            If _result = "" Then _result = XperiosLanguage.GetLanguageString("GenderQuestion_ToolTip", "Enter Gender Question")
            Return _result
        End Get
    End Property


#End Region

#Region "HeaderBandText"
    ''' <summary>
    ''' Maps to the HeaderBandText column of tblParameterPortal, again with a 128-character limit
    ''' recorded on the attribute.
    ''' </summary>
    <VSEditor("tblParameterPortal", "HeaderBandText", MaxLength:=128)>
    Public Property HeaderBandText As String
        Get
            ' A Nothing read here, from a missing ItemModel, counts as empty in
            ' HeaderBandText_Visible.
            Return If(Bootstrapper.IsDesignMode, "(HeaderBandText Value)", ItemModel?.HeaderBandText)
        End Get
        Set(value As String)
            ' Nothing and a missing ItemModel are both ignored, so the only way to blank the band
            ' text is to assign "".
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.HeaderBandText

                ' The property name passed here must match the one raised just below, so listeners
                ' and ChangePropertyValue agree on which field changed.
                If ChangePropertyValue(ItemModel.HeaderBandText, value, NameOf(HeaderBandText)) Then
                    RaisePropertyChanged(NameOf(HeaderBandText))
                End If

                ' The last argument is always True for this field, as it is for every setter in
                ' this class.
                PropertyModified(NameOf(HeaderBandText), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HeaderBandText_Label As String
        Get
            Dim _result As String = ""
            ' A customised caption from UserGetLabelDsc takes precedence over the language table
            ' entry "HeaderBandText".
            If Not UserGetLabelDsc("HeaderBandText", _result) Then
                _result = XperiosLanguage.GetLanguageString("HeaderBandText", "Header Band Text")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property HeaderBandText_Visible As Boolean
        Get

            ' Returns Hide, Show or Notspecified for the built-in rules below; anything else falls
            ' to Case Else.
            Dim _vis = UserCodeCheckVisibility("HeaderBandText")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In design mode the placeholder text is non-empty, so the field counts as
                    ' filled and shows even in ViewMode 0.
                    Return If(ViewMode = 0, If(Me.HeaderBandText = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property HeaderBandText_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("HeaderBandText")

            ' Falls back to the "HeaderBandText_ToolTip" language key only when no user-defined
            ' tip exists.
            If _result = "" Then _result = XperiosLanguage.GetLanguageString("HeaderBandText_ToolTip", "Enter Header Band Text")
            Return _result
        End Get
    End Property


#End Region

#Region "HeaderLogoExists"
    ''' <summary>
    ''' A Boolean column, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblParameterPortal", "HeaderLogoExists")>
    Public Property HeaderLogoExists As Boolean
        Get
            ' If(..., False) turns the Nothing produced by a missing ItemModel into False, so the
            ' property never yields a null Boolean. Design mode also shows False.
            Return If(Bootstrapper.IsDesignMode, False, If(ItemModel?.HeaderLogoExists, False))
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only the ItemModel check guards the write, and False
            ' is stored like any other value.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.HeaderLogoExists

                ' Assigning the same Boolean twice still reaches PropertyModified below, but
                ' notification depends on ChangePropertyValue's verdict.
                If ChangePropertyValue(ItemModel.HeaderLogoExists, value, NameOf(HeaderLogoExists)) Then
                    RaisePropertyChanged(NameOf(HeaderLogoExists))
                End If

                PropertyModified(NameOf(HeaderLogoExists), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HeaderLogoExists_Label As String
        Get
            Dim _result As String = ""
            ' The language key matches the property name, "HeaderLogoExists", so a single
            ' translation entry covers the caption.
            If Not UserGetLabelDsc("HeaderLogoExists", _result) Then
                _result = XperiosLanguage.GetLanguageString("HeaderLogoExists", "Header Logo Exists")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property HeaderLogoExists_Visible As Boolean
        Get

            ' User code can still hide this field even though the default rule always shows it.
            Dim _vis = UserCodeCheckVisibility("HeaderLogoExists")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no user-code decision the flag shows in
                    ' every view mode. There is no emptiness test, because a Boolean has no empty
                    ' state.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property HeaderLogoExists_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("HeaderLogoExists")

            ' The default tool tip reads "Enter Header Logo Exists", even though the field is a
            ' yes/no flag.
            If _result = "" Then _result = XperiosLanguage.GetLanguageString("HeaderLogoExists_ToolTip", "Enter Header Logo Exists")
            Return _result
        End Get
    End Property


#End Region

#Region "HireRequiredQuestion"
    ''' <summary>
    ''' Maps to HireRequiredQuestion with a 4000-character limit, far larger than the 128 used for
    ''' the two short text fields above.
    ''' </summary>
    <VSEditor("tblParameterPortal", "HireRequiredQuestion", MaxLength:=4000)>
    Public Property HireRequiredQuestion As String
        Get
            ' Returns the model text unchanged; no trimming or length check happens on the way
            ' out.
            Return If(Bootstrapper.IsDesignMode, "(HireRequiredQuestion Value)", ItemModel?.HireRequiredQuestion)
        End Get
        Set(value As String)
            ' An empty string passes the guard and is stored, which then hides the field in
            ' ViewMode 0.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.HireRequiredQuestion

                ' Whether an identical value counts as a change is decided inside
                ' ChangePropertyValue, not here.
                If ChangePropertyValue(ItemModel.HireRequiredQuestion, value, NameOf(HireRequiredQuestion)) Then
                    RaisePropertyChanged(NameOf(HireRequiredQuestion))
                End If

                ' The oldValue captured above is handed over even when ChangePropertyValue
                ' reported no change, in which case it equals the current value.
                PropertyModified(NameOf(HireRequiredQuestion), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireRequiredQuestion_Label As String
        Get
            Dim _result As String = ""
            ' Falls back to "Hire Required Question" when neither a user label nor a translation
            ' exists.
            If Not UserGetLabelDsc("HireRequiredQuestion", _result) Then
                _result = XperiosLanguage.GetLanguageString("HireRequiredQuestion", "Hire Required Question")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property HireRequiredQuestion_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("HireRequiredQuestion")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 with a Nothing question hides the field, because VB treats
                    ' Nothing = "" as True.
                    Return If(ViewMode = 0, If(Me.HireRequiredQuestion = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property HireRequiredQuestion_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("HireRequiredQuestion")

            ' The language key gets a "_ToolTip" suffix so it does not clash with the label key
            ' "HireRequiredQuestion".
            If _result = "" Then _result = XperiosLanguage.GetLanguageString("HireRequiredQuestion_ToolTip", "Enter Hire Required Question")
            Return _result
        End Get
    End Property


#End Region

#Region "MedicalDisclaimer"
    ''' <summary>
    ''' Maps to MedicalDisclaimer with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblParameterPortal", "MedicalDisclaimer", MaxLength:=4000)>
    Public Property MedicalDisclaimer As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(MedicalDisclaimer Value)", ItemModel?.MedicalDisclaimer)
        End Get
        Set(value As String)
            ' The guard checks value before ItemModel, but either failing check skips the whole
            ' update, including PropertyModified.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MedicalDisclaimer

                If ChangePropertyValue(ItemModel.MedicalDisclaimer, value, NameOf(MedicalDisclaimer)) Then
                    RaisePropertyChanged(NameOf(MedicalDisclaimer))
                End If

                ' Called after the change notification, so PropertyModified runs once bound
                ' controls have already been told about the new value.
                PropertyModified(NameOf(MedicalDisclaimer), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalDisclaimer_Label As String
        Get
            Dim _result As String = ""
            ' The user hook is passed the literal name "MedicalDisclaimer", which must match the
            ' name the hook expects for this field.
            If Not UserGetLabelDsc("MedicalDisclaimer", _result) Then
                _result = XperiosLanguage.GetLanguageString("MedicalDisclaimer", "Medical Disclaimer")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property MedicalDisclaimer_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("MedicalDisclaimer")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Once text is entered, ViewMode 0 starts showing the field. The setter's
                    ' PropertyChanged covers only MedicalDisclaimer itself, not this derived
                    ' property.
                    Return If(ViewMode = 0, If(Me.MedicalDisclaimer = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property MedicalDisclaimer_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("MedicalDisclaimer")

            ' The default tip "Enter Medical Disclaimer" comes from the language table only when
            ' the user hook returns nothing.
            If _result = "" Then _result = XperiosLanguage.GetLanguageString("MedicalDisclaimer_ToolTip", "Enter Medical Disclaimer")
            Return _result
        End Get
    End Property


#End Region

#Region "MedicalDisclaimerURL"
    ''' <summary>
    ''' Maps to MedicalDisclaimerURL with a 140-character limit, the only limit of that size in this
    ''' class.
    ''' </summary>
    <VSEditor("tblParameterPortal", "MedicalDisclaimerURL", MaxLength:=140)>
    Public Property MedicalDisclaimerURL As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(MedicalDisclaimerURL Value)", ItemModel?.MedicalDisclaimerURL)
        End Get
        Set(value As String)
            ' The text is stored as given; this setter does not examine its form.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MedicalDisclaimerURL

                If ChangePropertyValue(ItemModel.MedicalDisclaimerURL, value, NameOf(MedicalDisclaimerURL)) Then
                    RaisePropertyChanged(NameOf(MedicalDisclaimerURL))
                End If

                PropertyModified(NameOf(MedicalDisclaimerURL), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MedicalDisclaimerURL_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("MedicalDisclaimerURL", _result) Then
                _result = XperiosLanguage.GetLanguageString("MedicalDisclaimerURL", "Medical Disclaimer URL")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property MedicalDisclaimerURL_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("MedicalDisclaimerURL")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty URL hides the field in ViewMode 0 and shows it in every other view
                    ' mode.
                    Return If(ViewMode = 0, If(Me.MedicalDisclaimerURL = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property MedicalDisclaimerURL_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("MedicalDisclaimerURL")

            ' Uses the "MedicalDisclaimerURL_ToolTip" key, with "Enter Medical Disclaimer URL" as
            ' the default text.
            If _result = "" Then _result = XperiosLanguage.GetLanguageString("MedicalDisclaimerURL_ToolTip", "Enter Medical Disclaimer URL")
            Return _result
        End Get
    End Property


#End Region

#Region "NoteOfInterestText"
    ''' <summary>
    ''' Maps to NoteOfInterestText with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblParameterPortal", "NoteOfInterestText", MaxLength:=4000)>
    Public Property NoteOfInterestText As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(NoteOfInterestText Value)", ItemModel?.NoteOfInterestText)
        End Get
        Set(value As String)
            ' Nothing cannot reach the model through this setter, though the model can still hold
            ' Nothing if it was loaded that way.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.NoteOfInterestText

                If ChangePropertyValue(ItemModel.NoteOfInterestText, value, NameOf(NoteOfInterestText)) Then
                    RaisePropertyChanged(NameOf(NoteOfInterestText))
                End If

                PropertyModified(NameOf(NoteOfInterestText), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoteOfInterestText_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("NoteOfInterestText", _result) Then
                _result = XperiosLanguage.GetLanguageString("NoteOfInterestText", "Note Of Interest Text")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestText_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("NoteOfInterestText")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same emptiness rule as the other text fields applies, so ViewMode 0
                    ' hides an empty note.
                    Return If(ViewMode = 0, If(Me.NoteOfInterestText = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestText_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("NoteOfInterestText")

            If _result = "" Then _result = XperiosLanguage.GetLanguageString("NoteOfInterestText_ToolTip", "Enter Note Of Interest Text")
            Return _result
        End Get
    End Property


#End Region

#Region "OptionPageBanner"
    ''' <summary>
    ''' Maps to OptionPageBanner with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblParameterPortal", "OptionPageBanner", MaxLength:=4000)>
    Public Property OptionPageBanner As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(OptionPageBanner Value)", ItemModel?.OptionPageBanner)
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.OptionPageBanner

                ' The field is passed to ChangePropertyValue together with its property name,
                ' which identifies the field for that call.
                If ChangePropertyValue(ItemModel.OptionPageBanner, value, NameOf(OptionPageBanner)) Then
                    RaisePropertyChanged(NameOf(OptionPageBanner))
                End If

                PropertyModified(NameOf(OptionPageBanner), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OptionPageBanner_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("OptionPageBanner", _result) Then
                _result = XperiosLanguage.GetLanguageString("OptionPageBanner", "Option Page Banner")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property OptionPageBanner_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("OptionPageBanner")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 the banner field is shown only once it has text.
                    Return If(ViewMode = 0, If(Me.OptionPageBanner = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property OptionPageBanner_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("OptionPageBanner")

            If _result = "" Then _result = XperiosLanguage.GetLanguageString("OptionPageBanner_ToolTip", "Enter Option Page Banner")
            Return _result
        End Get
    End Property


#End Region

#Region "OptionPageConnectionHtml"
    ''' <summary>
    ''' Maps to OptionPageConnectionHtml with a 4000-character limit. The value is held as plain
    ''' text in this class.
    ''' </summary>
    <VSEditor("tblParameterPortal", "OptionPageConnectionHtml", MaxLength:=4000)>
    Public Property OptionPageConnectionHtml As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(OptionPageConnectionHtml Value)", ItemModel?.OptionPageConnectionHtml)
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.OptionPageConnectionHtml

                If ChangePropertyValue(ItemModel.OptionPageConnectionHtml, value, NameOf(OptionPageConnectionHtml)) Then
                    RaisePropertyChanged(NameOf(OptionPageConnectionHtml))
                End If

                ' PropertyModified receives the prior HTML text as oldValue.
                PropertyModified(NameOf(OptionPageConnectionHtml), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OptionPageConnectionHtml_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("OptionPageConnectionHtml", _result) Then
                _result = XperiosLanguage.GetLanguageString("OptionPageConnectionHtml", "Option Page Connection Html")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property OptionPageConnectionHtml_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("OptionPageConnectionHtml")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty HTML fragment hides this field in ViewMode 0.
                    Return If(ViewMode = 0, If(Me.OptionPageConnectionHtml = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property OptionPageConnectionHtml_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("OptionPageConnectionHtml")

            If _result = "" Then _result = XperiosLanguage.GetLanguageString("OptionPageConnectionHtml_ToolTip", "Enter Option Page Connection Html")
            Return _result
        End Get
    End Property


#End Region

#Region "OptionPageHeader"
    ''' <summary>
    ''' Maps to OptionPageHeader with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblParameterPortal", "OptionPageHeader", MaxLength:=4000)>
    Public Property OptionPageHeader As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(OptionPageHeader Value)", ItemModel?.OptionPageHeader)
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.OptionPageHeader

                If ChangePropertyValue(ItemModel.OptionPageHeader, value, NameOf(OptionPageHeader)) Then
                    RaisePropertyChanged(NameOf(OptionPageHeader))
                End If

                PropertyModified(NameOf(OptionPageHeader), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OptionPageHeader_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("OptionPageHeader", _result) Then
                _result = XperiosLanguage.GetLanguageString("OptionPageHeader", "Option Page Header")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property OptionPageHeader_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("OptionPageHeader")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode 0 emptiness test reads through the public getter, so in design
                    ' mode it sees the placeholder text.
                    Return If(ViewMode = 0, If(Me.OptionPageHeader = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property OptionPageHeader_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("OptionPageHeader")

            If _result = "" Then _result = XperiosLanguage.GetLanguageString("OptionPageHeader_ToolTip", "Enter Option Page Header")
            Return _result
        End Get
    End Property


#End Region

#Region "OptionPageIndividualHtml"
    ''' <summary>
    ''' Maps to OptionPageIndividualHtml with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblParameterPortal", "OptionPageIndividualHtml", MaxLength:=4000)>
    Public Property OptionPageIndividualHtml As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(OptionPageIndividualHtml Value)", ItemModel?.OptionPageIndividualHtml)
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.OptionPageIndividualHtml

                If ChangePropertyValue(ItemModel.OptionPageIndividualHtml, value, NameOf(OptionPageIndividualHtml)) Then
                    RaisePropertyChanged(NameOf(OptionPageIndividualHtml))
                End If

                PropertyModified(NameOf(OptionPageIndividualHtml), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OptionPageIndividualHtml_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("OptionPageIndividualHtml", _result) Then
                _result = XperiosLanguage.GetLanguageString("OptionPageIndividualHtml", "Option Page Individual Html")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property OptionPageIndividualHtml_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("OptionPageIndividualHtml")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown outside ViewMode 0 regardless of content.
                    Return If(ViewMode = 0, If(Me.OptionPageIndividualHtml = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property OptionPageIndividualHtml_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("OptionPageIndividualHtml")

            If _result = "" Then _result = XperiosLanguage.GetLanguageString("OptionPageIndividualHtml_ToolTip", "Enter Option Page Individual Html")
            Return _result
        End Get
    End Property


#End Region

#Region "OptionPageOrganisationHtml"
    ''' <summary>
    ''' Maps to OptionPageOrganisationHtml with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblParameterPortal", "OptionPageOrganisationHtml", MaxLength:=4000)>
    Public Property OptionPageOrganisationHtml As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(OptionPageOrganisationHtml Value)", ItemModel?.OptionPageOrganisationHtml)
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.OptionPageOrganisationHtml

                If ChangePropertyValue(ItemModel.OptionPageOrganisationHtml, value, NameOf(OptionPageOrganisationHtml)) Then
                    RaisePropertyChanged(NameOf(OptionPageOrganisationHtml))
                End If

                PropertyModified(NameOf(OptionPageOrganisationHtml), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OptionPageOrganisationHtml_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("OptionPageOrganisationHtml", _result) Then
                _result = XperiosLanguage.GetLanguageString("OptionPageOrganisationHtml", "Option Page Organisation Html")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property OptionPageOrganisationHtml_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("OptionPageOrganisationHtml")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in ViewMode 0 only when it holds text.
                    Return If(ViewMode = 0, If(Me.OptionPageOrganisationHtml = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property OptionPageOrganisationHtml_ToolTip As String
        Get
            Dim _result As String = UserDefinedToolTip("OptionPageOrganisationHtml")

            If _result = "" Then _result = XperiosLanguage.GetLanguageString("OptionPageOrganisationHtml_ToolTip", "Enter Option Page Organisation Html")
            Return _result
        End Get
    End Property


#End Region

#Region "ParameterPortal"
    ''' <summary>
    ''' A Guid column, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblParameterPortal", "ParameterPortal")>
    Public Property ParameterPortal As Guid
        Get
            ' At run time a missing ItemModel yields Guid.Empty through If(..., Guid.Empty).
            ' Design mode returns a Guid parsed from a fixed string.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel?.ParameterPortal, Guid.Empty))
        End Get
        Set(value As Guid)
            ' Guid is a value type, so only the ItemModel check guards the write; unlike the text
            ' setters, there is no value test.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ParameterPortal

                If ChangePropertyValue(ItemModel.ParameterPortal, value, NameOf(ParameterPortal)) Then
                    RaisePropertyChanged(NameOf(ParameterPortal))
                End If

                ' Records the previous identifier, so code reacting to PropertyModified can see
                ' which Guid was replaced.
                PropertyModified(NameOf(ParameterPortal), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ParameterPortal_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("ParameterPortal", _result) Then
                ' Caption falls back to "Parameter Portal" when no user label or translation is
                ' found.
                _result = XperiosLanguage.GetLanguageString("ParameterPortal", "Parameter Portal")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property ParameterPortal_Visible As Boolean
        Get

            Dim _vis = UserCodeCheckVisibility("ParameterPortal")

            Select Case _vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no user-code decision the identifier
                    ' shows in every view mode. This region defines no tool-tip property.
                    If ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#End Region

#Region "Property Support Methods"

#End Region


End Class
