' Presents one LKConfigurationModel record to a view as read-only properties: business and address
' details, codes, a language Guid, a one-letter education sector code and a set of Use feature
' flags. Most fields come as a trio of value, _Label and _Visible, and the label and visibility of
' a field are looked up with the same key string. The sector also has a _Formatted text and four
' option visibilities. Value getters read through LKConfigurationModel, which casts the inherited
' LKBaseModel on every read, and fall back to fixed samples or defaults in design mode or when no
' model is set. Labels try UserGetLabelDsc before XperiosLanguage. Visibility getters turn the
' CheckVisibilityEnum from UserCodeCheckVisibility into a Boolean, and look at the field's own
' value only for text fields when no rule is set.
Imports Tortenix.Xperios.Models

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

#Region "Constructor"

    ''' <summary>
    ''' Creates the view model with no model attached. Until LKConfigurationModel is set, every
    ''' value getter answers as it does in design mode: ID and Language give the fixed Guid, text
    ''' fields give their bracketed samples, the sector gives "D" and every Use flag gives False.
    ''' </summary>
    Public Sub New()

        ' Runs the base constructor before anything else. Nothing here reads LKBaseModel or calls
        ' the User helper methods until a property getter is first read.
        MyBase.New()

    End Sub
#End Region

#Region "Model"

    ''' <summary>
    ''' Model
    ''' </summary>
    Public Overloads Property LKConfigurationModel As LKConfigurationModel Implements ILKConfigurationViewModel.LKConfigurationModel
        Get
            ' DirectCast throws InvalidCastException if the base holds a model of another
            ' type. A Nothing base gives Nothing, which every field getter below checks before
            ' reading.
            Return DirectCast(LKBaseModel, LKConfigurationModel)
        End Get
        Set(value As LKConfigurationModel)
            ' The model lives only in the inherited LKBaseModel and no copy is kept here, so this
            ' typed property and the base always refer to one instance. Assigning Nothing sends
            ' every getter below back to its sample or default.
            LKBaseModel = value
            ' Only this one name is raised. The field, label and visibility properties get no
            ' change notice from this setter; they read through the model each time they are
            ' read.
            RaisePropertyChanged("LKConfigurationModel")
        End Set
    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' Overrides the base identity so it comes from the typed model. Because OrElse short-circuits,
    ''' design mode returns before LKConfigurationModel is read, so the DirectCast never runs there.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode and a missing model both return a fixed Guid, so the view never
            ' reads through a Nothing model.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Reached only once the model is known to exist. The model is cast twice per call,
            ' once for the Nothing test and once for this read, since no result is kept between
            ' them.
            Return LKConfigurationModel.ID

        End Get
    End Property

    ''' <summary>
    ''' Configuration has no value property of its own, only a label and a visibility rule. This
    ''' suggests it is a heading or group around the fields that follow, rather than a data field.
    ''' </summary>
    Public ReadOnly Property Configuration_Label As String

        Get
            ' strLookup starts empty. If UserGetLabelDsc returns True without supplying a text,
            ' the label shown is an empty string and the localised text is never consulted. The
            ' same holds for every _Label getter below.
            Dim strLookup As String = ""
            ' A label defined by the user wins. The localised text for the same key is used
            ' only when UserGetLabelDsc returns False.
            If UserGetLabelDsc("Configuration", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("Configuration", "Configuration")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property Configuration_Visible As Boolean
        Get


            ' Hide gives False and Show gives True. With no rule set this field is always
            ' shown, whatever its content. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("Configuration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value beyond the three listed hides the field. Every _Visible getter in
                ' this class ends with this same fallback, so adding a new enum member hides all
                ' fields under that member until each Select is extended.
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Once a model is set, the stored value is returned as is, including Nothing. Nothing reaches
    ''' the view unchanged, and the _Visible getter treats it like an empty string.
    ''' </summary>
    Public ReadOnly Property BusinessName As String Implements ILKConfigurationViewModel.BusinessName
        Get

            ' Design mode and a missing model return a bracketed sample instead of reading the
            ' model. The sample is not empty, so the field also counts as filled for
            ' BusinessName_Visible.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(BusinessName Value)"

            Return LKConfigurationModel.BusinessName

        End Get

    End Property
    ''' <summary>
    ''' The key "BusinessName" is a literal typed apart from the property name, so renaming the
    ''' property leaves the key as it is. The second argument, "Business Name", is only passed on
    ''' when no user label is found.
    ''' </summary>
    Public ReadOnly Property BusinessName_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("BusinessName", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property BusinessName_Visible As Boolean
        Get


            ' Hide and Show behave as for every field. With no rule set, a text field is shown
            ' only when it holds a value.
            Select Case UserCodeCheckVisibility("BusinessName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so with no rule set a
                    ' null BusinessName hides the field just as an empty one does. In design
                    ' mode the bracketed sample is not empty, so the field shows.
                    If BusinessName = "" Then
                        Return False
                    Else
                        ' Any non-empty text counts as filled. A BusinessName of a single space is
                        ' not equal to "", so with no rule set the field shows even though it
                        ' looks blank.
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' The bracketed sample appears only when the whole model is missing or in design mode. A model
    ''' whose AddressLine1 is Nothing returns Nothing, not the sample.
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String Implements ILKConfigurationViewModel.AddressLine1
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(AddressLine1 Value)"

            Return LKConfigurationModel.AddressLine1

        End Get

    End Property
    Public ReadOnly Property AddressLine1_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("AddressLine1", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Example with no model set: the rule is Notspecified, AddressLine1 returns "(AddressLine1
    ''' Value)", which is not "", so the field shows. With a model whose AddressLine1 is "", the
    ''' same rule hides it.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("AddressLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AddressLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Same pattern as AddressLine1. Design mode or a missing model gives "(AddressLine2 Value)";
    ''' otherwise the model's text, Nothing included, is returned unchanged.
    ''' </summary>
    Public ReadOnly Property AddressLine2 As String Implements ILKConfigurationViewModel.AddressLine2
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(AddressLine2 Value)"

            Return LKConfigurationModel.AddressLine2

        End Get

    End Property
    Public ReadOnly Property AddressLine2_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("AddressLine2", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' An explicit Show displays the field even when AddressLine2 is empty, and Hide removes it
    ''' even when it holds a value. Only Notspecified lets the content decide.
    ''' </summary>
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("AddressLine2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AddressLine2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Each read goes through the DirectCast in LKConfigurationModel, so a base model of the wrong
    ''' type raises InvalidCastException here rather than returning a sample.
    ''' </summary>
    Public ReadOnly Property Town As String Implements ILKConfigurationViewModel.Town
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(Town Value)"

            Return LKConfigurationModel.Town

        End Get

    End Property
    ''' <summary>
    ''' Here the key and the fallback text are the same word, "Town".
    ''' </summary>
    Public ReadOnly Property Town_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("Town", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("Town", "Town")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' The empty test calls the Town getter, not the model directly. Design mode and a missing
    ''' model therefore test the sample "(Town Value)" and show the field.
    ''' </summary>
    Public ReadOnly Property Town_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Town")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Town = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' A County read from the model may be Nothing. That value passes straight to the view and to
    ''' County_Visible.
    ''' </summary>
    Public ReadOnly Property County As String Implements ILKConfigurationViewModel.County
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(County Value)"

            Return LKConfigurationModel.County

        End Get

    End Property
    Public ReadOnly Property County_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("County", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("County", "County")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property County_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("County")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing from the model compares equal to "" under VB string comparison. A
                    ' record stored without a county therefore hides the field instead of failing
                    ' on a null string.
                    If County = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Returned as stored. Nothing here checks that the text is a real region or state.
    ''' </summary>
    Public ReadOnly Property RegionOrState As String Implements ILKConfigurationViewModel.RegionOrState
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(RegionOrState Value)"

            Return LKConfigurationModel.RegionOrState

        End Get

    End Property
    Public ReadOnly Property RegionOrState_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("RegionOrState", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("RegionOrState", "Region Or State")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Follows the text-field rule: with no rule set, an empty or Nothing RegionOrState hides the
    ''' field and any other text shows it.
    ''' </summary>
    Public ReadOnly Property RegionOrState_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("RegionOrState")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If RegionOrState = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' The code is passed through unchanged and is not checked against any list of countries. Any
    ''' text the model holds, valid or not, reaches the view.
    ''' </summary>
    Public ReadOnly Property CountryCode As String Implements ILKConfigurationViewModel.CountryCode
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(CountryCode Value)"

            Return LKConfigurationModel.CountryCode

        End Get

    End Property
    Public ReadOnly Property CountryCode_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("CountryCode", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' With no rule set, visibility depends only on whether CountryCode is empty. Its format is not
    ''' checked, so "XX" shows just as a real code would.
    ''' </summary>
    Public ReadOnly Property CountryCode_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("CountryCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CountryCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Returned as stored. Any formatting or spacing in the post code is left to the model and the
    ''' view.
    ''' </summary>
    Public ReadOnly Property PostCode As String Implements ILKConfigurationViewModel.PostCode
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PostCode Value)"

            Return LKConfigurationModel.PostCode

        End Get

    End Property
    Public ReadOnly Property PostCode_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("PostCode", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Example: rule Notspecified and PostCode "" gives False. The same rule with PostCode "AB1"
    ''' gives True.
    ''' </summary>
    Public ReadOnly Property PostCode_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("PostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If PostCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' The number is plain text from the model, and nothing here parses or formats it.
    ''' </summary>
    Public ReadOnly Property TelNo As String Implements ILKConfigurationViewModel.TelNo
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(TelNo Value)"

            Return LKConfigurationModel.TelNo

        End Get

    End Property
    Public ReadOnly Property TelNo_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("TelNo", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("TelNo", "Tel No")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' The empty test is the only content check, so a TelNo holding just spaces still makes the
    ''' field visible when no rule is set.
    ''' </summary>
    Public ReadOnly Property TelNo_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("TelNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If TelNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Returned as stored. No address format is checked here.
    ''' </summary>
    Public ReadOnly Property EmailAddress As String Implements ILKConfigurationViewModel.EmailAddress
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(EmailAddress Value)"

            Return LKConfigurationModel.EmailAddress

        End Get

    End Property
    Public ReadOnly Property EmailAddress_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("EmailAddress", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("EmailAddress", "Email Address")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' With no rule set, an empty or Nothing EmailAddress hides the field. A Show rule displays the
    ''' field with no text.
    ''' </summary>
    Public ReadOnly Property EmailAddress_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("EmailAddress")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If EmailAddress = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Returned as plain text. Nothing here parses it as a culture name, so an unknown value
    ''' reaches the view and counts as filled.
    ''' </summary>
    Public ReadOnly Property CultureCode As String Implements ILKConfigurationViewModel.CultureCode
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(CultureCode Value)"

            Return LKConfigurationModel.CultureCode

        End Get

    End Property
    Public ReadOnly Property CultureCode_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("CultureCode", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("CultureCode", "Culture Code")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Visibility depends on the text alone, never on whether the code names a known culture.
    ''' </summary>
    Public ReadOnly Property CultureCode_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("CultureCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CultureCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Language is a Guid, not text, so its fallback is the same fixed Guid that ID uses rather
    ''' than a bracketed sample. Because of this, Language_Visible has no empty test.
    ''' </summary>
    Public ReadOnly Property Language As System.Guid Implements ILKConfigurationViewModel.Language
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return LKConfigurationModel.Language

        End Get

    End Property
    ''' <summary>
    ''' The key and the fallback text are both "Language".
    ''' </summary>
    Public ReadOnly Property Language_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("Language", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("Language", "Language")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property Language_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Language")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Language is a Guid and has no empty test, so with no rule set it is
                    ' always shown, unlike the text fields.
                    Return True
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Returned as stored. Like the other identifiers it is text, so leading zeros or letters are
    ''' kept as entered.
    ''' </summary>
    Public ReadOnly Property CompanyNo As String Implements ILKConfigurationViewModel.CompanyNo
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(CompanyNo Value)"

            Return LKConfigurationModel.CompanyNo

        End Get

    End Property
    Public ReadOnly Property CompanyNo_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("CompanyNo", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("CompanyNo", "Company No")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Follows the text-field rule: with no rule set the field shows only when CompanyNo is not
    ''' empty.
    ''' </summary>
    Public ReadOnly Property CompanyNo_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("CompanyNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CompanyNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Returned unchanged from the model. No check digit or format test is applied here.
    ''' </summary>
    Public ReadOnly Property VATNumber As String Implements ILKConfigurationViewModel.VATNumber
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(VATNumber Value)"

            Return LKConfigurationModel.VATNumber

        End Get

    End Property
    ''' <summary>
    ''' Unlike most labels, the text passed to GetLanguageString is the key itself, "VATNumber",
    ''' with no space inserted.
    ''' </summary>
    Public ReadOnly Property VATNumber_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("VATNumber", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("VATNumber", "VATNumber")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' With no rule set the field hides for an empty or Nothing VATNumber and shows otherwise.
    ''' </summary>
    Public ReadOnly Property VATNumber_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("VATNumber")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If VATNumber = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Holds the one-letter sector code that EducationSector_Formatted turns into a name. The
    ''' mapping there knows "D", "M", "P" and "R".
    ''' </summary>
    Public ReadOnly Property EducationSector As String Implements ILKConfigurationViewModel.EducationSector
        Get

            ' The design-time sample is the code "D", so the designer shows "Dance" in
            ' EducationSector_Formatted and the field counts as filled.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "D"

            Return LKConfigurationModel.EducationSector

        End Get

    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins. Otherwise the one-letter sector code is mapped to
    ''' its name, e.g. "M" gives "Music" and "R" gives "Drama". Nothing and any code not listed
    ''' give an empty string.
    ''' </summary>
    Public ReadOnly Property EducationSector_Formatted As String
        Get
            ' strLookup starts empty. When UserGetFormattedValue returns True, its text is
            ' returned even if empty, and the sector mapping below is skipped entirely.
            Dim strLookup As String = ""
            If UserGetFormattedValue("EducationSector", strLookup) = True Then Return strLookup
            ' A Nothing code can only occur once a model is set, since the fallback without one is
            ' "D". It returns "" explicitly before the Select.
            If EducationSector Is Nothing Then Return ""

            ' The getter is read again here, with a fresh cast. Matching is against the whole
            ' string, so codes such as "DA" or " D" fall through to Case Else and give "".
            Select Case EducationSector

                Case "D"
                    Return "Dance"

                Case "M"
                    Return "Music"

                Case "P"
                    ' "P" maps to the single word "PerformingArts", the same spelling as the
                    ' option key in EducationSector_PerformingArts_Visible.
                    Return "PerformingArts"
                Case "R"
                    Return "Drama"


                ' An unmapped code gives "" here, yet EducationSector_Visible still shows the
                ' field for it, so the view can show a visible sector with a blank name.
                Case Else
                    Return ""

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Key "EducationSector", fallback text "Education Sector".
    ''' </summary>
    Public ReadOnly Property EducationSector_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("EducationSector", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("EducationSector", "Education Sector")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property EducationSector_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("EducationSector")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only an empty or Nothing code hides the field when no rule is set. An
                    ' unmapped code such as "X" keeps it visible even though
                    ' EducationSector_Formatted returns "" for it.
                    If EducationSector = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Each of the four sector options has its own rule and shows when no rule is set. None of
    ''' them depends on the stored EducationSector code.
    ''' </summary>
    Public ReadOnly Property EducationSector_Dance_Visible As Boolean
        Get


            ' The rule key joins the field and the option with an underscore,
            ' "EducationSector_Dance", so a single option can be hidden while the other three
            ' still show.
            Select Case UserCodeCheckVisibility("EducationSector_Dance")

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
    ''' Key "EducationSector_Music". Like the Dance option, it is shown unless a Hide rule or an
    ''' unknown enum value applies.
    ''' </summary>
    Public ReadOnly Property EducationSector_Music_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("EducationSector_Music")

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
    ''' Key "EducationSector_PerformingArts". This visibility is independent of whether the stored
    ''' code is "P".
    ''' </summary>
    Public ReadOnly Property EducationSector_PerformingArts_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("EducationSector_PerformingArts")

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
    ''' Key "EducationSector_Drama". The option it controls corresponds to the code "R" in
    ''' EducationSector_Formatted, though no code is read here.
    ''' </summary>
    Public ReadOnly Property EducationSector_Drama_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("EducationSector_Drama")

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
    ''' With a model set, the stored flag is returned unchanged. Only design mode or a missing model
    ''' force False.
    ''' </summary>
    Public ReadOnly Property UseArea As Boolean Implements ILKConfigurationViewModel.UseArea
        Get

            ' The Use flags read False at design time and when there is no model, so optional
            ' features appear switched off instead of failing.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseArea

        End Get

    End Property
    ''' <summary>
    ''' Key "UseArea", fallback text "Use Area".
    ''' </summary>
    Public ReadOnly Property UseArea_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseArea", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseArea", "Use Area")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' With no rule set the flags are always shown, since a Boolean has no empty state to test.
    ''' </summary>
    Public ReadOnly Property UseArea_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseArea")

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
    ''' Same pattern as UseArea: False in design mode or without a model, otherwise the model's own
    ''' flag.
    ''' </summary>
    Public ReadOnly Property UseDepartment As Boolean Implements ILKConfigurationViewModel.UseDepartment
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseDepartment

        End Get

    End Property
    Public ReadOnly Property UseDepartment_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseDepartment", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseDepartment", "Use Department")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' The flag's value never affects its own visibility. UseDepartment shows whether it is True or
    ''' False unless a rule says Hide.
    ''' </summary>
    Public ReadOnly Property UseDepartment_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseDepartment")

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
    ''' Returns the model's flag, or False when there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property UseCreditReason As Boolean Implements ILKConfigurationViewModel.UseCreditReason
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseCreditReason

        End Get

    End Property
    Public ReadOnly Property UseCreditReason_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseCreditReason", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseCreditReason", "Use Credit Reason")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Shown whether the flag is set or not. Only a Hide rule, or an enum value outside the three
    ''' listed, removes it.
    ''' </summary>
    Public ReadOnly Property UseCreditReason_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseCreditReason")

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
    ''' Returns the model's flag, or False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property UseFunding As Boolean Implements ILKConfigurationViewModel.UseFunding
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseFunding

        End Get

    End Property
    Public ReadOnly Property UseFunding_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseFunding", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseFunding", "Use Funding")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' With no rule set this flag is shown, like every Use flag, because a Boolean has nothing to
    ''' count as empty.
    ''' </summary>
    Public ReadOnly Property UseFunding_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseFunding")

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
    ''' Returns the model's flag, or False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property UseRemission As Boolean Implements ILKConfigurationViewModel.UseRemission
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseRemission

        End Get

    End Property
    Public ReadOnly Property UseRemission_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseRemission", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseRemission", "Use Remission")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property UseRemission_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseRemission")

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
    ''' Returns the model's flag, or False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property UseSubsidy As Boolean Implements ILKConfigurationViewModel.UseSubsidy
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseSubsidy

        End Get

    End Property
    Public ReadOnly Property UseSubsidy_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseSubsidy", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseSubsidy", "Use Subsidy")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property UseSubsidy_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseSubsidy")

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
    ''' Returns the model's flag, or False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property UseGroups As Boolean Implements ILKConfigurationViewModel.UseGroups
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseGroups

        End Get

    End Property
    Public ReadOnly Property UseGroups_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseGroups", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseGroups", "Use Groups")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property UseGroups_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseGroups")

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
    ''' Returns the model's flag, or False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property UseFaculty As Boolean Implements ILKConfigurationViewModel.UseFaculty
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseFaculty

        End Get

    End Property
    Public ReadOnly Property UseFaculty_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseFaculty", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseFaculty", "Use Faculty")
            Return strLookup

        End Get

    End Property

    ''' <summary>
    ''' Key "UseFaculty". The flag shows with no rule set and hides only for Hide or an unknown enum
    ''' value.
    ''' </summary>
    Public ReadOnly Property UseFaculty_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseFaculty")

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
    ''' Returns the model's flag, or False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups As Boolean Implements ILKConfigurationViewModel.UseEthnicGroups
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UseEthnicGroups

        End Get

    End Property
    Public ReadOnly Property UseEthnicGroups_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UseEthnicGroups", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UseEthnicGroups", "Use Ethnic Groups")
            Return strLookup

        End Get

    End Property

    Public ReadOnly Property UseEthnicGroups_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("UseEthnicGroups")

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
    ''' Returns the model's flag, or False in design mode or without a model. This is the last value
    ''' read from LKConfigurationModel in this file.
    ''' </summary>
    Public ReadOnly Property UsePupilSchools As Boolean Implements ILKConfigurationViewModel.UsePupilSchools
        Get

            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.UsePupilSchools

        End Get

    End Property
    ''' <summary>
    ''' Key "UsePupilSchools", fallback text "Use Pupil Schools". As with every label, a text from
    ''' UserGetLabelDsc wins over the language lookup.
    ''' </summary>
    Public ReadOnly Property UsePupilSchools_Label As String

        Get
            Dim strLookup As String = ""
            If UserGetLabelDsc("UsePupilSchools", strLookup) = False Then strLookup = XperiosLanguage.GetLanguageString("UsePupilSchools", "Use Pupil Schools")
            Return strLookup

        End Get

    End Property

#End Region

End Class
