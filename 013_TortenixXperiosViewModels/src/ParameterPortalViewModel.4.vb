' Exposes one portal-parameter record to the UI as bindable properties. Each theme colour property
' reads and writes the matching member of ItemModel. It raises a change notification when
' ChangePropertyValue reports a change, then reports the edit through PropertyModified with the
' prior value. Each field has companion Label, Visible and ToolTip properties that check
' user-level overrides first and fall back to language strings with English defaults. Form columns
' are read-only values taken from a linked lookup record, and the header media and footer HTML
' setters mark the view model as modified.
Imports System.Drawing
Imports HtmlAgilityPack
Imports System.Runtime.Loader
Imports System.Web
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ParameterPortalViewModel

    ''' <summary>
    ''' The label comes from a user-defined label when UserGetLabelDsc supplies one, otherwise from
    ''' the language table under the "Theme_Font" key.
    ''' </summary>
    Public ReadOnly Property Theme_Font_Label As String
        Get
            ' Starts as an empty string so the variable is assigned before it is handed to
            ' UserGetLabelDsc, which fills it when it returns True.
            Dim LangDsc As String = ""

            ' Only a False result from UserGetLabelDsc triggers the language lookup; a True result
            ' keeps whatever override it placed in LangDsc.
            If Not UserGetLabelDsc("Theme_Font", LangDsc) Then
                ' The second argument is the text returned when the language table has no entry
                ' for the key, so it is what users see by default.
                LangDsc = XperiosLanguage.GetLanguageString("Theme_Font", "Theme  Font")
            End If

            Return LangDsc
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility decides first: Hide and Show are used as given, and Notspecified
    ''' falls through to the default rule.
    ''' </summary>
    Public ReadOnly Property Theme_Font_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_Font")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In SearchView an empty field is hidden and a filled one shown; in every other
                ' view mode the field is shown. VB's = "" comparison also treats Nothing as empty,
                ' so a record with no font value in SearchView gives False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_Font = "", False, True), True)
            End Select
            ' Reached for any enum value other than the three handled, which hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip takes precedence; an empty result, or Nothing (which VB compares
    ''' equal to ""), falls back to the "Theme_Font_ToolTip" language key.
    ''' </summary>
    Public ReadOnly Property Theme_Font_ToolTip As String
        Get
            Dim TDef As String = UserDefinedToolTip("Theme_Font")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_Font_ToolTip", "Enter Theme  Font")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' The attribute binds the editor to column Theme_PrimaryAccentColour of tblParameterPortal
    ''' with a maximum length of 9 characters.
    ''' </summary>
    <VSEditor("tblParameterPortal", "Theme_PrimaryAccentColour", MaxLength:=9)>
    Public Property Theme_PrimaryAccentColour As String
        Get
            ' In design mode a fixed placeholder is returned, so designers show text without
            ' needing a loaded ItemModel.
            If Bootstrapper.IsDesignMode Then Return "(Theme_PrimaryAccentColour Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Theme_PrimaryAccentColour
            End If
            ' With no ItemModel loaded the getter returns Nothing, which the Visible property
            ' treats as empty.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so a binding cannot clear the colour to Nothing, while
            ' an empty string still passes; all writes are dropped while no ItemModel is attached.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' ItemModel may already hold the new one and PropertyModified needs the prior
                ' value.
                Dim CurVal As String = ItemModel.Theme_PrimaryAccentColour
                ' ChangePropertyValue decides whether the stored value changed, and the
                ' notification is raised only when it returns True.
                If Me.ChangePropertyValue(ItemModel.Theme_PrimaryAccentColour, value, "Theme_PrimaryAccentColour") Then
                    RaisePropertyChanged("Theme_PrimaryAccentColour")
                End If
                ' PropertyModified is called whether or not the value changed, with the property
                ' name, the captured previous value and True.
                PropertyModified("Theme_PrimaryAccentColour", CurVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Theme_PrimaryAccentColour_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("Theme_PrimaryAccentColour", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("Theme_PrimaryAccentColour", "Theme  Primary Accent Colour")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property Theme_PrimaryAccentColour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_PrimaryAccentColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Design mode returns a non-empty placeholder from the getter, so in SearchView
                ' the field is shown there even without data.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_PrimaryAccentColour = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Theme_PrimaryAccentColour_ToolTip As String
        Get
            ' Example: with no user tooltip and no language entry for the key, the tooltip reads
            ' "Enter Theme  Primary Accent Colour".
            Dim TDef As String = UserDefinedToolTip("Theme_PrimaryAccentColour")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_PrimaryAccentColour_ToolTip", "Enter Theme  Primary Accent Colour")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' Follows the same get/set pattern as Theme_PrimaryAccentColour, stored in
    ''' ItemModel.Theme_PrimaryColour and limited to 9 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblParameterPortal", "Theme_PrimaryColour", MaxLength:=9)>
    Public Property Theme_PrimaryColour As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme_PrimaryColour Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Theme_PrimaryColour
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Example: setting "" with an ItemModel present goes on to ChangePropertyValue;
            ' setting Nothing leaves the stored value untouched and reports nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurVal As String = ItemModel.Theme_PrimaryColour
                If Me.ChangePropertyValue(ItemModel.Theme_PrimaryColour, value, "Theme_PrimaryColour") Then
                    RaisePropertyChanged("Theme_PrimaryColour")
                End If
                ' Even when the incoming value equals the stored one, the edit is still reported
                ' here with CurVal as the previous value.
                PropertyModified("Theme_PrimaryColour", CurVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Theme_PrimaryColour_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("Theme_PrimaryColour", LangDsc) Then
                ' Example: with no user label and no language entry, the label reads "Theme
                ' Primary Colour", double space included.
                LangDsc = XperiosLanguage.GetLanguageString("Theme_PrimaryColour", "Theme  Primary Colour")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property Theme_PrimaryColour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_PrimaryColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Example: in SearchView with ItemModel.Theme_PrimaryColour = Nothing, the getter
                ' returns Nothing, Nothing = "" is True, so the field is hidden; outside
                ' SearchView it is shown regardless.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_PrimaryColour = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Theme_PrimaryColour_ToolTip As String
        Get
            Dim TDef As String = UserDefinedToolTip("Theme_PrimaryColour")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_PrimaryColour_ToolTip", "Enter Theme  Primary Colour")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' Reverse-colour variant backed by ItemModel.Theme_PrimaryReverseColour, with the same
    ''' null-skip and modification reporting as the other colour setters.
    ''' </summary>
    <VSEditor("tblParameterPortal", "Theme_PrimaryReverseColour", MaxLength:=9)>
    Public Property Theme_PrimaryReverseColour As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme_PrimaryReverseColour Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Theme_PrimaryReverseColour
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurVal As String = ItemModel.Theme_PrimaryReverseColour
                If Me.ChangePropertyValue(ItemModel.Theme_PrimaryReverseColour, value, "Theme_PrimaryReverseColour") Then
                    RaisePropertyChanged("Theme_PrimaryReverseColour")
                End If
                PropertyModified("Theme_PrimaryReverseColour", CurVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Theme_PrimaryReverseColour_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("Theme_PrimaryReverseColour", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("Theme_PrimaryReverseColour", "Theme  Primary Reverse Colour")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property Theme_PrimaryReverseColour_Visible As Boolean
        Get
            ' The Notspecified rule reads the Theme_PrimaryReverseColour getter, so its
            ' design-mode placeholder and its Nothing-without-model result both feed into this
            ' decision.
            Select Case UserCodeCheckVisibility("Theme_PrimaryReverseColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_PrimaryReverseColour = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Theme_PrimaryReverseColour_ToolTip As String
        Get
            Dim TDef As String = UserDefinedToolTip("Theme_PrimaryReverseColour")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_PrimaryReverseColour_ToolTip", "Enter Theme  Primary Reverse Colour")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' Backed by ItemModel.Theme_SecondaryColour; returns Nothing when no ItemModel is attached.
    ''' </summary>
    <VSEditor("tblParameterPortal", "Theme_SecondaryColour", MaxLength:=9)>
    Public Property Theme_SecondaryColour As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme_SecondaryColour Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Theme_SecondaryColour
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurVal As String = ItemModel.Theme_SecondaryColour
                If Me.ChangePropertyValue(ItemModel.Theme_SecondaryColour, value, "Theme_SecondaryColour") Then
                    RaisePropertyChanged("Theme_SecondaryColour")
                End If
                PropertyModified("Theme_SecondaryColour", CurVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Theme_SecondaryColour_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("Theme_SecondaryColour", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("Theme_SecondaryColour", "Theme  Secondary Colour")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property Theme_SecondaryColour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_SecondaryColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_SecondaryColour = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Theme_SecondaryColour_ToolTip As String
        Get
            Dim TDef As String = UserDefinedToolTip("Theme_SecondaryColour")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_SecondaryColour_ToolTip", "Enter Theme  Secondary Colour")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' Backed by ItemModel.Theme_TextColour; the name string passed to RaisePropertyChanged must
    ''' match the property name so bindings refresh.
    ''' </summary>
    <VSEditor("tblParameterPortal", "Theme_TextColour", MaxLength:=9)>
    Public Property Theme_TextColour As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme_TextColour Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Theme_TextColour
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurVal As String = ItemModel.Theme_TextColour
                If Me.ChangePropertyValue(ItemModel.Theme_TextColour, value, "Theme_TextColour") Then
                    RaisePropertyChanged("Theme_TextColour")
                End If
                PropertyModified("Theme_TextColour", CurVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Theme_TextColour_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("Theme_TextColour", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("Theme_TextColour", "Theme  Text Colour")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property Theme_TextColour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_TextColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_TextColour = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Theme_TextColour_ToolTip As String
        Get
            Dim TDef As String = UserDefinedToolTip("Theme_TextColour")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_TextColour_ToolTip", "Enter Theme  Text Colour")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' Backed by ItemModel.Theme_TextReverseColour; design mode returns a placeholder instead of
    ''' reading the model.
    ''' </summary>
    <VSEditor("tblParameterPortal", "Theme_TextReverseColour", MaxLength:=9)>
    Public Property Theme_TextReverseColour As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme_TextReverseColour Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Theme_TextReverseColour
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurVal As String = ItemModel.Theme_TextReverseColour
                If Me.ChangePropertyValue(ItemModel.Theme_TextReverseColour, value, "Theme_TextReverseColour") Then
                    RaisePropertyChanged("Theme_TextReverseColour")
                End If
                PropertyModified("Theme_TextReverseColour", CurVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Theme_TextReverseColour_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("Theme_TextReverseColour", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("Theme_TextReverseColour", "Theme  Text Reverse Colour")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property Theme_TextReverseColour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_TextReverseColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(Theme_TextReverseColour = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Theme_TextReverseColour_ToolTip As String
        Get
            Dim TDef As String = UserDefinedToolTip("Theme_TextReverseColour")
            If TDef = "" Then
                TDef = XperiosLanguage.GetLanguageString("Theme_TextReverseColour_ToolTip", "Enter Theme  Text Reverse Colour")
            End If
            Return TDef
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the literal "ParameterPortal" when GetDisplayName yields an empty string or
    ''' Nothing, so the title is not blank.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Dsc As String = GetDisplayName()
            If Dsc = "" Then
                Return "ParameterPortal"
            End If
            Return Dsc
        End Get
    End Property


#Region "View Model Command"
    ''' <summary>
    ''' This parameterless constructor does no initialisation and does not call InitialiseViewModel.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' ComplexViewModel defaults to True when the caller omits it.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' Root, parent and the complex flag are all assigned before InitialiseViewModel, so
        ' initialisation runs with them already in place.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' The record identity is applied by assigning the Guid to ParameterPortal.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ParameterPortal = ID
    End Sub
#End Region


#Region "LK Model"
    ''' <summary>
    ''' Full list of form lookup entries held in _TortenixFormLK; it stays Nothing until something
    ''' assigns it.
    ''' </summary>
    Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            Return _TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            _TortenixFormLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing while TortenixFormLK is unset. Otherwise it returns the list as filtered by
    ''' FilterLookup under the "TortenixForm" key, so pickers bound here see the filtered entries
    ''' rather than the raw list.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            If TortenixFormLK IsNot Nothing Then
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            End If

            Return Nothing
        End Get
    End Property
#End Region

#Region "LK Detail Columns"


    ''' <summary>
    ''' Read-only description taken from the linked form record rather than ItemModel, bound to
    ''' column TortenixFormDsc of tblTortenixForm.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property DetailedMedicalForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            ' The linked record is read once into a local, so the null check and the field read
            ' use the same instance.
            Dim LKRecord = DetailedMedicalForm_TortenixFormLK
            If LKRecord IsNot Nothing Then
                Return LKRecord.TortenixFormDsc
            End If
            ' With no linked form, Nothing is returned, and the SearchView visibility rule treats
            ' it as empty.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormDsc_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("DetailedMedicalForm_TortenixFormDsc", LangDsc) Then
                ' The user override is keyed on the prefixed name
                ' DetailedMedicalForm_TortenixFormDsc, but the language fallback uses the bare key
                ' TortenixFormDsc, so the default text is shared with any other use of that key.
                LangDsc = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(DetailedMedicalForm_TortenixFormDsc = "", False, True), True)
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType As Integer
        Get
            ' Design mode yields 1, which the formatted property maps to "Audition Application".
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LKRecord = DetailedMedicalForm_TortenixFormLK
            If LKRecord IsNot Nothing Then
                Return LKRecord.TortenixFormType
            End If
            ' Returning Nothing from an Integer property gives 0, so a missing linked form reads
            ' as type 0.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied formatted value wins when UserGetFormattedValue returns True; otherwise the
    ''' numeric type is mapped to fixed English text.
    ''' </summary>
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_Formatted As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetFormattedValue("DetailedMedicalForm_TortenixFormType", LangDsc) Then
                ' Codes 1 to 8 each map to one label, while 0 (no linked form) and any other code
                ' give an empty string. Example: type 7 gives "Record Card".
                Select Case DetailedMedicalForm_TortenixFormType
                    Case 1
                        Return "Audition Application"
                    Case 2
                        Return "Event Application"
                    Case 3
                        Return "Exam Application"
                    Case 4
                        Return "Group Application"
                    Case 5
                        Return "Tuition Application"
                    Case 6
                        Return "Hire Application"
                    Case 7
                        Return "Record Card"
                    Case 8
                        Return "Note Of Interest"
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue supplied the text, since every mapped case
            ' returns from inside the Select.
            Return LangDsc
        End Get
    End Property

    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("DetailedMedicalForm_TortenixFormType", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Numeric form of the search rule: in SearchView a type of 0 hides the field, so a
                ' missing linked form is hidden there.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, If(DetailedMedicalForm_TortenixFormType = 0, False, True), True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for each form type value; unlike the field rules it ignores the view
    ''' mode, so Notspecified shows the option in every mode.
    ''' </summary>
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column copied from the linked form; design mode and a missing record both give
    ''' False.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property DetailedMedicalForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LKRecord = DetailedMedicalForm_TortenixFormLK
            If LKRecord IsNot Nothing Then
                Return LKRecord.AllowTeacherToView
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_AllowTeacherToView_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("DetailedMedicalForm_AllowTeacherToView", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Both branches of the If yield True, so Notspecified shows the field in every
                ' view mode, SearchView included.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, True, True)
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Label for the Archive column of the linked form, looked up the same way as the other lookup
    ''' columns under the language key "Archive".
    ''' </summary>
    Public ReadOnly Property DetailedMedicalForm_Archive_Label As String
        Get
            Dim LangDsc As String = ""

            If Not UserGetLabelDsc("DetailedMedicalForm_Archive", LangDsc) Then
                LangDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return LangDsc
        End Get
    End Property
    Public ReadOnly Property DetailedMedicalForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As with AllowTeacherToView, Notspecified shows the field whatever the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(Me.ViewMode = TortenixCoreEnums.PanelViewMode.SearchView, True, True)
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Header Media"


    ''' <summary>
    ''' Raw header media bytes, kept in m_HeaderMediaData rather than in ItemModel.
    ''' </summary>
    Public Property HeaderMediaData As Byte()
        Get
            Return m_HeaderMediaData
        End Get
        Set(value As Byte())
            ' An empty name is passed to ChangePropertyValue, and the notification is raised here
            ' once the change is confirmed.
            If ChangePropertyValue(m_HeaderMediaData, value, "") Then
                RaisePropertyChanged("HeaderMediaData")
                ' A confirmed change marks the whole view model modified and records in
                ' HeaderMediaHasChanged that the media was replaced.
                Modified = True
                HeaderMediaHasChanged = True
                ' HeaderLogoExists is True only for a non-null array with at least one byte;
                ' Nothing or an empty array both give False.
                HeaderLogoExists = If(value Is Nothing, False, If(value.Length = 0, False, True))
                ' Listeners of HeaderMediaExists are told to re-read it after each media change.
                RaisePropertyChanged("HeaderMediaExists")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Changing the content type raises a notification but, unlike the media bytes, does not set
    ''' Modified.
    ''' </summary>
    Public Property HeaderContentType As String
        Get
            Return m_HeaderContentType
        End Get
        Set(value As String)
            If ChangePropertyValue(m_HeaderContentType, value, "") Then RaisePropertyChanged("HeaderContentType")
        End Set
    End Property

    ''' <summary>
    ''' Private flag, False by default; the HeaderMediaData setter sets it on each confirmed change.
    ''' </summary>
    Private Property HeaderMediaHasChanged As Boolean = False

#End Region


#Region "ViewModel Handling"

    ''' <summary>
    ''' View-only text with change notification; setting it does not mark the model modified.
    ''' </summary>
    Public Property AgeOfResponsibilityText_ForView As String
        Get
            Return m_AgeOfResponsibilityText_ForView
        End Get
        Set(value As String)
            If ChangePropertyValue(m_AgeOfResponsibilityText_ForView, value, "") Then RaisePropertyChanged("AgeOfResponsibilityText_ForView")
        End Set
    End Property

    ''' <summary>
    ''' Flag with change notification only; setting it does not touch Modified.
    ''' </summary>
    Public Property HTMLSave As Boolean
        Get
            Return m_HTMLSave
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_HTMLSave, value, "") Then RaisePropertyChanged("HTMLSave")
        End Set
    End Property

    ''' <summary>
    ''' Footer HTML held outside ItemModel; a confirmed change sets both FooterHTMLModified and
    ''' Modified.
    ''' </summary>
    Public Property FooterHTML As String
        Get
            Return m_FooterHTML
        End Get
        Set(value As String)
            If ChangePropertyValue(m_FooterHTML, value, "") Then
                RaisePropertyChanged("FooterHTML")
                FooterHTMLModified = True
                Modified = True
            End If
        End Set
    End Property

#End Region


End Class
