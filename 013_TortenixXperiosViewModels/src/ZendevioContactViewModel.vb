' Presents one contact record. Field properties read and write members of the ZendevioContactModel
' held as the base item model. Most setters raise a change notification, mark the model, set
' Modified and pass the old value to PropertyModified. Beside most fields sit _Label, _ToolTip and
' _Visible properties that ask the user's settings first, then fall back to built-in or
' language-string text, or to a rule based on ViewMode and emptiness. Country, nationality and
' language codes resolve against Culture lists. The role and language bit fields get checkbox,
' visibility and formatted-text properties. String setters read the model without a null check, so
' ZendevioContactModel must be assigned first.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for one contact row. Every field property reads and writes through
''' ZendevioContactModel, and each field comes with a label, a tooltip and a visibility that the
''' user's settings can override.
''' </summary>
Public Class ZendevioContactViewModel
    Inherits ListItemBaseViewModel
    Implements IZendevioContactViewModel

    ''' <summary>
    ''' The field properties below reach the contact through this property, so assigning a different
    ''' model switches every model-backed field at once. Thumbnail and NewSignInEmail keep their own
    ''' fields here and are not switched by it.
    ''' </summary>
    Public Property ZendevioContactModel As ZendevioContactModel Implements IZendevioContactViewModel.ZendevioContactModel
        Get
            ' Returns the base item model as a ZendevioContactModel, so ItemModelBase must hold a
            ' ZendevioContactModel or Nothing.
            Return ItemModelBase
        End Get
        Set(value As ZendevioContactModel)
            ' Replaces the whole underlying contact. Only the ZendevioContactModel name is raised
            ' here.
            If ChangePropertyValue(ItemModelBase, value) Then
                RaisePropertyChanged("ZendevioContactModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' These labels come from the language strings by key, not from the per-user label settings
    ''' that the field labels below use.
    ''' </summary>
    Public ReadOnly Property PrincipleSignIn_Label As String
        Get
            ' The language key is the property's own name. No user label setting is consulted, so
            ' a user label for UserPrincipalName changes UserPrincipalName_Label but leaves this
            ' text as it is.
            Return XperiosLanguage.GetLanguageString("PrincipleSignIn_Label", "Principle Sign In")
        End Get
    End Property

    Public ReadOnly Property PhoneNo_Label As String
        Get
            ' This text and LandLine_Label are independent. This one comes from the language key
            ' "PhoneNo_Label", while LandLine_Label comes from the user's label for "LandLine",
            ' with "Landline" as its fallback.
            Return XperiosLanguage.GetLanguageString("PhoneNo_Label", "Phone Number")
        End Get
    End Property

    Public ReadOnly Property MobileNo_Label As String
        Get
            ' Independent of Mobile_Label, which uses the user's label for "Mobile" and falls back
            ' to "Mobile". Changing one leaves the other as it was.
            Return XperiosLanguage.GetLanguageString("MobileNo_Label", "Mobile Number")
        End Get
    End Property

    ''' <summary>
    ''' Stores the AddressLine1 Label
    ''' </summary>
    Public ReadOnly Property AddressLine1_Label As String
        Get
            ' The second argument is the text passed as the default for this key.
            Return XperiosLanguage.GetLanguageString("AddressLine1_Label", "Addess Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Stores the CityTown Label
    ''' </summary>
    Public ReadOnly Property CityTown_Label As String
        Get
            ' CityTown_Label defaults to "City/Town", while City_Label falls back to "Town/City".
            ' They come from different sources: language strings here, user labels there.
            Return XperiosLanguage.GetLanguageString("CityTown_Label", "City/Town")
        End Get
    End Property

    ''' <summary>
    ''' Stores the StateCounty Label
    ''' </summary>
    Public ReadOnly Property StateCounty_Label As String
        Get
            ' Overlaps State_Label, whose fallback is also "State/County". That one is read from
            ' the user's label for "State" rather than from the language strings, so the two can
            ' differ once either is overridden.
            Return XperiosLanguage.GetLanguageString("StateCounty_Label", "State/County")
        End Get
    End Property

    ''' <summary>
    ''' Stores the Country Label
    ''' </summary>
    Public ReadOnly Property Country_Label As String
        Get
            ' A separate text from CountryCode_Label, which tries the user label for "CountryCode"
            ' and otherwise returns the raw key "CountryCode".
            Return XperiosLanguage.GetLanguageString("Country_Label", "Country")
        End Get
    End Property

    ''' <summary>
    ''' Stores the Country ToolTip
    ''' </summary>
    Public ReadOnly Property Country_ToolTip As String
        Get
            ' Country_ToolTip comes only from the language strings. CountryCode_ToolTip instead
            ' asks UserDefinedToolTip for "CountryCode" and falls back to "Enter CountryCode
            ' Name".
            Return XperiosLanguage.GetLanguageString("Country_ToolTip", "Select the Country")
        End Get
    End Property

    ''' <summary>
    ''' Stores the TandCAgreed Label
    ''' </summary>
    Public ReadOnly Property TandCAgreed_Label As String
        Get
            ' TermsAndConditionsAgreed_Label is the user-overridable label for the same date. It
            ' tries the user label first and then the language key "TermsAndConditionsAgreed", not
            ' this key.
            Return XperiosLanguage.GetLanguageString("TandCAgreed_Label", "T and C Agreed")
        End Get
    End Property

    ''' <summary>
    ''' GivenName has no Implements clause, unlike Surname, so code that holds only
    ''' IZendevioContactViewModel cannot read or set it.
    ''' </summary>
    Public Property GivenName As String
        Get
            ' Design mode returns a placeholder so the layout can be previewed without a model.
            If IsDesignMode Then Return "(GivenName Value)"
            ' With no model the field reads as Nothing. In the visibility checks, Nothing = "" is
            ' True, so the field counts as empty.
            If ZendevioContactModel Is Nothing Then Return Nothing
            ' The value is returned as stored, with no trimming. Text made only of spaces
            ' therefore does not equal "" and keeps the field visible in Details mode.
            Return ZendevioContactModel.GivenName
        End Get
        Set(value As String)
            ' Nothing assignments are ignored, but "" is accepted, so a field can be cleared to
            ' empty text.
            If value IsNot Nothing Then
                ' Captured before ChangePropertyValue overwrites the model field, so that
                ' PropertyModified receives the previous value.
                Dim oldValue = ZendevioContactModel.GivenName
                ' All the tracking below runs only when ChangePropertyValue reports that the value
                ' actually changed.
                If ChangePropertyValue(ZendevioContactModel.GivenName, value, "GivenName") Then
                    RaisePropertyChanged("GivenName")
                    ' MarkAsModified flags the model object, while Modified below is this view
                    ' model's own flag. GivenName sets both, which not every setter in this class
                    ' does.
                    ZendevioContactModel.MarkAsModified()
                    ' Every PropertyModified call in this class passes True as its third argument.
                    PropertyModified("GivenName", oldValue, True)
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GivenName_Label As String
        Get
            Dim str As String = ""
            ' When the user has a label for this field, UserGetLabelDsc fills str and returns
            ' True. Otherwise the built-in text is used.
            If Not UserGetLabelDsc("GivenName", str) Then
                ' The label fallback reads "First Name" while the tooltip fallback reads "Enter
                ' Given Name". Each comes from its own literal, so changing one does not change
                ' the other.
                str = "First Name"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property GivenName_Visible As Boolean
        Get
            ' A user setting of Hide or Show wins outright. With no setting, Details mode hides an
            ' empty field and every other mode shows it. Any other setting value hides the field.
            Select Case UserCodeCheckVisibility("GivenName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Comparing with "" also matches Nothing, so a missing value hides the
                            ' field in Details mode.
                            If GivenName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GivenName_ToolTip As String
        Get
            ' No user tooltip, whether "" or Nothing, falls back to the built-in text.
            Dim str As String = UserDefinedToolTip("GivenName")
            If str = "" Then str = "Enter Given Name"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Part of IZendevioContactViewModel. The getter and setter follow GivenName, so a non-null
    ''' assignment needs ZendevioContactModel to be set.
    ''' </summary>
    Public Property Surname As String Implements IZendevioContactViewModel.Surname
        Get
            If IsDesignMode Then Return "(Surname Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.Surname
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.Surname
                If ChangePropertyValue(ZendevioContactModel.Surname, value, "Surname") Then
                    ' This setter raises the name, marks the model and records the old value, but
                    ' leaves Modified as it was, unlike GivenName.
                    RaisePropertyChanged("Surname")
                    ZendevioContactModel.MarkAsModified()
                    PropertyModified("Surname", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Surname_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Surname", str) Then
                ' Falls back to "Lastname" as one word, while the tooltip fallback reads "Enter
                ' Last Name".
                str = "Lastname"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Surname_Visible As Boolean
        Get
            ' Example: with no user setting, in Details mode, a Surname of "" or Nothing gives
            ' False. Any other text, or any other view mode, gives True. A Hide setting gives
            ' False even when text is stored.
            Select Case UserCodeCheckVisibility("Surname")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Surname = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Surname_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Surname")
            If str = "" Then str = "Enter Last Name"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Not part of IZendevioContactViewModel. The model member, the notification name and the user
    ''' keys all use "StreetAddress".
    ''' </summary>
    Public Property StreetAddress As String
        Get
            If IsDesignMode Then Return "(StreetAddress Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.StreetAddress
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.StreetAddress
                If ChangePropertyValue(ZendevioContactModel.StreetAddress, value, "StreetAddress") Then
                    RaisePropertyChanged("StreetAddress")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("StreetAddress", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StreetAddress_Label As String
        Get
            Dim str As String = ""
            ' The user label key is "StreetAddress", while AddressLine1_Label above reads the
            ' language key "AddressLine1_Label". The two labels are set separately.
            If Not UserGetLabelDsc("StreetAddress", str) Then
                str = "Address Line 1"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property StreetAddress_Visible As Boolean
        Get
            ' With no user setting, an empty or Nothing street address hides the field only in
            ' Details mode. Any other view mode shows it.
            Select Case UserCodeCheckVisibility("StreetAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If StreetAddress = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StreetAddress_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("StreetAddress")
            If str = "" Then str = "Enter Address Line 1"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' City is free text on the model. No list lookup is made, unlike Country.
    ''' </summary>
    Public Property City As String
        Get
            If IsDesignMode Then Return "(City Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.City
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.City
                ' The third argument names the property for ChangePropertyValue. In each string
                ' setter here it matches both the name raised and the name passed to
                ' PropertyModified.
                If ChangePropertyValue(ZendevioContactModel.City, value, "City") Then
                    RaisePropertyChanged("City")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("City", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property City_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("City", str) Then
                ' Falls back to "Town/City", matching the tooltip fallback "Enter Town/City".
                str = "Town/City"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property City_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("City")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Example: with no user setting, a City of "" gives False in Details
                            ' mode. The same City in any other view mode gives True.
                            If City = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property City_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("City")
            If str = "" Then str = "Enter Town/City"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' State is free text on the model, unlike Country, which is resolved through a list.
    ''' </summary>
    Public Property State As String
        Get
            If IsDesignMode Then Return "(State Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.State
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.State
                If ChangePropertyValue(ZendevioContactModel.State, value, "State") Then
                    RaisePropertyChanged("State")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("State", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property State_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("State", str) Then
                ' Falls back to "State/County", the same text that StateCounty_Label uses as its
                ' language-string default.
                str = "State/County"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property State_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("State")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, State is shown in every view mode, including Details
                    ' when it is empty.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property State_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("State")
            If str = "" Then str = "Enter State/County"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Country exposes a Culture.Country object, while the model keeps only the three-letter code
    ''' in CountryCode. Each read searches ZendevioCountryList again. Each write stores Country3Code
    ''' from the chosen entry.
    ''' </summary>
    Public Property Country As Culture.Country
        Get
            ' Design mode returns Nothing here, unlike the string fields, which return placeholder
            ' text.
            If IsDesignMode Then Return Nothing
            If ZendevioContactModel Is Nothing Then Return Nothing
            ' Resolves the stored three-letter code against ZendevioCountryList. A code missing
            ' from that list reads as Nothing.
            Return Culture.ZendevioCountryList.FirstOrDefault(Function(x) x.Country3Code = ZendevioContactModel.CountryCode)
        End Get
        Set(value As Culture.Country)
            ' Nothing is ignored, so the country cannot be cleared through this property.
            If value IsNot Nothing Then
                ' Writes the code straight onto the model, so choosing the same country again
                ' still marks the model. Only CountryCode_Formatted is raised for it.
                ZendevioContactModel.CountryCode = value.Country3Code
                RaisePropertyChanged("CountryCode_Formatted")
                ' Modified is not set and PropertyModified is not called here. The country change
                ' is tracked only through the model's mark.
                ZendevioContactModel.MarkAsModified()
            End If
        End Set
    End Property

    Public ReadOnly Property CountryCode_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("CountryCode", str) Then
                ' With no user label, the raw key "CountryCode" is returned as the label text.
                str = "CountryCode"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' In Details mode the field is hidden both when no code is stored and
                            ' when the stored code is not in ZendevioCountryList.
                            If Country Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CountryCode_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("CountryCode")
            If str = "" Then str = "Enter CountryCode Name"
            Return str
        End Get
    End Property


    Public ReadOnly Property CountryCode_Formatted As String
        Get
            ' Returns the resolved country's name, or Nothing when the code does not resolve.
            If Country Is Nothing Then Return Nothing
            ' Country is evaluated again here, so each read of this property searches
            ' ZendevioCountryList twice.
            Return Country.CountryName
        End Get
    End Property


    Public ReadOnly Property PostCode_Label As String
        Get
            ' Independent of PostalCode_Label, which uses the user label for "PostalCode" and
            ' falls back to "PostalCode".
            Return XperiosLanguage.GetLanguageString("PostCode_Label", "PostCode")
        End Get
    End Property


    Public Property PostalCode As String
        Get
            If IsDesignMode Then Return "(PostalCode Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.PostalCode
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.PostalCode
                If ChangePropertyValue(ZendevioContactModel.PostalCode, value, "PostalCode") Then
                    RaisePropertyChanged("PostalCode")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("PostalCode", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PostalCode_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("PostalCode", str) Then
                str = "PostalCode"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property PostalCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostalCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Example: with no user setting, a PostalCode of "" or Nothing hides
                            ' the field in Details mode, and any non-empty code shows it.
                            If PostalCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PostalCode_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("PostalCode")
            If str = "" Then str = "Enter Post Code"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' UserType is free text on the model. Its setter, like Surname's, marks the model and records
    ''' the old value without setting Modified.
    ''' </summary>
    Public Property UserType As String
        Get
            If IsDesignMode Then Return "(UserType Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.UserType
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.UserType
                If ChangePropertyValue(ZendevioContactModel.UserType, value, "UserType") Then
                    RaisePropertyChanged("UserType")
                    ZendevioContactModel.MarkAsModified()
                    PropertyModified("UserType", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property UserType_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("UserType", str) Then
                str = "User Type"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property UserType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Example: with no user setting in Details mode, a UserType of ""
                            ' gives False and any non-empty text gives True.
                            If UserType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserType_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("UserType")
            If str = "" Then str = "Enter User Type"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Title follows the GivenName pattern in full, including setting Modified after the model is
    ''' marked.
    ''' </summary>
    Public Property Title As String
        Get
            If IsDesignMode Then Return "(Title Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.Title
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.Title
                If ChangePropertyValue(ZendevioContactModel.Title, value, "Title") Then
                    RaisePropertyChanged("Title")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("Title", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Title", str) Then
                str = "Title"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Example: with no user setting in Details mode, a Title of Nothing
                            ' compares equal to "" and hides the field.
                            If Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Title")
            If str = "" Then str = "Enter Title"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' The view property is spelled LandLine while the model member is Landline. The user keys, the
    ''' notification and the change record all use "LandLine".
    ''' </summary>
    Public Property LandLine As String
        Get
            If IsDesignMode Then Return "(LandLine Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.Landline
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.Landline
                If ChangePropertyValue(ZendevioContactModel.Landline, value, "LandLine") Then
                    RaisePropertyChanged("LandLine")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("LandLine", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LandLine_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("LandLine", str) Then
                ' Falls back to "Landline" with a lower-case l, while PhoneNo_Label uses the
                ' language default "Phone Number".
                str = "Landline"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property LandLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If LandLine = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LandLine_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("LandLine")
            If str = "" Then str = "Enter Landline"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Mobile's setter raises the name, marks the model and records the old value, but leaves
    ''' Modified as it was.
    ''' </summary>
    Public Property Mobile As String
        Get
            If IsDesignMode Then Return "(Mobile Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.Mobile
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.Mobile
                If ChangePropertyValue(ZendevioContactModel.Mobile, value, "Mobile") Then
                    RaisePropertyChanged("Mobile")
                    ZendevioContactModel.MarkAsModified()
                    PropertyModified("Mobile", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Mobile", str) Then
                str = "Mobile"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Mobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Mobile = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Mobile_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Mobile")
            If str = "" Then str = "Enter Mobile"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Maps to the model member Addressline2. The user keys, the notification and the change record
    ''' use "AddressLine2".
    ''' </summary>
    Public Property AddressLine2 As String
        Get
            If IsDesignMode Then Return "(AddressLine2 Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.Addressline2
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.Addressline2
                If ChangePropertyValue(ZendevioContactModel.Addressline2, value, "AddressLine2") Then
                    RaisePropertyChanged("AddressLine2")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("AddressLine2", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("AddressLine2", str) Then
                str = "Address Line 2"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AddressLine2_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("AddressLine2")
            If str = "" Then str = "Enter AddressLine2 Name"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Part of IZendevioContactViewModel. The setter marks the model and records the old value but
    ''' does not set Modified.
    ''' </summary>
    Public Property UserPrincipalName As String Implements IZendevioContactViewModel.UserPrincipalName
        Get
            If IsDesignMode Then Return "(UserPrincipalName Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.UserPrincipalName
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.UserPrincipalName
                If ChangePropertyValue(ZendevioContactModel.UserPrincipalName, value, "UserPrincipalName") Then
                    RaisePropertyChanged("UserPrincipalName")
                    ZendevioContactModel.MarkAsModified()
                    PropertyModified("UserPrincipalName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property UserPrincipalName_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("UserPrincipalName", str) Then
                ' Falls back to "Principal Name". This is independent of PrincipleSignIn_Label and
                ' its language key.
                str = "Principal Name"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property UserPrincipalName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserPrincipalName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If UserPrincipalName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserPrincipalName_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("UserPrincipalName")
            If str = "" Then str = "Enter Principal Name"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Part of IZendevioContactViewModel. Unlike UserPrincipalName, its setter also sets Modified.
    ''' </summary>
    Public Property CreationType As String Implements IZendevioContactViewModel.CreationType
        Get
            If IsDesignMode Then Return "(CreationType Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.CreationType
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.CreationType
                If ChangePropertyValue(ZendevioContactModel.CreationType, value, "CreationType") Then
                    RaisePropertyChanged("CreationType")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("CreationType", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CreationType_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("CreationType", str) Then
                str = "Creation Type"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property CreationType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreationType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If CreationType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CreationType_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("CreationType")
            If str = "" Then str = "Enter Creation Type"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Part of IZendevioContactViewModel. Its setter follows Surname: it marks the model and passes
    ''' the old value to PropertyModified, and it leaves Modified as it was.
    ''' </summary>
    Public Property Password As String Implements IZendevioContactViewModel.Password
        Get
            If IsDesignMode Then Return "(Password Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.Password
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.Password
                If ChangePropertyValue(ZendevioContactModel.Password, value, "Password") Then
                    RaisePropertyChanged("Password")
                    ZendevioContactModel.MarkAsModified()
                    PropertyModified("Password", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Password_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Password", str) Then
                str = "Password"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property Password_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Password")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' With no user setting, Details mode hides the field when the stored
                            ' password is "" or Nothing.
                            If Password = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Password_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("Password")
            If str = "" Then str = "Enter Password"
            Return str
        End Get
    End Property


    Public ReadOnly Property Nationality_Label As String
        Get
            ' Nationality_Label is read from the language strings. NationalityCode_Label instead
            ' tries the user label for "NationalityCode" and falls back to the raw key.
            Return XperiosLanguage.GetLanguageString("Nationality_Label", "Nationality")
        End Get
    End Property

    Public ReadOnly Property Nationality_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Nationality_ToolTip", "Selec the Nationality")
        End Get
    End Property


    ''' <summary>
    ''' Exposes a Culture.Nationality object while the model keeps only NationalityCode. Each read
    ''' searches ZendevioNationalityList again.
    ''' </summary>
    Public Property Nationality As Culture.Nationality
        Get
            ' Design mode returns Nothing, as Country does, because there is no placeholder
            ' object.
            If IsDesignMode Then Return Nothing
            If ZendevioContactModel Is Nothing Then Return Nothing
            ' Resolves the stored NationalityCode against ZendevioNationalityList. Unknown codes
            ' read as Nothing.
            Return Culture.ZendevioNationalityList.FirstOrDefault(Function(x) x.NationalityCode = ZendevioContactModel.NationalityCode)
        End Get
        Set(value As Culture.Nationality)
            If value IsNot Nothing Then
                ' Writes the code directly and raises only NationalityCode_Formatted, marking both
                ' the model and this view model as modified.
                ZendevioContactModel.NationalityCode = value.NationalityCode
                RaisePropertyChanged("NationalityCode_Formatted")
                ZendevioContactModel.MarkAsModified()
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("NationalityCode", str) Then
                ' With no user label, the raw key "NationalityCode" becomes the label.
                str = "NationalityCode"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Hidden in Details mode when the code is empty or does not resolve.
                            If Nationality Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NationalityCode_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("NationalityCode")
            If str = "" Then str = "Enter NationalityCode"
            Return str
        End Get
    End Property


    Public ReadOnly Property NationalityCode_Formatted As String
        Get
            If Nationality Is Nothing Then Return Nothing
            ' Returns the resolved entry's Nationality text. Nationality is evaluated twice, so
            ' the list is searched twice per read.
            Return Nationality.Nationality
        End Get
    End Property


    Public ReadOnly Property DisplayLanguage_Label As String
        Get
            ' The display-language texts come from the language strings. The field itself is
            ' Language, whose user-overridable label is LanguageCode_Label.
            Return XperiosLanguage.GetLanguageString("DisplayLanguage_Label", "Display Language")
        End Get
    End Property


    Public ReadOnly Property DisplayLanguage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DisplayLanguage_ToolTip", "Select the Display Language")
        End Get
    End Property

    Public ReadOnly Property FirstLanguage_Label As String
        Get
            ' Read from the language strings. FirstLanguageCode_Label is the separate
            ' user-overridable label for the same field.
            Return XperiosLanguage.GetLanguageString("FirstLanguage_Label", "First Language")
        End Get
    End Property

    Public ReadOnly Property FirstLanguage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("FirstLanguage_ToolTip", "Select the First Language")
        End Get
    End Property

    ''' <summary>
    ''' Exposes a Culture.Language object while the model keeps only the two-letter LanguageCode.
    ''' Each read searches ZendevioSupportedLanguageList again.
    ''' </summary>
    Public Property Language As Culture.Language
        Get
            If IsDesignMode Then Return Nothing
            If ZendevioContactModel Is Nothing Then Return Nothing
            ' Resolved against ZendevioSupportedLanguageList, while FirstLanguage uses
            ' ZendevioLanguageList. A code present in only one of these lists resolves in only
            ' that property.
            Return Culture.ZendevioSupportedLanguageList.FirstOrDefault(Function(x) x.Language2Code = ZendevioContactModel.LanguageCode)
        End Get
        Set(value As Culture.Language)
            If value IsNot Nothing Then
                ' Nothing is ignored. The stored value is the two-letter code of the chosen entry.
                ZendevioContactModel.LanguageCode = value.Language2Code
                RaisePropertyChanged("LanguageCode_Formatted")
                ' Only the model is marked. Modified is not set and no PropertyModified record is
                ' made.
                ZendevioContactModel.MarkAsModified()
            End If
        End Set
    End Property

    Public ReadOnly Property LanguageCode_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("LanguageCode", str) Then
                ' With no user label, the raw key "LanguageCode" becomes the label.
                str = "LanguageCode"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property LanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LanguageCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' A LanguageCode that resolves in ZendevioLanguageList but not in
                            ' ZendevioSupportedLanguageList still hides the field here, because
                            ' only Language's list is consulted.
                            If Language Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LanguageCode_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("LanguageCode")
            If str = "" Then str = "Enter LanguageCode"
            Return str
        End Get
    End Property


    Public ReadOnly Property LanguageCode_Formatted As String
        Get
            If Language Is Nothing Then Return Nothing
            ' Returns LanguageName of the resolved entry. The check above returns Nothing when the
            ' code does not resolve.
            Return Language.LanguageName
        End Get
    End Property


    ''' <summary>
    ''' Exposes a Culture.Language object for the model's FirstLanguageCode. Each read searches
    ''' ZendevioLanguageList again.
    ''' </summary>
    Public Property FirstLanguage As Culture.Language
        Get
            If IsDesignMode Then Return Nothing
            If ZendevioContactModel Is Nothing Then Return Nothing
            ' Resolved against ZendevioLanguageList, which is a different list from the one the
            ' Language property uses.
            Return Culture.ZendevioLanguageList.FirstOrDefault(Function(x) x.Language2Code = ZendevioContactModel.FirstLanguageCode)
        End Get
        Set(value As Culture.Language)
            If value IsNot Nothing Then
                ' Stores the chosen entry's two-letter code. Nothing is ignored, so the first
                ' language cannot be cleared through this property.
                ZendevioContactModel.FirstLanguageCode = value.Language2Code
                RaisePropertyChanged("FirstLanguageCode_Formatted")
                ' Only the model is marked. Modified is not set and no change record is made, as
                ' with Language.
                ZendevioContactModel.MarkAsModified()
            End If
        End Set
    End Property

    Public ReadOnly Property FirstLanguageCode_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("FirstLanguageCode", str) Then
                str = "FirstLanguageCode"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property FirstLanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstLanguageCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Hidden in Details mode when FirstLanguageCode is empty or missing
                            ' from ZendevioLanguageList.
                            If FirstLanguage Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstLanguageCode_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("FirstLanguageCode")
            If str = "" Then str = "Enter FirstLanguageCode"
            Return str
        End Get
    End Property


    Public ReadOnly Property FirstLanguageCode_Formatted As String
        Get
            If FirstLanguage Is Nothing Then Return Nothing
            ' FirstLanguage is evaluated twice per read, so the list is searched twice.
            Return FirstLanguage.LanguageName
        End Get
    End Property


    ''' <summary>
    ''' A free-text identifier on the model. The setter marks the model and records the old value
    ''' without setting Modified. StripeCustIDTest is a separate field with its own keys, and its
    ''' setter also sets Modified.
    ''' </summary>
    Public Property StripeCustID As String
        Get
            If IsDesignMode Then Return "(StripeCustID Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.StripeCustID
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.StripeCustID
                If ChangePropertyValue(ZendevioContactModel.StripeCustID, value, "StripeCustID") Then
                    RaisePropertyChanged("StripeCustID")
                    ZendevioContactModel.MarkAsModified()
                    PropertyModified("StripeCustID", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StripeCustID_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("StripeCustID", str) Then
                str = "Stripe Cust ID"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property StripeCustID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StripeCustID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Example: with no user setting in Details mode, an empty identifier
                            ' hides the field and any stored text shows it.
                            If StripeCustID = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StripeCustID_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("StripeCustID")
            If str = "" Then str = "Enter Stripe Cust ID"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Separate from StripeCustID, with its own model member, user keys and change record name.
    ''' </summary>
    Public Property StripeCustIDTest As String
        Get
            If IsDesignMode Then Return "(StripeCustIDTest Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.StripeCustIDTest
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.StripeCustIDTest
                If ChangePropertyValue(ZendevioContactModel.StripeCustIDTest, value, "StripeCustIDTest") Then
                    RaisePropertyChanged("StripeCustIDTest")
                    ZendevioContactModel.MarkAsModified()
                    Modified = True
                    PropertyModified("StripeCustIDTest", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StripeCustIDTest_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("StripeCustIDTest", str) Then
                str = "Test Stripe Customer ID"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property StripeCustIDTest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StripeCustIDTest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If StripeCustIDTest = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StripeCustIDTest_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("StripeCustIDTest")
            If str = "" Then str = "Enter Test Stripe Customer ID"
            Return str
        End Get
    End Property


    Public Property ForcePasswordReset As Boolean Implements IZendevioContactViewModel.ForcePasswordReset
        Get
            If IsDesignMode Then Return "(ForcePasswordReset Value)"
            ' Nothing converts to False for a Boolean, so with no model the box reads unchecked.
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.ForcePasswordReset
        End Get
        Set(value As Boolean)
            ' The old value is kept as the text "True" or "False" for the change record. A Boolean
            ' cannot be Nothing, so unlike the string setters every assignment reaches
            ' ChangePropertyValue.
            Dim oldValue As String = CStr(ZendevioContactModel.ForcePasswordReset)
            If ChangePropertyValue(ZendevioContactModel.ForcePasswordReset, value, "ForcePasswordReset") Then
                RaisePropertyChanged("ForcePasswordReset")
                ZendevioContactModel.MarkAsModified()
                ' oldValue is the text "True" or "False" here, while the other setters pass the
                ' previous field value itself.
                PropertyModified("ForcePasswordReset", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ForcePasswordReset_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ForcePasswordReset", str) Then
                str = "Force Password Reset"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ForcePasswordReset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ForcePasswordReset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting this box is shown in every view mode. A Boolean has no
                    ' empty state to hide on.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ForcePasswordReset_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("ForcePasswordReset")
            If str = "" Then str = "Force user to reset the password an next sign in"
            Return str
        End Get
    End Property


    ''' <summary>
    ''' A nullable date of birth. With no model, the getter returns an empty Date?.
    ''' </summary>
    Public Property DOB As Date?
        Get
            If IsDesignMode Then Return "(DOB Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.DOB
        End Get
        Set(value As Date?)
            ' Nothing is ignored, so a date of birth cannot be cleared through this property once
            ' set.
            If value IsNot Nothing Then
                ' The old date is turned into text with CStr, which follows the current culture.
                ' It stays Nothing when no date was stored.
                Dim oldValue As String = If(ZendevioContactModel.DOB.HasValue, CStr(ZendevioContactModel.DOB.Value), Nothing)
                If ChangePropertyValue(ZendevioContactModel.DOB, value, "DOB") Then
                    RaisePropertyChanged("DOB")
                    ZendevioContactModel.MarkAsModified()
                    ' The change record therefore receives text, not a Date, for DOB.
                    PropertyModified("DOB", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("DOB", str) Then
                ' Falls back to the abbreviation "DOB" itself.
                str = "DOB"
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' Hidden in Details mode only when no date of birth is stored.
                            If DOB Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("DOB")
            If str = "" Then str = "Enter Date of Bith"
            Return str
        End Get
    End Property


    Public Property Valid As Boolean Implements IZendevioContactViewModel.Valid
        Get
            ' There is no null check here, so ZendevioContactModel must be set before Valid or
            ' ErrorDsc is read or written.
            Return ZendevioContactModel.Valid
        End Get
        Set(value As Boolean)
            ' Neither Valid nor ErrorDsc marks the model, sets Modified or passes a property name
            ' to ChangePropertyValue. Setting validation state leaves the edit tracking untouched.
            If ChangePropertyValue(ZendevioContactModel.Valid, value) Then
                RaisePropertyChanged("Valid")
            End If
        End Set
    End Property

    Public Property ErrorDsc As String Implements IZendevioContactViewModel.ErrorDsc
        Get
            Return ZendevioContactModel.ErrorDsc
        End Get
        Set(value As String)
            ' Assigning Nothing is allowed here, unlike the field setters, which ignore Nothing.
            If ChangePropertyValue(ZendevioContactModel.ErrorDsc, value) Then
                RaisePropertyChanged("ErrorDsc")
            End If
        End Set
    End Property

    Public ReadOnly Property EmailSignIn_Label As String
        Get
            ' Read from the language strings only. EmailSignIn has no user-overridable label,
            ' tooltip or visibility property in this class.
            Return XperiosLanguage.GetLanguageString("EmailSignIn_Label", "Email Sign In")
        End Get
    End Property

    Public Property EmailSignIn As String Implements IZendevioContactViewModel.EmailSignIn
        Get
            If ZendevioContactModel Is Nothing Then Return ""

            ' The first identity whose SignInType equals "emailAddress" wins. With no such
            ' identity, or with Identities Nothing, the getter falls back to the model's Email.
            ' With no model it returns "" rather than Nothing, unlike most getters here.
            Dim emailSigninIdentity = ZendevioContactModel.Identities?.Where(Function(i) i.SignInType = "emailAddress")?.FirstOrDefault

            If emailSigninIdentity IsNot Nothing Then
                ' IssuerAssignedId is returned even when it is "" or Nothing. The Email fallback
                ' applies only when no emailAddress identity exists.
                Return emailSigninIdentity.IssuerAssignedId
            End If

            Return ZendevioContactModel.Email
        End Get
        Set(value As String)
            ' The identity list is only built when Identities is Nothing. When a list already
            ' exists, with or without an emailAddress entry, the assigned value is not stored
            ' anywhere and only the modified flags below change.
            If ZendevioContactModel.Identities Is Nothing Then
                ZendevioContactModel.Identities = New List(Of ZendevioIdentity) From {
                    New ZendevioIdentity() With {
                        .SignInType = "emailAddress",
                        .IssuerAssignedId = value
                    }
                }
            End If

            ' This runs on every assignment, even when no identity was written, so any set counts
            ' the contact as changed.
            ZendevioContactModel.MarkAsModified()
            ' The setter raises no change notification for EmailSignIn or Email.
            Modified = True
        End Set
    End Property


    Public Property Email As String Implements IZendevioContactViewModel.Email
        Get
            If ZendevioContactModel Is Nothing Then Return ""
            ' Returns the model's Email as stored. Unlike EmailSignIn, the identities are not
            ' consulted.
            Return ZendevioContactModel.Email
        End Get
        Set(value As String)
            ' The model and this view model are marked as modified on every assignment, even when
            ' the email is unchanged.
            If ChangePropertyValue(ZendevioContactModel.Email, value) Then
                RaisePropertyChanged("Email")
            End If
            ZendevioContactModel.MarkAsModified()
            Modified = True
        End Set
    End Property

    ''' <summary>
    ''' Comma-joined text of the role bits, built from the Roles dictionary. ZendevioRole_Formatted
    ''' gives the " And "-joined form that users can override.
    ''' </summary>
    Public ReadOnly Property ZendevioRoleDsc As String
        Get
            ' Keeps each role whose key shares a bit with ZendevioRole, sorts the kept roles by
            ' name and joins them with commas. For example, ZendevioRole = 5 (1 + 4) gives
            ' "Administrator,Translator". The 0 "None" key can never match, so a value of 0 gives
            ' "". Bits with no entry in Roles are left out.
            Return String.Join(",", Roles.Where(Function(r) (r.Key And ZendevioRole) <> 0).OrderBy(Function(r) r.Value).Select(Function(r) r.Value))
        End Get
    End Property


    Public Property ZendevioRole_Administrator As Boolean
        Get
            ' When InNoAdminMode is set the mask is 0, so this reads False even if the
            ' Administrator bit is stored. Otherwise the mask is -1, which keeps every bit. Only
            ' the getter is masked; the setter below still writes the bit.
            Return (ZendevioRole And ZendevioContactModel.ZendevioRoleEnum.Administrator And If(InNoAdminMode, 0, -1)) <> 0
        End Get
        Set(value As Boolean)
            If value Then
                ' Or sets the Administrator bit and And Not clears it, leaving the other role bits
                ' as they are. The write goes through ZendevioRole, which does the change
                ' tracking.
                ZendevioRole = ZendevioRole Or ZendevioContactModel.ZendevioRoleEnum.Administrator
            Else
                ' Example: if the Administrator flag is 1 and ZendevioRole is 7, clearing gives 7
                ' And Not 1 = 6, so the other two bits stay set.
                ZendevioRole = ZendevioRole And Not ZendevioContactModel.ZendevioRoleEnum.Administrator
            End If
            ' ZendevioRole has already raised its own name and ZendevioRole_Formatted by this
            ' point.
            RaisePropertyChanged("ZendevioRole_Administrator")
        End Set
    End Property

    ''' <summary>
    ''' Unlike ZendevioRole_Administrator, the Moderator getter has no InNoAdminMode mask, so it
    ''' reflects the bit that ZendevioRole returns.
    ''' </summary>
    Public Property ZendevioRole_Moderator As Boolean
        Get
            Return (ZendevioRole And ZendevioContactModel.ZendevioRoleEnum.Moderator) <> 0
        End Get
        Set(value As Boolean)
            If value Then
                ' Or sets the Moderator bit and And Not clears it, leaving the other roles
                ' unchanged. Tracking happens in the ZendevioRole setter.
                ZendevioRole = ZendevioRole Or ZendevioContactModel.ZendevioRoleEnum.Moderator
            Else
                ZendevioRole = ZendevioRole And Not ZendevioContactModel.ZendevioRoleEnum.Moderator
            End If
            ' ZendevioRole's setter does not raise this name, so it is raised here.
            RaisePropertyChanged("ZendevioRole_Moderator")
        End Set
    End Property

    Public Property ZendevioRole_Translator As Boolean
        Get
            ' Tests the Translator flag of the value ZendevioRole returns, which is 0 in design
            ' mode and with no model.
            Return (ZendevioRole And ZendevioContactModel.ZendevioRoleEnum.Translator) <> 0
        End Get
        Set(value As Boolean)
            If value Then
                ' Or sets the Translator bit and And Not clears it, leaving the other roles
                ' unchanged. Tracking happens in the ZendevioRole setter.
                ZendevioRole = ZendevioRole Or ZendevioContactModel.ZendevioRoleEnum.Translator
            Else
                ZendevioRole = ZendevioRole And Not ZendevioContactModel.ZendevioRoleEnum.Translator
            End If
            RaisePropertyChanged("ZendevioRole_Translator")
        End Set
    End Property


    Public ReadOnly Property ZendevioLanguageDsc As String
        Get
            ' Keeps each language whose key shares a bit with ZendevioLanguage, sorted by name and
            ' joined with commas. For example, 6 (French 2 + German 4) gives "French,German", and
            ' 65537 (Spanish 1 + Welsh 65536) gives "Spanish,Welsh". A value of 0 gives "" because
            ' the "None" key cannot match.
            Return String.Join(",", Languages.Where(Function(l) (l.Key And ZendevioLanguage) <> 0).OrderBy(Function(l) l.Value).Select(Function(l) l.Value))
        End Get
    End Property

    ''' <summary>
    ''' A new dictionary is built on every read. Each non-zero key is a single bit, from 1 up to
    ''' 65536 (bits 0 to 16). Entry order does not matter because ZendevioLanguageDsc sorts by name.
    ''' A new language needs an unused power of two that is also the bit it sets in the stored
    ''' ZendevioLanguage value.
    ''' </summary>
    Public Shared ReadOnly Property Languages As Dictionary (Of Integer, String)
        Get
            Return New Dictionary(Of Integer, String) From {
                {0, "None"},
                {1, "Spanish"},
                {1024, "Italian"},
                {128, "Finnish"},
                {16, "Danish"},
                {16384, "Russian"},
                {2, "French"},
                {2048, "Japanese"},
                {256, "Hindi"},
                {32, "Dutch"},
                {32768, "Swedish"},
                {4, "German"},
                {4096, "Norwegian"},
                {512, "Icelandic"},
                {64, "Estonian"},
                {65536, "Welsh"},
                {8, "Chinese"},
                {8192, "Punjabi"}
            }
        End Get
    End Property


    ''' <summary>
    ''' Keys are tested bit by bit against ZendevioRole, so each must be the bit its role sets in
    ''' that field. Organisation has no entry here, so ZendevioRoleDsc never names it, although
    ''' ZendevioRole_Formatted does.
    ''' </summary>
    Public Shared ReadOnly Property Roles As Dictionary(Of Integer, String)
        Get
            ' With keys 1, 2 and 4, ZendevioRoleDsc turns a stored 3 into
            ' "Administrator,Moderator" and a stored 6 into "Moderator,Translator". A bit of 8 or
            ' above matches no key and adds nothing.
            Return New Dictionary(Of Integer, String) From {
                {0, "None"},
                {1, "Administrator"},
                {2, "Moderator"},
                {4, "Translator"}
            }
        End Get
    End Property

    ''' <summary>
    ''' Backing store for Thumbnail. It is Nothing until an image is assigned.
    ''' </summary>
    Private m_Thumbnail As Byte()

    ''' <summary>
    ''' The image is held only in this view model's field, not on ZendevioContactModel, and the
    ''' model is not marked as modified by it.
    ''' </summary>
    Public Property Thumbnail() As Byte() Implements IZendevioContactViewModel.Thumbnail
        Get
            Return m_Thumbnail
        End Get
        Set(ByVal value As Byte())
            If ChangePropertyValue(
                m_Thumbnail,
                value) Then

                RaisePropertyChanged("Thumbnail")
                Modified = True
                Modified = True
                ' Flags that a new image was assigned since the flag was last cleared. Only the
                ' constructor sets it back to False.
                NewThumbnail = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts False both here and in the constructor. Within this class only the Thumbnail setter
    ''' sets it True, and other code can reset it through the public setter.
    ''' </summary>
    Private _NewThumbnail As Boolean = False
    Public Property NewThumbnail As Boolean Implements IZendevioContactViewModel.NewThumbnail
        Get
            Return _NewThumbnail
        End Get
        Set(value As Boolean)
            ' This setter raises no change notification and does not set Modified.
            _NewThumbnail = value
        End Set
    End Property

    ''' <summary>
    ''' Backing store for NewSignInEmail. It is Nothing until a value is assigned.
    ''' </summary>
    Private m_NewSignInEmail As String

    ''' <summary>
    ''' The pending sign-in email is held only here. Setting it touches neither the model's Email
    ''' nor its Identities.
    ''' </summary>
    Public Property NewSignInEmail() As String Implements IZendevioContactViewModel.NewSignInEmail
        Get
            Return m_NewSignInEmail
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(
                m_NewSignInEmail,
                value) Then

                ' Only the name is raised and Modified set. The model is neither marked nor given
                ' a change record.
                RaisePropertyChanged("NewSignInEmail")
                Modified = True
            End If
        End Set
    End Property

    Public Property acs_user_id As String
        Get
            If IsDesignMode Then Return "(acs_user_id Value)"
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.acs_user_id
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim oldValue = ZendevioContactModel.acs_user_id
                If ChangePropertyValue(ZendevioContactModel.acs_user_id, value, "acs_user_id") Then
                    RaisePropertyChanged("acs_user_id")
                End If
                ' For this field the model is marked and the change is recorded on every non-null
                ' assignment, even when ChangePropertyValue reports no change. In that case
                ' oldValue equals the new value.
                ZendevioContactModel.MarkAsModified()
                Modified = True
                PropertyModified("acs_user_id", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastLoggedIn_Formatted As String
        Get
            Dim str As String = ""
            ' Gives "" when the user has a formatted value, which is then returned, or when no
            ' date is stored.
            If Not UserGetFormattedValue("LastLoggedIn", str) AndAlso LastLoggedIn.HasValue Then
                ' Two-digit day, abbreviated month name from the current UI culture, then
                ' two-digit year, joined with hyphens.
                str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastLoggedIn)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblZendevioContact", "LastLoggedIn")>
    Public Property LastLoggedIn() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            If ZendevioContactModel Is Nothing Then Return Nothing

            ' Returns the stored Date? unchanged; an empty value stays Nothing.
            Return If(ZendevioContactModel.LastLoggedIn, Nothing)
        End Get
        Set(ByVal value As Date?)
            ' With no model, the assignment is dropped without any change record.
            If ZendevioContactModel Is Nothing Then Exit Property

            ' Captured before ChangePropertyValue writes, so PropertyModified receives the
            ' previous nullable date.
            Dim oldValue = ZendevioContactModel.LastLoggedIn

            ' The named PropertyName argument carries the same name that the string setters pass
            ' as their positional third argument.
            If ChangePropertyValue(ZendevioContactModel.LastLoggedIn, value, PropertyName:="LastLoggedIn") Then
                RaisePropertyChanged("LastLoggedIn")
                ' The formatted text and the Details-mode visibility both depend on this date, so
                ' they are refreshed together with it.
                RaisePropertyChanged("LastLoggedIn_Formatted")
                RaisePropertyChanged("LastLoggedIn_Visible")
                ZendevioContactModel.MarkAsModified()
                Modified = True
                PropertyModified("LastLoggedIn", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastLoggedIn_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("LastLoggedIn", str) Then
                ' Unlike the plain text fields, the fallback label here is itself looked up in the
                ' language strings.
                str = XperiosLanguage.GetLanguageString("LastLoggedIn", "Last Logged In")
            End If
            Return str
        End Get
    End Property

    Public Property [LastLoggedIn_IsChecked] As Boolean
        Get
            ' The box is checked exactly when LastLoggedIn holds a date. With no model,
            ' LastLoggedIn reads Nothing, so the box reads unchecked.
            Return Me.LastLoggedIn IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.LastLoggedIn IsNot Nothing
            ' Checking stores today's local date at midnight; unchecking stores an empty Date?.
            ' Checking a box that is already checked replaces the stored date with today.
            Me.LastLoggedIn = If(value, New Date?(DateTime.Now().Date()), New Date?())
            ' LastLoggedIn's setter raises the date, its formatted text and its visibility, but
            ' not this name, so it is raised here.
            RaisePropertyChanged("LastLoggedIn_IsChecked")
            ' Raised here as well because unchecking a box whose date is already empty makes no
            ' change in the date setter, which then raises nothing.
            RaisePropertyChanged("LastLoggedIn_Visible")
            ' The assignment above already went through the LastLoggedIn setter and its own change
            ' record. This line records the checkbox as well, with a Boolean old value.
            PropertyModified("LastLoggedIn_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property [LastLoggedIn_Visible] As Boolean
        Get
            ' The user visibility key is "LastLoggedIn", the same key used for this field's label
            ' and tooltip.
            Select Case UserCodeCheckVisibility("LastLoggedIn")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' In Details mode the field is hidden until a date is stored.
                            If Me.LastLoggedIn Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastLoggedIn_ToolTip As String
        Get
            Dim str As String = UserDefinedToolTip("LastLoggedIn")
            ' Unlike the plain text fields, the fallback tooltip is itself a language-string
            ' lookup with the key "LastLoggedIn_ToolTip".
            If str = "" Then str = XperiosLanguage.GetLanguageString("LastLoggedIn_ToolTip", "Enter Last Logged In")
            Return str
        End Get
    End Property


    ''' <summary>
    ''' The record's Guid identifier, exposed through IZendevioContactViewModel.
    ''' </summary>
    <VSEditor("tblZendevioContact", "ZendevioID")>
    Public Property ZendevioID() As Guid Implements IZendevioContactViewModel.ZendevioID
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ZendevioContactModel Is Nothing Then Return Nothing
            Return ZendevioContactModel.ZendevioID
        End Get
        Set(ByVal value As Guid)
            ' With no model, the assignment is dropped.
            If ZendevioContactModel Is Nothing Then Exit Property

            ' Captured before the write, so PropertyModified receives the previous identifier.
            Dim oldValue = ZendevioContactModel.ZendevioID

            If ChangePropertyValue(ZendevioContactModel.ZendevioID, value, PropertyName:="ZendevioID") Then
                RaisePropertyChanged("ZendevioID")
                ZendevioContactModel.MarkAsModified()
                Modified = True
                PropertyModified("ZendevioID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ZendevioID", str) Then
                ' The fallback uses the language key "ZendevioID", without a _Label suffix.
                str = XperiosLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property [ZendevioID_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' With no user setting, the ID is shown in every view mode, including
                        ' Details.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ZendevioID_ToolTip] As String
        Get
            Dim str As String = UserDefinedToolTip("ZendevioID")
            If str = "" Then str = XperiosLanguage.GetLanguageString("ZendevioID_ToolTip", "Enter Zendevio ID")
            Return str
        End Get
    End Property


    ''' <summary>
    ''' Builds the list from the enum flags in a fixed order (Spanish, Italian, Finnish, Danish,
    ''' Russian, French and so on) joined with " And ". This is neither by name nor by bit value.
    ''' With Spanish and Italian set this gives "Spanish And Italian", while ZendevioLanguageDsc
    ''' gives "Italian,Spanish".
    ''' </summary>
    Public ReadOnly Property ZendevioLanguage_Formatted As String
        Get
            ' Each two-letter constant is bound to one enum flag. The If blocks below test them in
            ' a fixed order that follows neither name nor bit value.
            Const cf = ZendevioContactModel.ZendevioLanguageEnum.Chinese
            Const Df = ZendevioContactModel.ZendevioLanguageEnum.Danish
            Const Dn = ZendevioContactModel.ZendevioLanguageEnum.Dutch
            Const Es = ZendevioContactModel.ZendevioLanguageEnum.Estonian
            Const Fn = ZendevioContactModel.ZendevioLanguageEnum.Finnish
            Const Fr = ZendevioContactModel.ZendevioLanguageEnum.French
            Const Gr = ZendevioContactModel.ZendevioLanguageEnum.German
            Const Hi = ZendevioContactModel.ZendevioLanguageEnum.Hindi
            Const Ic = ZendevioContactModel.ZendevioLanguageEnum.Icelandic
            Const It = ZendevioContactModel.ZendevioLanguageEnum.Italian
            Const Jp = ZendevioContactModel.ZendevioLanguageEnum.Japanese
            Const Nr = ZendevioContactModel.ZendevioLanguageEnum.Norwegian
            Const Pn = ZendevioContactModel.ZendevioLanguageEnum.Punjabi
            Const Su = ZendevioContactModel.ZendevioLanguageEnum.Spanish
            Const Ru = ZendevioContactModel.ZendevioLanguageEnum.Russian
            Const Sv = ZendevioContactModel.ZendevioLanguageEnum.Swedish
            Const Wl = ZendevioContactModel.ZendevioLanguageEnum.Welsh
            Const No = ZendevioContactModel.ZendevioLanguageEnum.None

            Dim str As String = ""
            ' When the user has a formatted value for this field, that text is returned as is and
            ' the flag list is skipped.
            If Not UserGetFormattedValue("ZendevioLanguage", str) Then
                ' (x And None) can only be non-zero if None has a non-zero value, so a stored 0
                ' yields "" rather than "None".
                If (ZendevioLanguage And No) <> 0 Then
                    ' The separator is added only when str already holds text, so the first name
                    ' has no leading " And ". Example: with Spanish, Italian and French set, the
                    ' result is "Spanish And Italian And French".
                    If str <> "" Then str += " And "
                    str += "None"
                End If
                If (ZendevioLanguage And Su) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Spanish"
                End If
                If (ZendevioLanguage And It) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Italian"
                End If
                If (ZendevioLanguage And Fn) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Finnish"
                End If
                If (ZendevioLanguage And Df) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Danish"
                End If
                If (ZendevioLanguage And Ru) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Russian"
                End If
                If (ZendevioLanguage And Fr) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "French"
                End If
                If (ZendevioLanguage And Jp) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Japanese"
                End If
                If (ZendevioLanguage And Hi) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Hindi"
                End If
                If (ZendevioLanguage And Dn) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Dutch"
                End If
                If (ZendevioLanguage And Sv) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Swedish"
                End If
                If (ZendevioLanguage And Gr) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "German"
                End If
                If (ZendevioLanguage And Nr) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Norwegian"
                End If
                If (ZendevioLanguage And Ic) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Icelandic"
                End If
                If (ZendevioLanguage And Es) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Estonian"
                End If
                If (ZendevioLanguage And Wl) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Welsh"
                End If
                If (ZendevioLanguage And cf) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Chinese"
                End If
                ' Punjabi is tested last, so when it is set it always ends the list.
                If (ZendevioLanguage And Pn) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Punjabi"
                End If
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblZendevioContact", "ZendevioLanguage")>
    Public Property ZendevioLanguage() As Integer
        Get
            ' Design mode and a missing model both read as 0. ZendevioLanguage_Formatted turns 0
            ' into "", and ZendevioLanguage_Visible treats it as empty in Details mode.
            If IsDesignMode Then Return 0
            If ZendevioContactModel Is Nothing Then Return 0
            Return ZendevioContactModel.ZendevioLanguage
        End Get
        Set(ByVal value As Integer)
            ' With no model the assignment is dropped, unlike the string setters, which read the
            ' model directly.
            If ZendevioContactModel Is Nothing Then Exit Property

            ' Captured before the write, so PropertyModified receives the previous bit value.
            Dim oldValue = ZendevioContactModel.ZendevioLanguage

            If ChangePropertyValue(ZendevioContactModel.ZendevioLanguage, value, PropertyName:="ZendevioLanguage") Then
                RaisePropertyChanged("ZendevioLanguage")
                ' The formatted list is built from this value, so it is refreshed with every
                ' change.
                RaisePropertyChanged("ZendevioLanguage_Formatted")
                ZendevioContactModel.MarkAsModified()
                Modified = True
                PropertyModified("ZendevioLanguage", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioLanguage_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ZendevioLanguage", str) Then
                ' The fallback uses the language key "ZendevioLanguage", without a _Label suffix.
                str = XperiosLanguage.GetLanguageString("ZendevioLanguage", "Zendevio Language")
            End If
            Return str
        End Get
    End Property


    Public ReadOnly Property [ZendevioLanguage_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' In Details mode the field is hidden while no language bit is set.
                            If Me.ZendevioLanguage = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ZendevioLanguage_None_Visible] As Boolean
        Get
            ' Each language checkbox has its own user key of the form "ZendevioLanguage_<Name>".
            ' With no setting, the checkbox is shown in every view mode regardless of the value.
            Select Case UserCodeCheckVisibility("ZendevioLanguage_None")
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

    Public ReadOnly Property [ZendevioLanguage_Spanish_Visible] As Boolean
        Get
            ' Same rule as ZendevioLanguage_None_Visible, with the key "ZendevioLanguage_Spanish".
            ' The stored bits play no part, so this checkbox shows even when the Spanish bit is
            ' clear.
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Spanish")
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

    Public ReadOnly Property [ZendevioLanguage_Italian_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Italian")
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

    Public ReadOnly Property [ZendevioLanguage_Finnish_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Finnish")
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

    Public ReadOnly Property [ZendevioLanguage_Danish_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Danish")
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

    Public ReadOnly Property [ZendevioLanguage_Russian_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Russian")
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

    Public ReadOnly Property [ZendevioLanguage_French_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_French")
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

    Public ReadOnly Property [ZendevioLanguage_Japanese_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Japanese")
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

    Public ReadOnly Property [ZendevioLanguage_Hindi_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Hindi")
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

    Public ReadOnly Property [ZendevioLanguage_Dutch_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Dutch")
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

    Public ReadOnly Property [ZendevioLanguage_Swedish_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Swedish")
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

    Public ReadOnly Property [ZendevioLanguage_German_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_German")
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

    Public ReadOnly Property [ZendevioLanguage_Norwegian_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Norwegian")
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

    Public ReadOnly Property [ZendevioLanguage_Icelandic_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Icelandic")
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

    Public ReadOnly Property [ZendevioLanguage_Estonian_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Estonian")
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

    Public ReadOnly Property [ZendevioLanguage_Welsh_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Welsh")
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

    Public ReadOnly Property ZendevioLanguage_Chinese_Visible As Boolean
        Get
            ' The Chinese and Punjabi visibility properties are declared without brackets. In VB
            ' the brackets around the other names change nothing.
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Chinese")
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

    Public ReadOnly Property ZendevioLanguage_Punjabi_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Punjabi")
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


    Public ReadOnly Property [ZendevioLanguage_ToolTip] As String
        Get
            Dim str As String = UserDefinedToolTip("ZendevioLanguage")
            ' The fallback tooltip is read from the language strings with the key
            ' "ZendevioLanguage_ToolTip".
            If str = "" Then str = XperiosLanguage.GetLanguageString("ZendevioLanguage_ToolTip", "Enter Zendevio Language")
            Return str
        End Get
    End Property


    Public ReadOnly Property ZendevioRole_Formatted As String
        Get
            ' Local aliases for the role flags, used only by the tests below.
            Const Ad = ZendevioContactModel.ZendevioRoleEnum.Administrator
            Const Ms = ZendevioContactModel.ZendevioRoleEnum.Moderator
            Const Ts = ZendevioContactModel.ZendevioRoleEnum.Translator
            Const No = ZendevioContactModel.ZendevioRoleEnum.None

            Dim str As String = ""
            If Not UserGetFormattedValue("ZendevioRole", str) Then
                ' The None test works the same way as in ZendevioLanguage_Formatted: with a zero
                ' None flag it never adds "None", and a role value of 0 formats as "".
                If (ZendevioRole And No) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "None"
                End If
                ' Example: with Administrator and Translator set, this gives "Administrator And
                ' Translator", while ZendevioRoleDsc gives "Administrator,Translator" for the same
                ' value.
                If (ZendevioRole And Ad) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Administrator"
                End If
                If (ZendevioRole And Ms) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Moderator"
                End If
                If (ZendevioRole And Ts) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Translator"
                End If
                ' Organisation is tested directly on the enum. It has no entry in the Roles
                ' dictionary.
                If (ZendevioRole And ZendevioContactModel.ZendevioRoleEnum.Organisation) <> 0 Then
                    If str <> "" Then str += " And "
                    str += "Organisation"
                End If
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' The role bit field as an Integer. Reads return 0 in design mode and with no model, and
    ''' writes are dropped with no model.
    ''' </summary>
    <VSEditor("tblZendevioContact", "ZendevioRole")>
    Public Property ZendevioRole() As Integer
        Get
            If IsDesignMode Then Return 0
            If ZendevioContactModel Is Nothing Then Return 0
            Return ZendevioContactModel.ZendevioRole
        End Get
        Set(ByVal value As Integer)
            If ZendevioContactModel Is Nothing Then Exit Property

            ' Captured before the write, so the change record holds the whole previous bit value.
            Dim oldValue = ZendevioContactModel.ZendevioRole

            ' The role checkboxes above write through here, so every role change is recorded under
            ' "ZendevioRole" with the whole previous bit value.
            If ChangePropertyValue(ZendevioContactModel.ZendevioRole, value, PropertyName:="ZendevioRole") Then
                RaisePropertyChanged("ZendevioRole")
                ' ZendevioRole_Formatted is raised here, but ZendevioRoleDsc and the role checkbox
                ' names are not. Each checkbox setter raises its own name afterwards.
                RaisePropertyChanged("ZendevioRole_Formatted")
                ZendevioContactModel.MarkAsModified()
                Modified = True
                PropertyModified("ZendevioRole", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioRole_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ZendevioRole", str) Then
                ' The fallback uses the language key "ZendevioRole", without a _Label suffix.
                str = XperiosLanguage.GetLanguageString("ZendevioRole", "Zendevio Role")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property [ZendevioRole_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' In Details mode the field is hidden while no role bit is set.
                            If Me.ZendevioRole = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [ZendevioRole_None_Visible] As Boolean
        Get
            ' Each role checkbox has its own user key of the form "ZendevioRole_<Name>". With no
            ' setting, it is shown in every view mode.
            Select Case UserCodeCheckVisibility("ZendevioRole_None")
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

    Public ReadOnly Property [ZendevioRole_Administrator_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Administrator")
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

    Public ReadOnly Property [ZendevioRole_Moderator_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Moderator")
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

    Public ReadOnly Property [ZendevioRole_Translator_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Translator")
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

    Public ReadOnly Property [ZendevioRole_Organisation_Visible] As Boolean
        Get
            ' Organisation has its own visibility key, matching its separate test in
            ' ZendevioRole_Formatted, although it has no entry in Roles.
            Select Case UserCodeCheckVisibility("ZendevioRole_Organisation")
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


    Public ReadOnly Property [ZendevioRole_ToolTip] As String
        Get
            Dim str As String = UserDefinedToolTip("ZendevioRole")
            If str = "" Then str = XperiosLanguage.GetLanguageString("ZendevioRole_ToolTip", "1-Administrator, 2-Moderator  ")
            Return str
        End Get
    End Property


    Public ReadOnly Property TermsAndConditionsAgreed_Formatted As String
        Get
            Dim str As String = ""
            ' Same day-month-year pattern as LastLoggedIn_Formatted. The result is "" when no date
            ' is stored or when the user has a formatted value.
            If Not UserGetFormattedValue("TermsAndConditionsAgreed", str) AndAlso TermsAndConditionsAgreed.HasValue Then
                str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TermsAndConditionsAgreed)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblZendevioContact", "TermsAndConditionsAgreed")>
    Public Property TermsAndConditionsAgreed() As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            If ZendevioContactModel Is Nothing Then Return Nothing

            ' Returns the stored Date? unchanged, so an empty value stays Nothing.
            Return If(ZendevioContactModel.TermsAndConditionsAgreed, Nothing)
        End Get
        Set(ByVal value As Date?)
            If ZendevioContactModel Is Nothing Then Exit Property

            ' Captured before the write, so PropertyModified receives the previous nullable date.
            Dim oldValue = ZendevioContactModel.TermsAndConditionsAgreed

            If ChangePropertyValue(ZendevioContactModel.TermsAndConditionsAgreed, value, PropertyName:="TermsAndConditionsAgreed") Then
                RaisePropertyChanged("TermsAndConditionsAgreed")
                ' The formatted text and the Details-mode visibility depend on this date, so they
                ' are raised together with it.
                RaisePropertyChanged("TermsAndConditionsAgreed_Formatted")
                RaisePropertyChanged("TermsAndConditionsAgreed_Visible")
                ZendevioContactModel.MarkAsModified()
                Modified = True
                PropertyModified("TermsAndConditionsAgreed", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermsAndConditionsAgreed_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("TermsAndConditionsAgreed", str) Then
                ' Falls back to a language-string lookup with the key "TermsAndConditionsAgreed".
                ' TandCAgreed_Label reads a different key.
                str = XperiosLanguage.GetLanguageString("TermsAndConditionsAgreed", "Terms And Conditions Agreed")
            End If
            Return str
        End Get
    End Property


    Public Property [TermsAndConditionsAgreed_IsChecked] As Boolean
        Get
            ' The box is checked exactly when an agreement date is stored. With no model the date
            ' reads Nothing, so the box reads unchecked.
            Return Me.TermsAndConditionsAgreed IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.TermsAndConditionsAgreed IsNot Nothing
            ' Checking stores today's local date at midnight and unchecking clears it. The
            ' assignment is tracked by the TermsAndConditionsAgreed setter, and the checkbox is
            ' recorded separately below.
            Me.TermsAndConditionsAgreed = If(value, New Date?(DateTime.Now().Date()), New Date?())
            ' The date setter does not raise this name, so it is raised here.
            RaisePropertyChanged("TermsAndConditionsAgreed_IsChecked")
            ' Raised here too, because unchecking an already empty date changes nothing in the
            ' date setter, which then raises nothing.
            RaisePropertyChanged("TermsAndConditionsAgreed_Visible")
            ' This record holds a Boolean old value, while the date setter's own record holds the
            ' old date.
            PropertyModified("TermsAndConditionsAgreed_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property [TermsAndConditionsAgreed_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermsAndConditionsAgreed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            ' In Details mode the field is hidden until an agreement date is
                            ' stored.
                            If Me.TermsAndConditionsAgreed Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property [TermsAndConditionsAgreed_ToolTip] As String
        Get
            Dim str As String = UserDefinedToolTip("TermsAndConditionsAgreed")
            ' The fallback tooltip comes from the language key "TermsAndConditionsAgreed_ToolTip".
            If str = "" Then str = XperiosLanguage.GetLanguageString("TermsAndConditionsAgreed_ToolTip", "Enter Terms And Conditions Agreed")
            Return str
        End Get
    End Property


    Public Sub New()
        ' A fresh view model starts with no pending new thumbnail.
        NewThumbnail = False
    End Sub


    ''' <summary>
    ''' With a space, this takes the first A–Z letter of the whole text plus the first A–Z letter
    ''' after the first space. For example, "Display Language" gives "DL", and "Year 7" gives "Y"
    ''' because nothing after the space is a letter. A Nothing Description throws on IndexOf.
    ''' </summary>
    Public Function GetAbbreviation(Description As String) As String
        ' Only the first space counts and later spaces are ignored, so "Set Display Language"
        ' gives "SD".
        Dim index As Integer = Description.IndexOf(" ")
        If index >= 0 Then
            ' Substring starts at the space itself. The space is not a letter, so the scan moves
            ' past it.
            Return GetFirstAbbrvChar(Description) & GetFirstAbbrvChar(Description.Substring(index))
        Else
            ' With no space, the result is the first letter upper-case plus the next letter
            ' lower-case. For example, "French" gives "Fr".
            Return GetFirstDoubleAbbrvChar(Description)
        End If
    End Function

    ''' <summary>
    ''' Returns the first character that falls in A–Z after upper-casing, or "" if there is none.
    ''' Digits, punctuation and letters outside A–Z are passed over.
    ''' </summary>
    Private Function GetFirstAbbrvChar(Dsc As String) As String
        Dim str As String = ""
        ' ToUpper without arguments uses the current culture. A letter such as "é" upper-cases to
        ' a character outside A–Z and is skipped.
        For Each letr As Char In Dsc.ToUpper.ToCharArray
            Select Case letr
                Case "A"c To "Z"c
                    ' The Char is widened to a one-character string.
                    str = letr
                    Exit For
            End Select
        Next
        Return str
    End Function


    ''' <summary>
    ''' Used for single-word descriptions. A Nothing Dsc compares equal to "" in VB, so this
    ''' function returns "" rather than throwing, although GetAbbreviation itself throws on Nothing
    ''' first.
    ''' </summary>
    Private Function GetFirstDoubleAbbrvChar(Dsc As String) As String
        Dim str As String = ""
        ' An empty string skips the loop and returns "".
        If Dsc <> "" Then
            ' The upper bound is -1 for a one-character string, so the loop does not run and "" is
            ' returned. Otherwise only index 0 is tested, so "X" gives "" and "3D" gives "".
            For index As Integer = 0 To (If(Dsc.Length = 1, -1, 0))
                ' ToCharArray(index, 1) returns a one-element array holding the upper-cased
                ' character at index.
                Dim letr As Char() = Dsc.ToUpper.ToCharArray(index, 1)
                Select Case letr
                    Case "A" To "Z"
                        ' The second character comes from the first A–Z letter in the rest of the
                        ' text, lower-cased. For example, "A-b" gives "Ab".
                        str = New String(letr) & GetFirstAbbrvChar(Dsc.Substring(index + 1)).ToLower
                        Exit For
                End Select
            Next
        End If
        Return str
    End Function

End Class
