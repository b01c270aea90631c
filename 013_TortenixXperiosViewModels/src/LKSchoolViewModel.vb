' Presents one school lookup record to a view. Each field of the wrapped school model gets a value
' property, a label property and a visibility property, and a few fields also get a formatted or
' derived form. Value getters read from the model on every call. In design mode, or before a model
' is loaded, they return placeholder text, zero or a fixed Guid so a designer has something to
' show. Labels and visibility first ask the base class's per-user rules, then fall back to a
' language lookup or to whether the value is empty. The two async loaders at the end fetch the
' model through the school proxy and assign it through LKSchoolModel, which raises the change
' notice.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no state of its own. The school model lives in the base class's LKBaseModel slot, so this
''' class and base-class code work on the same object, and every getter here reads through it live.
''' </summary>
Public Class LKSchoolViewModel
    Inherits LKBaseViewModel
    Implements ILKSchoolViewModel

    ''' <summary>
    ''' Creates the view model with no model attached, so every value getter returns its placeholder
    ''' until LKSchoolModel is set directly or through EnsureItemLoadedAsync or GetItemAsync.
    ''' </summary>
    Public Sub New()
    End Sub

    '------------------
    'ViewModels
    '------------------
    '-----------------------------------------------------
    'LKSchoolModel
    '-----------------------------------------------------
    Public Property LKSchoolModel As LKSchoolModel Implements ILKSchoolViewModel.LKSchoolModel
        Get
            ' Returns the object held in the base slot as the school model. Any other code that
            ' sets LKBaseModel changes what this property and every field getter below see.
            Return Me.LKBaseModel
        End Get
        Set(value As LKSchoolModel)
            ' Storing into the base slot, not a private field, keeps base-class members such as
            ' GetDisplayName looking at the same record as these getters.
            Me.LKBaseModel = value
            ' Only the LKSchoolModel name is raised. The field, label and visibility properties
            ' keep no copies and recompute from the model each time they are read.
            RaisePropertyChanged("LKSchoolModel")
        End Set
    End Property
    ''' <summary>
    ''' Overrides the base identity. It gives the model's ID once a model is loaded, and a fixed
    ''' parsed Guid in design mode or when no model is set, so callers never get a null reference
    ''' from this getter.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' The design-mode test comes first and is joined with OrElse, so the model is never
            ' dereferenced while it is Nothing.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKSchoolModel.ID
        End Get
    End Property

    '-----------------------------------------------------
    'Property SchoolID
    '-----------------------------------------------------
    Public ReadOnly Property SchoolID_Label As String
        Get
            ' Starts empty so the label has a defined value if neither source fills it.
            Dim strLabel As String = ""
            ' A per-user label rule is tried first. When it returns True, the string it was handed
            ' is returned as is. The key is a string literal here, not NameOf, so it must match
            ' the rule store's key exactly.
            If Me.UserGetLabelDsc("SchoolID", strLabel) = False Then
                ' Without a user rule, the language lookup is keyed by the same name, and the
                ' English text is passed as its second argument.
                strLabel = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike most fields, School ID stays visible when no rule is set. There is no emptiness test,
    ''' because this class has no value property for it.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            ' The per-user rule decides first. Hide and Show win outright, whatever the value is.
            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no rule set, the field is shown unconditionally.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any other result of the visibility check hides the field. This is the same
                ' default every visibility property here uses.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property ContactName
    '-----------------------------------------------------
    Public ReadOnly Property ContactName As String Implements ILKSchoolViewModel.ContactName
        Get
            ' Design mode and the no-model case both return a bracketed placeholder naming the
            ' field. That text is not empty, so ContactName_Visible and DisplayName treat it as a
            ' real value.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(ContactName Value)"
            End If
            ' Returns the model's string unchanged. It may be Nothing, which the emptiness tests
            ' below treat the same as an empty string.
            Return LKSchoolModel.ContactName
        End Get
    End Property
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim strLabel As String = ""
            ' NameOf ties the rule key and the language key to the property name, so renaming the
            ' property renames both keys.
            If Me.UserGetLabelDsc(NameOf(ContactName), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(ContactName), "Contact Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            ' Same three-way decision as the other text fields: the user rule first, then the
            ' value's presence.
            Select Case Me.UserCodeCheckVisibility(NameOf(ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no rule set, the field is hidden when it has no text. In Visual Basic, = ""
                ' is also True for a Nothing string, so a null contact name hides the field too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In design mode this compares the placeholder text, so the field is shown
                    ' there.
                    If Me.ContactName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property DFENumber
    '-----------------------------------------------------
    Public ReadOnly Property DFENumber As String Implements ILKSchoolViewModel.DFENumber
        Get
            ' Returns a placeholder in design mode or without a model, so DFENumber_Visible shows
            ' the field in those cases.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(DFENumber Value)"
            End If
            Return LKSchoolModel.DFENumber
        End Get
    End Property
    Public ReadOnly Property DFENumber_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback English text is the bare field name, so an untranslated label reads
            ' exactly as the key does.
            If Me.UserGetLabelDsc(NameOf(DFENumber), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(DFENumber), "DFENumber")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DFENumber_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DFENumber))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden when there is no number and no rule forces it on. As with ContactName, a
                ' Nothing value counts as empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.DFENumber = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property BillingMethod
    '-----------------------------------------------------
    Public ReadOnly Property BillingMethod As String Implements ILKSchoolViewModel.BillingMethod
        Get
            ' Design mode yields the code "E", so BillingMethod_Formatted shows "Invoiced" and
            ' BillingMethodDsc shows its external-system text in the designer.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "E"
            End If
            ' Passes the model's raw code through unchanged. Mapping codes to display text happens
            ' only in BillingMethod_Formatted and BillingMethodDsc.
            Return LKSchoolModel.BillingMethod
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored code into display text. A per-user formatter is tried first; otherwise "E"
    ''' becomes "Invoiced", "I" becomes "Internal", and anything else, including Nothing, becomes an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Formatted As String
        Get
            Dim strformatted As String = ""
            ' When the user formatter returns True, its output is returned as is and the built-in
            ' mapping below is skipped.
            If Me.UserGetFormattedValue(NameOf(BillingMethod), strformatted) = False Then
                ' A Nothing code returns empty text before the Select runs.
                If Me.BillingMethod Is Nothing Then
                    Return ""
                End If
                ' The comparison is exact and case-sensitive under the default Option Compare
                ' Binary, so "e" falls through and gives empty text.
                Select Case Me.BillingMethod
                    Case "E"
                        Return "Invoiced"
                    Case "I"
                        Return "Internal"
                End Select
                ' Reached for any code other than "E" or "I", such as "X" or an empty string.
                Return ""
            End If
            Return strformatted
        End Get
    End Property
    Public ReadOnly Property BillingMethod_Label As String
        Get
            Dim strLabel As String = ""
            ' Label lookup follows the same user-rule-then-language order as every field label
            ' here.
            If Me.UserGetLabelDsc(NameOf(BillingMethod), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(BillingMethod), "Billing Method")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property BillingMethod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(BillingMethod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no rule set, the field is hidden when no code is stored. A design-mode "E"
                ' keeps it visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing code also counts as empty here, because of how Visual Basic
                    ' compares strings with "".
                    If Me.BillingMethod = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Class BillingMethod_Invoiced
    '-----------------------------------------------------
    Public ReadOnly Property BillingMethod_Invoiced_Visible As Boolean
        Get
            ' Gives the "E" choice its own visibility key, separate from the field's key, so a
            ' rule can hide this one option while leaving the field shown. With no rule set, the
            ' option is shown.
            Select Case Me.UserCodeCheckVisibility("BillingMethod_Invoiced")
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
    '-----------------------------------------------------
    'Class BillingMethod_Internal
    '-----------------------------------------------------

    Public ReadOnly Property BillingMethod_Internal_Visible As Boolean
        Get
            ' Gives the "I" choice its own key in the same way. Hiding it leaves the "E" option
            ' and the field itself unaffected.
            Select Case Me.UserCodeCheckVisibility("BillingMethod_Internal")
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

    '-----------------------------------------------------
    'Property Area
    '-----------------------------------------------------
    Public ReadOnly Property Area As Guid? Implements ILKSchoolViewModel.Area
        Get
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                ' Design mode and no model both return Guid.Empty, which has a value, so
                ' Area_Visible shows the field in those cases. Only a loaded model whose Area is
                ' empty returns Nothing. Funding, LocalAuthority, Ward, SchoolCategory and
                ' ZendevioContactID follow the same pattern.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This test is always True at this point, because the guard above already returned
            ' when the model is Nothing.
            If LKSchoolModel IsNot Nothing Then
                ' A stored Area is passed through. An empty nullable falls to the Nothing return
                ' below, so a loaded record without an area hides the field when no rule is set.
                If LKSchoolModel.Area.HasValue = True Then
                    Return LKSchoolModel.Area
                End If
            End If
            ' Returning Nothing from a Guid? property gives an empty nullable. Area_Visible reads
            ' that through HasValue.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Area), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(Area), "Area")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no rule set, visibility follows HasValue rather than a text comparison,
                ' because Area is a nullable Guid.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded model with no area reaches this branch with an empty nullable, so
                    ' the field is hidden.
                    If Me.Area.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property SchoolType
    '-----------------------------------------------------
    Public ReadOnly Property SchoolType As Guid Implements ILKSchoolViewModel.SchoolType
        Get
            ' SchoolType is a plain Guid, not nullable, so it cannot express "missing". Design
            ' mode and the no-model case return a fixed parsed Guid instead.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKSchoolModel.SchoolType
        End Get
    End Property
    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(SchoolType), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(SchoolType), "School Type")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Because the value always exists, the unspecified case below does not test it and shows the
    ''' field.
    ''' </summary>
    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(SchoolType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No emptiness check is made for this non-nullable field. Only an explicit Hide
                ' rule, or an unrecognised result, hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property Funding
    '-----------------------------------------------------
    Public ReadOnly Property Funding As Guid? Implements ILKSchoolViewModel.Funding
        Get
            ' Nullable in the same way as Area: a fixed Guid for design mode and no model, the
            ' model's value when present, otherwise an empty nullable.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Always True once the guard above has passed. Its only effect is to wrap the HasValue
            ' test.
            If LKSchoolModel IsNot Nothing Then
                If LKSchoolModel.Funding.HasValue = True Then
                    Return LKSchoolModel.Funding
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Funding_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Funding), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(Funding), "Funding")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Funding_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Funding))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded record without funding is hidden unless a Show rule overrides that.
                    If Me.Funding.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property LocalAuthority
    '-----------------------------------------------------
    Public ReadOnly Property LocalAuthority As Guid? Implements ILKSchoolViewModel.LocalAuthority
        Get
            ' Same nullable pattern as Area and Funding. The lookup key and the display key both
            ' come from NameOf.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSchoolModel IsNot Nothing Then
                If LKSchoolModel.LocalAuthority.HasValue = True Then
                    Return LKSchoolModel.LocalAuthority
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(LocalAuthority), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(LocalAuthority), "Local Authority")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(LocalAuthority))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty LocalAuthority hides the field when no rule is set. The design-mode
                    ' Guid has a value, so the field shows in the designer.
                    If Me.LocalAuthority.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property Ward
    '-----------------------------------------------------
    Public ReadOnly Property Ward As Guid? Implements ILKSchoolViewModel.Ward
        Get
            ' Same nullable pattern. Only a loaded model whose Ward has no value yields Nothing.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSchoolModel IsNot Nothing Then
                If LKSchoolModel.Ward.HasValue = True Then
                    Return LKSchoolModel.Ward
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Ward_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Ward), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(Ward), "Ward")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Ward_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Ward))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' HasValue decides visibility for an unset rule, matching the other nullable
                    ' Guid fields.
                    If Me.Ward.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property SchoolCategory
    '-----------------------------------------------------
    Public ReadOnly Property SchoolCategory As Guid? Implements ILKSchoolViewModel.SchoolCategory
        Get
            ' Same nullable pattern as the other lookup keys. SchoolCategoryDsc carries the
            ' matching description text separately.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSchoolModel IsNot Nothing Then
                If LKSchoolModel.SchoolCategory.HasValue = True Then
                    Return LKSchoolModel.SchoolCategory
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(SchoolCategory), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(SchoolCategory), "School Category")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(SchoolCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden for a loaded record without a category, unless a rule says Show.
                    If Me.SchoolCategory.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property AlternativeTermBreak
    '-----------------------------------------------------
    Public ReadOnly Property AlternativeTermBreak As Byte Implements ILKSchoolViewModel.AlternativeTermBreak
        Get
            ' Design mode and the no-model case return 0. AlternativeTermBreak_Formatted maps that
            ' to "Standard Breaks", so an unloaded record looks like the standard setting.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return 0
            End If
            ' A Byte can hold 0 to 255, but only 0, 1 and 2 have display text below.
            Return LKSchoolModel.AlternativeTermBreak
        End Get
    End Property
    ''' <summary>
    ''' Maps the byte code to text unless a per-user formatter supplies its own. For example, 1
    ''' gives "Alternative 1", and 7 gives an empty string.
    ''' </summary>
    Public ReadOnly Property AlternativeTermBreak_Formatted As String
        Get
            Dim strformatted As String = ""
            ' A user formatter that returns True replaces the built-in mapping entirely, including
            ' for codes outside 0 to 2.
            If Me.UserGetFormattedValue(NameOf(AlternativeTermBreak), strformatted) = False Then
                ' Selects on the numeric value, so each Case constant is compared after widening
                ' to the Byte's value.
                Select Case Me.AlternativeTermBreak
                    Case 0
                        Return "Standard Breaks"
                    Case 1
                        Return "Alternative 1"
                    Case 2
                        Return "Alternative 2"
                End Select
                ' Reached for any value from 3 to 255. The field then shows empty text, while
                ' AlternativeTermBreak_Visible still shows it.
                Return ""
            End If
            Return strformatted
        End Get
    End Property
    Public ReadOnly Property AlternativeTermBreak_Label As String
        Get
            Dim strLabel As String = ""
            ' The long English fallback is used only when neither a user label nor a language
            ' entry exists.
            If Me.UserGetLabelDsc(NameOf(AlternativeTermBreak), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(AlternativeTermBreak), "Alternative Term Break")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AlternativeTermBreak_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AlternativeTermBreak))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A zero byte is a valid choice (standard breaks), so there is no emptiness test
                ' and the field is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Class AlternativeTermBreak_Standard
    '-----------------------------------------------------
    Public ReadOnly Property AlternativeTermBreak_Standard_Visible As Boolean
        Get
            ' Visibility key for the value 0 option alone. Hiding it does not hide the field or
            ' the other two options.
            Select Case Me.UserCodeCheckVisibility("AlternativeTermBreak_Standard")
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
    '-----------------------------------------------------
    'Class AlternativeTermBreak_Alternative1
    '-----------------------------------------------------
    Public ReadOnly Property AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            ' Visibility key for the value 1 option, set independently of the field's own key.
            Select Case Me.UserCodeCheckVisibility("AlternativeTermBreak_Alternative1")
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
    '-----------------------------------------------------
    'Class AlternativeTermBreak_Alternative2
    '-----------------------------------------------------
    Public ReadOnly Property AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            ' Visibility key for the value 2 option. With no rule set, it is shown like the
            ' others.
            Select Case Me.UserCodeCheckVisibility("AlternativeTermBreak_Alternative2")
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
    '-----------------------------------------------------
    'Property Archive
    '-----------------------------------------------------
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Overrides the base flag. Without a model, the record reads as not archived.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return False
            End If
            ' Passes the model's flag through. Base-class code that reads Archive sees this value
            ' through the override.
            Return LKSchoolModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Archive), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' A False flag still counts as a value, so with no rule set the checkbox field is
            ' shown.
            Select Case Me.UserCodeCheckVisibility(NameOf(Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unspecified shows the field unconditionally, as for the other non-text,
                ' non-nullable fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property AddressLine1
    '-----------------------------------------------------
    Public ReadOnly Property AddressLine1 As String Implements ILKSchoolViewModel.AddressLine1
        Get
            ' Returns a bracketed placeholder without a model. Address then joins all five
            ' placeholders, one per line, in the designer.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(AddressLine1 Value)"
            End If
            Return LKSchoolModel.AddressLine1
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(AddressLine1), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(AddressLine1), "Address Line 1")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden when empty or Nothing and no rule forces it on. The same test is
                    ' repeated for each address and contact text field below.
                    If Me.AddressLine1 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property AddressLine2
    '-----------------------------------------------------
    Public ReadOnly Property AddressLine2 As String Implements ILKSchoolViewModel.AddressLine2
        Get
            ' Placeholder or the model's value. Address skips this line when it is empty, so no
            ' blank line appears.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(AddressLine2 Value)"
            End If
            Return LKSchoolModel.AddressLine2
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(AddressLine2), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(AddressLine2), "Address Line 2")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing second line hides only this field. The composed Address still
                    ' shows the remaining parts.
                    If Me.AddressLine2 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property Town
    '-----------------------------------------------------
    Public ReadOnly Property Town As String Implements ILKSchoolViewModel.Town
        Get
            ' Placeholder or the model's value, read again on each call, including each time
            ' Address rebuilds.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(Town Value)"
            End If
            Return LKSchoolModel.Town
        End Get
    End Property
    Public ReadOnly Property Town_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Town), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(Town), "Town")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the Town field when no rule is set.
                    If Me.Town = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property County
    '-----------------------------------------------------
    Public ReadOnly Property County As String Implements ILKSchoolViewModel.County
        Get
            ' Placeholder or the model's value. County is the fourth part Address may join.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(County Value)"
            End If
            Return LKSchoolModel.County
        End Get
    End Property
    Public ReadOnly Property County_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(County), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(County), "County")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the field when no rule is set.
                    If Me.County = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property PostCode
    '-----------------------------------------------------
    Public ReadOnly Property PostCode As String Implements ILKSchoolViewModel.PostCode
        Get
            ' Placeholder or the model's value. Post code is the last part joined into Address.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(PostCode Value)"
            End If
            Return LKSchoolModel.PostCode
        End Get
    End Property
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(PostCode), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(PostCode), "Post Code")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the field when no rule is set.
                    If Me.PostCode = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property Email
    '-----------------------------------------------------
    Public ReadOnly Property Email As String Implements ILKSchoolViewModel.Email
        Get
            ' Placeholder or the model's value. No format is checked here; the text is shown as
            ' stored.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(Email Value)"
            End If
            Return LKSchoolModel.Email
        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Email), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the field when no rule is set.
                    If Me.Email = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property LandLine1
    '-----------------------------------------------------
    Public ReadOnly Property LandLine1 As String Implements ILKSchoolViewModel.LandLine1
        Get
            ' Placeholder or the model's value, shown as stored.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(LandLine1 Value)"
            End If
            Return LKSchoolModel.LandLine1
        End Get
    End Property
    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(LandLine1), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(LandLine1), "Land Line 1")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the field when no rule is set.
                    If Me.LandLine1 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property WebSiteURL
    '-----------------------------------------------------
    Public ReadOnly Property WebSiteURL As String Implements ILKSchoolViewModel.WebSiteURL
        Get
            ' Placeholder or the model's value, passed through without any checking.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(WebSiteURL Value)"
            End If
            Return LKSchoolModel.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property WebSiteURL_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(WebSiteURL), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(WebSiteURL), "Web Site URL")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property WebSiteURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the field when no rule is set.
                    If Me.WebSiteURL = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-----------------------------------------------------
    'Property SchoolTypeDsc
    '-----------------------------------------------------
    Public ReadOnly Property SchoolTypeDsc As String Implements ILKSchoolViewModel.SchoolTypeDsc
        Get
            ' Description text that the model supplies alongside the SchoolType key. This class
            ' does not derive one from the other.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(SchoolTypeDsc Value)"
            End If
            Return LKSchoolModel.SchoolTypeDsc
        End Get
    End Property
    Public ReadOnly Property SchoolTypeDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(SchoolTypeDsc), strLabel) = False Then
                ' Shares its English fallback with SchoolType_Label, so both fields read "School
                ' Type" unless a rule or language entry tells them apart.
                strLabel = XperiosLanguage.GetLanguageString(NameOf(SchoolTypeDsc), "School Type")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SchoolTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(SchoolTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike SchoolType_Visible, this text form is hidden when empty, so a record
                    ' without a description hides it when no rule is set.
                    If Me.SchoolTypeDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-----------------------------------------------------
    'Property SchoolCategoryDsc
    '-----------------------------------------------------
    Public ReadOnly Property SchoolCategoryDsc As String Implements ILKSchoolViewModel.SchoolCategoryDsc
        Get
            ' Description text that the model supplies for the SchoolCategory key, with a
            ' placeholder in design mode.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(SchoolCategoryDsc Value)"
            End If
            Return LKSchoolModel.SchoolCategoryDsc
        End Get
    End Property
    Public ReadOnly Property SchoolCategoryDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(SchoolCategoryDsc), strLabel) = False Then
                ' Shares its fallback text with SchoolCategory_Label. The separate keys still
                ' allow different per-user labels.
                strLabel = XperiosLanguage.GetLanguageString(NameOf(SchoolCategoryDsc), "School Category")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(SchoolCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.SchoolCategoryDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-----------------------------------------------------
    'Property FundingDsc
    '-----------------------------------------------------
    Public ReadOnly Property FundingDsc As String Implements ILKSchoolViewModel.FundingDsc
        Get
            ' Description text that the model supplies for the Funding key, with a placeholder in
            ' design mode.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(FundingDsc Value)"
            End If
            Return LKSchoolModel.FundingDsc
        End Get
    End Property
    Public ReadOnly Property FundingDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(FundingDsc), strLabel) = False Then
                ' Same English fallback as Funding_Label, with its own lookup key.
                strLabel = XperiosLanguage.GetLanguageString(NameOf(FundingDsc), "Funding")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FundingDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(FundingDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.FundingDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-----------------------------------------------------
    'Property WardDsc
    '-----------------------------------------------------
    Public ReadOnly Property WardDsc As String Implements ILKSchoolViewModel.WardDsc
        Get
            ' Description text that the model supplies for the Ward key, with a placeholder in
            ' design mode.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(WardDsc Value)"
            End If
            Return LKSchoolModel.WardDsc
        End Get
    End Property
    Public ReadOnly Property WardDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(WardDsc), strLabel) = False Then
                ' Same English fallback as Ward_Label, with its own lookup key.
                strLabel = XperiosLanguage.GetLanguageString(NameOf(WardDsc), "Ward")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property WardDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(WardDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.WardDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-----------------------------------------------------
    'Property LocalAuthorityDsc
    '-----------------------------------------------------
    Public ReadOnly Property LocalAuthorityDsc As String Implements ILKSchoolViewModel.LocalAuthorityDsc
        Get
            ' Description text that the model supplies for the LocalAuthority key, with a
            ' placeholder in design mode.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return "(LocalAuthorityDsc Value)"
            End If
            Return LKSchoolModel.LocalAuthorityDsc
        End Get
    End Property
    Public ReadOnly Property LocalAuthorityDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(LocalAuthorityDsc), strLabel) = False Then
                ' Same English fallback as LocalAuthority_Label, with its own lookup key.
                strLabel = XperiosLanguage.GetLanguageString(NameOf(LocalAuthorityDsc), "Local Authority")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(LocalAuthorityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.LocalAuthorityDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-----------------------------------------------------
    'Property ZendevioContactID
    '-----------------------------------------------------
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKSchoolViewModel.ZendevioContactID
        Get
            ' Nullable like Area. The design-mode Guid makes HasValue True, and a loaded model
            ' without this ID gives an empty nullable.
            If Bootstrapper.IsDesignMode OrElse LKSchoolModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSchoolModel IsNot Nothing Then
                If LKSchoolModel.ZendevioContactID.HasValue = True Then
                    Return LKSchoolModel.ZendevioContactID
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ZendevioContactID), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString(NameOf(ZendevioContactID), "Zendevio Contact ID")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded record without this ID hides the field when no rule is set.
                    If Me.ZendevioContactID.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-----------------------------------------------------
    'DisplayName
    '-----------------------------------------------------
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base class's display name comes first. Only when it is empty does the contact
            ' name stand in.
            Dim strDisplayName As String = GetDisplayName()
            ' Also True when the base returns Nothing, because of how Visual Basic compares
            ' strings with "". That case then falls back as well.
            If strDisplayName = "" Then
                ' In design mode or without a model, this yields the bracketed contact-name
                ' placeholder, so the display name is never left empty by this getter.
                strDisplayName = Me.ContactName
            End If
            Return strDisplayName
        End Get
    End Property

    '-----------------------------------------------------
    'Property Address
    '-----------------------------------------------------
    Public ReadOnly Property Address As String
        Get
            Dim FullAddress As String = ""

            ' The first non-empty part starts the text with no leading separator.
            If Me.AddressLine1 <> "" Then
                FullAddress = Me.AddressLine1
            End If
            If Me.AddressLine2 <> "" Then
                ' A separator is added only when something precedes this part, so a missing
                ' earlier line never leaves a leading or doubled newline.
                If FullAddress <> "" Then
                    FullAddress &= vbNewLine
                End If
                FullAddress &= Me.AddressLine2
            End If
            If Me.Town <> "" Then
                If FullAddress <> "" Then
                    FullAddress &= vbNewLine
                End If
                FullAddress &= Me.Town
            End If
            If Me.County <> "" Then
                If FullAddress <> "" Then
                    FullAddress &= vbNewLine
                End If
                FullAddress &= Me.County
            End If
            ' The post code is appended last. If it is the only non-empty part, the result is the
            ' post code alone.
            If Me.PostCode <> "" Then
                If FullAddress <> "" Then
                    FullAddress &= vbNewLine
                End If
                FullAddress &= Me.PostCode
            End If
            ' Returns an empty string when all five parts are empty or Nothing, which
            ' Address_Visible relies on.
            Return FullAddress
        End Get
    End Property
    Public ReadOnly Property Address_Visible As Boolean
        Get
            ' Visibility depends only on whether any part was joined. No per-user rule is
            ' consulted for this derived field.
            Return Me.Address <> ""
        End Get
    End Property
    Public ReadOnly Property Address_Label As String
        Get
            ' Fixed English text. It bypasses both the user label rules and the language lookup.
            Return "Address"
        End Get
    End Property

    '-----------------------------------------------------
    'Property BillingMethodDsc
    '-----------------------------------------------------
    Public ReadOnly Property BillingMethodDsc As String
        Get
            ' Gives a sentence-length description of the code. "I" gets its own text, and every
            ' other value takes the Else branch, including "E", empty and Nothing.
            Select Case Me.BillingMethod
                Case "I"
                    Return "Invoiced using Xperios"
                ' The design-mode code "E" lands here, as does any unrecognised code.
                Case Else
                    Return "Invoiced using External System"
            End Select
        End Get
    End Property
    Public ReadOnly Property BillingMethodDsc_Visible As Boolean
        Get
            ' Always shown, with no rule lookup and no emptiness test.
            Return True
        End Get
    End Property
    Public ReadOnly Property BillingMethodDsc_Label As String
        Get
            ' Fixed English text, unlike BillingMethod_Label, which goes through the rule and
            ' language lookups.
            Return "Billing Method"
        End Get
    End Property

    ''' <summary>
    ''' Loads the record only when none is held yet. If a model is already set, a new reply context
    ''' is returned at once, even when it belongs to a different ID than the one passed.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The early return skips the proxy call entirely, so repeated calls after a successful
        ' load cost no round trip.
        If LKSchoolModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        ' A new proxy is created for each call, and the lookup is awaited before anything is
        ' assigned.
        Dim svrReply = Await New SchoolProxy().SchoolLookupItemAsync(ID)
        ' On failure, the proxy's reply is converted and returned, and the model is left as it
        ' was, which is Nothing on this path.
        If svrReply.Success = False Then
            Return svrReply.ToServerReplyContext()
        End If
        ' Assigning through the property stores the model in the base slot and raises the change
        ' notice, so bindings re-read every field.
        Me.LKSchoolModel = svrReply.Model
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Always fetches, even when a model is loaded, and replaces it on success. Use this to refresh
    ''' the record or switch to another ID.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Same proxy lookup as EnsureItemLoadedAsync, but with no short-circuit on an existing
        ' model.
        Dim svrReply = Await New SchoolProxy().SchoolLookupItemAsync(ID)
        If svrReply.Success = False Then
            Return svrReply.ToServerReplyContext()
        End If
        ' Replaces the held model on success only. A failed reply returns earlier and keeps
        ' whatever model was already loaded.
        Me.LKSchoolModel = svrReply.Model
        Return New ServerReplyContext
    End Function


End Class
