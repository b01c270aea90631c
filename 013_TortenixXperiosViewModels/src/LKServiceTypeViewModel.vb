' Turns a service type record fetched from the server into bindable properties for a UI.
' EnsureItemLoadedAsync fetches the record through ServiceTypeProxy and stores it through the
' LKServiceTypeModel setter. From then on every getter reads that one shared model, and nothing
' here caches a value, so each read reflects the model as it stands at that moment. Until a load
' succeeds, or whenever Bootstrapper.IsDesignMode is set, the value getters return fixed design
' values, and the visibility and formatting getters, which call the value getters, derive their
' answers from those values. The members at the end combine ServiceTypeCategory and Archive into a
' display name, an icon code, a category text and selection flags.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for one service type record. The record is held in the base class's LKBaseModel
''' and exposed typed through LKServiceTypeModel. Each field has a value property read from the
''' model, a _Label property and a _Visible property, and coded, numeric or date fields also
''' have a _Formatted property. User code hooks in the base class are consulted first for
''' labels, formatted text and visibility.
''' </summary>
Public Class LKServiceTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKServiceTypeViewModel

    ''' <summary>
    ''' Typed view of LKBaseModel. The getter uses DirectCast, so it throws InvalidCastException
    ''' if the base holds a model of another type, while Nothing passes through as Nothing.
    ''' </summary>
    Public Property LKServiceTypeModel As LKServiceTypeModel Implements ILKServiceTypeViewModel.LKServiceTypeModel
        Get
            ' Outside design mode every value getter calls this getter first, inside its Is
            ' Nothing guard. A model of the wrong class therefore makes all of them throw, instead
            ' of returning their design values, because the cast runs before the Is Nothing test
            ' can succeed.
            Return DirectCast(LKBaseModel, LKServiceTypeModel)
        End Get
        Set(value As LKServiceTypeModel)
            ' Assigning Nothing clears the record. The value getters then fall back to their
            ' design values, and the next call to EnsureItemLoadedAsync fetches the record again,
            ' because that method tests this property for Nothing.
            LKBaseModel = value
            ' Only the LKServiceTypeModel name is raised here. The value properties below read
            ' through this property on every get.
            RaisePropertyChanged("LKServiceTypeModel")
        End Set
    End Property
    ''' <summary>
    ''' Overrides the base ID with the loaded record's ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a model that has not been loaded yet both give a fixed
            ' placeholder instead of throwing. This lets bindings be evaluated before
            ' EnsureItemLoadedAsync has finished. The same guard opens every value property
            ' below.
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' The literal is parsed again on every read, and the same text parsed the same way
                ' is LedgerCode's design value, so in design mode ID and LedgerCode read
                ' identical.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This is the model's own ID. Nothing here compares it with the ID that
            ' EnsureItemLoadedAsync was given, so a record loaded for one ID keeps reporting that
            ' ID after later calls that pass other IDs.
            Return LKServiceTypeModel.ID
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            ' Starts as an empty string so the variable is assigned before it is handed to
            ' UserGetLabelDsc. When that call returns False, the next step overwrites it with the
            ' language lookup, so any text the hook left in it is discarded.
            Dim result As String = ""
            ' A user-defined label for the field key takes precedence. Otherwise the localized
            ' string for that key is used, with the English text as its default. Every _Label
            ' property follows this pattern, and the key is the field name.
            If Not UserGetLabelDsc("ServiceType", result) Then
                ' When neither a user label nor a language string exists for this key, the text is
                ' "Service Type". ServiceTypeDsc_Label uses the same default for a different key,
                ' so those two labels read the same by default.
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            ' Nothing is cached. Every read of the label calls both lookups again, so a changed
            ' language or user label appears on the next read once the binding asks for it.
            Return result
        End Get
    End Property
    ''' <summary>
    ''' There is no ServiceType value property in this class, so this flag and ServiceType_Label
    ''' exist only for the key "ServiceType" and have no field value to test.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Hide gives False, Show gives True and Notspecified gives True for this field.
            ' Any other result of UserCodeCheckVisibility gives False. A field whose
            ' Notspecified branch has no further test is shown unless user code says
            ' otherwise.
            Select Case UserCodeCheckVisibility("ServiceType")
                ' Hide from user code wins over any field value, so a field with data can still be
                ' hidden by user code.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show forces the field visible even where a value test on the Notspecified
                    ' branch would have hidden it.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' A CheckVisibilityEnum member other than Hide, Show and Notspecified lands
                    ' here. If that enum gains a member, every visibility getter here hides its
                    ' field for it until the getter handles that member.
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Besides its own binding, this value feeds ServiceTypeDsc_Visible and serves as the fallback
    ''' in DisplayName, so its design text "(ServiceTypeDsc Value)" can also appear as the display
    ''' name.
    ''' </summary>
    Public ReadOnly Property ServiceTypeDsc As String Implements ILKServiceTypeViewModel.ServiceTypeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' A Nothing description is passed on unchanged. DisplayName then returns Nothing
            ' whenever GetDisplayName also gives an empty result, because its fallback is this
            ' value and nothing further.
            Return LKServiceTypeModel.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceTypeDsc", result) Then
                ' The default English text "Service Type" is identical to ServiceType_Label's. The
                ' two labels differ only once user code or a language string for one of the two
                ' keys supplies other text.
                result = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            ' The key "ServiceTypeDsc" is separate from "ServiceType", so user code can hide the
            ' description while keeping the other field shown, or the reverse.
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty description hides the field. The VB =
                    ' operator treats Nothing as an empty string, so a Nothing value hides it
                    ' too. Without a loaded model the placeholder text is non-empty, so the
                    ' field is shown. Every text field below uses the same test.
                    If ServiceTypeDsc = "" Then Return False
                    ' Reached only for a description that is neither Nothing nor "". A single
                    ' space counts as non-empty and keeps the field shown, because no trimming
                    ' happens before the comparison.
                    Return True
                Case Else
                    ' As in every visibility getter here, an unlisted result from user code hides
                    ' the description even when it has text.
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Each text field's design value names its own property, such as "(ServiceTypeTitle Value)",
    ''' so in design mode every bound text field shows a different string.
    ''' </summary>
    Public ReadOnly Property ServiceTypeTitle As String Implements ILKServiceTypeViewModel.ServiceTypeTitle
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(ServiceTypeTitle Value)"
            End If
            ' The title is returned as stored, without trimming, so leading or trailing spaces
            ' reach both the UI and ServiceTypeTitle_Visible unchanged.
            Return LKServiceTypeModel.ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property ServiceTypeTitle_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceTypeTitle", result) Then
                ' The default "Service Type Title" is the key with a space before each capital
                ' letter. Most labels here follow that rule, and the comments on other labels
                ' point out where they do not.
                result = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceTypeTitle_Visible As Boolean
        Get
            ' The title's visibility does not depend on the subtitle or the description. Hiding
            ' one of them through user code leaves the others to their own tests.
            Select Case UserCodeCheckVisibility("ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a title of Nothing or "" hides the field under Notspecified,
                    ' while " " shows it.
                    If ServiceTypeTitle = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The subtitle comes from its own model field. When it is empty, this getter does not fall
    ''' back to the title or the description.
    ''' </summary>
    Public ReadOnly Property ServiceTypeSubTitle As String Implements ILKServiceTypeViewModel.ServiceTypeSubTitle
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(ServiceTypeSubTitle Value)"
            End If
            Return LKServiceTypeModel.ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property ServiceTypeSubTitle_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceTypeSubTitle", result) Then
                ' The default "Service Type Sub Title" splits "SubTitle" into two words at its
                ' capital letter.
                result = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceTypeSubTitle_Visible As Boolean
        Get
            ' The subtitle is checked under its own key, so user code can hide the subtitle while
            ' the title stays visible.
            Select Case UserCodeCheckVisibility("ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty subtitle hides only this field. ServiceTypeTitle_Visible is not
                    ' affected, so a record with a title and no subtitle shows the title alone.
                    If ServiceTypeSubTitle = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' ServiceTypeCategory is a Byte, so its range is 0 to 255. When nothing is loaded, the
    ''' placeholder 1 also drives LookupIconColour and ServiceTypeCategoryDsc.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKServiceTypeViewModel.ServiceTypeCategory
        Get
            ' Design value 1 flows into LookupIconColour, which gives "18", into
            ' ServiceTypeCategoryDsc, which gives "Centre Tuition", and into the category tests of
            ' IsTeacherServiceType and IsCalendarServiceType.
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            ' The Byte is returned without a range check. A value that neither the enum list nor a
            ' Select Case names still passes through here, and each consumer then applies its own
            ' default for it.
            Return LKServiceTypeModel.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Formatted As String
        Get
            ' When user code supplies the text, the enum list is never built. Only when user code
            ' declines is the list built and searched.
            Dim result As String = ""
            ' User code formatting takes precedence. Otherwise the text comes from the enum
            ' list for ServiceTypeModel.ServiceTypeCategoryEnum.
            If Not UserGetFormattedValue("ServiceTypeCategory", result) Then
                ' The list is built again on every read. Its entries are compared by Key against
                ' the Byte category, and the Value string of the chosen entry becomes the
                ' formatted text.
                Dim list = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' Sorting by text before filtering matters only when several entries share the
                ' key. In that case the entry whose text sorts first is taken.
                result = (From x In list.OrderBy(Of String)(Function(x) x.Value) Where x.Key = Me.ServiceTypeCategory).FirstOrDefault.Value
            End If

            ' In design mode this is the text that the enum list holds for key 1. That text can
            ' differ from "Centre Tuition", which ServiceTypeCategoryDsc hard-codes for the same
            ' category.
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", result) Then
                ' The default "Service Type Category" follows the key split at its capital
                ' letters.
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' No value test follows for the category, so a category of 0 is shown under
            ' Notspecified. Compare BookingType_Visible, which hides a BookingType of 0.
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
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
    Public ReadOnly Property ServiceTypeFullDsc As String Implements ILKServiceTypeViewModel.ServiceTypeFullDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            ' The full description is independent of ServiceTypeDsc. DisplayName never falls back
            ' to this field, even when ServiceTypeDsc is empty.
            Return LKServiceTypeModel.ServiceTypeFullDsc
        End Get
    End Property
    Public ReadOnly Property ServiceTypeFullDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceTypeFullDsc", result) Then
                ' The default "Service Type Full" leaves out the "Dsc" part of the key, as
                ' ServiceTypeDsc_Label does for its key.
                result = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceTypeFullDsc_Visible As Boolean
        Get
            ' The full description has its own key, so user code can hide it without touching the
            ' short description.
            Select Case UserCodeCheckVisibility("ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty full description hides this field even when ServiceTypeDsc is set,
                    ' and the reverse.
                    If ServiceTypeFullDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' LedgerCode is a plain Guid, not a nullable one, so it can never be Nothing and its
    ''' visibility getter has no value to test.
    ''' </summary>
    Public ReadOnly Property LedgerCode As Guid Implements ILKServiceTypeViewModel.LedgerCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' This is the same fixed Guid as the ID getter's design value, so in design mode
                ' ID and LedgerCode return equal values.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKServiceTypeModel.LedgerCode
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LedgerCode", result) Then
                ' The default "Ledger Code" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike Department and the other nullable Guid fields, a ledger code is shown
                    ' under Notspecified whatever Guid it holds.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property Department As Guid? Implements ILKServiceTypeViewModel.Department
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' The Guid is widened to Guid? when it is returned, so in this branch the result
                ' always has a value and is never Nothing.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing value in the model comes back as Nothing, and Department_Visible
            ' relies on that to hide the field. The other nullable Guid fields follow the same
            ' pattern.
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.Department Is Nothing Then Return Nothing
            ' Only a department that is set reaches this line, so the returned Guid? always has a
            ' value here.
            Return LKServiceTypeModel.Department
        End Get
    End Property
    Public ReadOnly Property Department_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Department", result) Then
                ' The default "Department" is the key itself, since the key has only one word.
                result = XperiosLanguage.GetLanguageString("Department", "Department")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Department_Visible As Boolean
        Get
            ' This getter reads the Department property, not the model, so in design mode it sees
            ' the design Guid and not whatever a model might hold.
            Select Case UserCodeCheckVisibility("Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is hidden when the model has no department.
                    ' In design mode or without a model, the getter returns a placeholder Guid
                    ' rather than Nothing, so the field is shown then.
                    If Department Is Nothing Then Return False
                    ' A department holding any Guid, the design Guid included, keeps the field
                    ' shown.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The URL text passes through unchanged. Nothing here checks that it is a well-formed address.
    ''' </summary>
    Public ReadOnly Property TermsAndConditionsURL As String Implements ILKServiceTypeViewModel.TermsAndConditionsURL
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(TermsAndConditionsURL Value)"
            End If
            Return LKServiceTypeModel.TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property TermsAndConditionsURL_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TermsAndConditionsURL", result) Then
                ' The default "Terms And Conditions URL" keeps "URL" as one word.
                result = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TermsAndConditionsURL_Visible As Boolean
        Get
            ' The URL has its own visibility key, so it can be hidden independently of the terms
            ' text.
            Select Case UserCodeCheckVisibility("TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty URL hides only this field. TermsAndConditions_Visible decides the
                    ' terms text on its own value.
                    If TermsAndConditionsURL = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' TermsAndConditions and TermsAndConditionsURL are separate model fields, each with its own
    ''' visibility, and neither getter reads the other.
    ''' </summary>
    Public ReadOnly Property TermsAndConditions As String Implements ILKServiceTypeViewModel.TermsAndConditions
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(TermsAndConditions Value)"
            End If
            Return LKServiceTypeModel.TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property TermsAndConditions_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TermsAndConditions", result) Then
                ' The default "Terms And Conditions" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a record with a URL but no terms text, this returns False while
                    ' TermsAndConditionsURL_Visible returns True.
                    If TermsAndConditions = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The sender address is returned as stored. No address format is checked here.
    ''' </summary>
    Public ReadOnly Property FromEmail As String Implements ILKServiceTypeViewModel.FromEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(FromEmail Value)"
            End If
            Return LKServiceTypeModel.FromEmail
        End Get
    End Property
    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("FromEmail", result) Then
                ' The default "From Email" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty sender address hides this field, and ReplyEmail_Visible tests its
                    ' own value separately.
                    If FromEmail = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ReplyEmail As String Implements ILKServiceTypeViewModel.ReplyEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(ReplyEmail Value)"
            End If
            ' The reply address does not depend on FromEmail. An empty reply address is returned
            ' as empty and does not fall back to the sender address.
            Return LKServiceTypeModel.ReplyEmail
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ReplyEmail", result) Then
                ' The default "Reply Email" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, FromEmail set and ReplyEmail empty gives FromEmail_Visible True
                    ' and ReplyEmail_Visible False under Notspecified.
                    If ReplyEmail = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The telephone number is plain text. No digits, spacing or prefix are checked or normalised
    ''' here.
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo As String Implements ILKServiceTypeViewModel.EnquiryTelNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(EnquiryTelNo Value)"
            End If
            Return LKServiceTypeModel.EnquiryTelNo
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EnquiryTelNo", result) Then
                ' The default "Enquiry Tel No" splits the key into three words at its capital
                ' letters.
                result = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A number made only of spaces still shows the field, because only Nothing or
                    ' exactly "" hides it.
                    If EnquiryTelNo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Boolean fields return False when nothing is loaded, so a control bound to this flag shows it
    ''' cleared in design mode.
    ''' </summary>
    Public ReadOnly Property OfferDiscountCodes As Boolean Implements ILKServiceTypeViewModel.OfferDiscountCodes
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' False here also means IsSelectableServiceType and the other flag-based logic
                ' never see an unloaded record as having this option set.
                Return False
            End If
            Return LKServiceTypeModel.OfferDiscountCodes
        End Get
    End Property
    Public ReadOnly Property OfferDiscountCodes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("OfferDiscountCodes", result) Then
                ' The default "Offer Discount Codes" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the flag whether it is True or False. Only user code can
                    ' hide a Boolean field in this class.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The day count is a Byte from 0 to 255, and its design value is 1.
    ''' </summary>
    Public ReadOnly Property DaysOffersOpen As Byte Implements ILKServiceTypeViewModel.DaysOffersOpen
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.DaysOffersOpen
        End Get
    End Property
    Public ReadOnly Property DaysOffersOpen_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DaysOffersOpen", result) Then
                ' The default "Days Offers Open" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No test is made on the day count, so 0 days is shown like any other count.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The offer period text is stored separately from DaysOffersOpen, and neither getter derives
    ''' one from the other.
    ''' </summary>
    Public ReadOnly Property OfferOpenPeriodText As String Implements ILKServiceTypeViewModel.OfferOpenPeriodText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(OfferOpenPeriodText Value)"
            End If
            Return LKServiceTypeModel.OfferOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property OfferOpenPeriodText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("OfferOpenPeriodText", result) Then
                result = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty period text hides this field even when DaysOffersOpen is non-zero.
                    If OfferOpenPeriodText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The frequency is a raw Byte with no _Formatted property, so the UI receives the number
    ''' itself.
    ''' </summary>
    Public ReadOnly Property OfferNotificationFrequency As Byte Implements ILKServiceTypeViewModel.OfferNotificationFrequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.OfferNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property OfferNotificationFrequency_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("OfferNotificationFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every frequency from 0 to 255 is shown under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The invite day count has the same Byte range and design value 1 as DaysOffersOpen, but is
    ''' read from its own model field.
    ''' </summary>
    Public ReadOnly Property DaysInvitesOpen As Byte Implements ILKServiceTypeViewModel.DaysInvitesOpen
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.DaysInvitesOpen
        End Get
    End Property
    Public ReadOnly Property DaysInvitesOpen_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DaysInvitesOpen", result) Then
                result = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the offer day count, 0 is shown under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The invite period text, like the offer period text, is not built from its day count.
    ''' </summary>
    Public ReadOnly Property InviteOpenPeriodText As String Implements ILKServiceTypeViewModel.InviteOpenPeriodText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(InviteOpenPeriodText Value)"
            End If
            Return LKServiceTypeModel.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property InviteOpenPeriodText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InviteOpenPeriodText", result) Then
                result = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only this text decides its own visibility. An empty invite text leaves
                    ' DaysInvitesOpen_Visible unaffected.
                    If InviteOpenPeriodText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A Byte from 0 to 255 with no formatted form, independent of OfferNotificationFrequency.
    ''' </summary>
    Public ReadOnly Property InviteNotificationFrequency As Byte Implements ILKServiceTypeViewModel.InviteNotificationFrequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.InviteNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property InviteNotificationFrequency_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InviteNotificationFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every invite frequency, 0 included, is shown under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Manager and AssistantManager are independent nullable Guids. An assistant may be set with no
    ''' manager, and the reverse.
    ''' </summary>
    Public ReadOnly Property Manager As Guid? Implements ILKServiceTypeViewModel.Manager
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.Manager Is Nothing Then Return Nothing
            Return LKServiceTypeModel.Manager
        End Get
    End Property
    Public ReadOnly Property Manager_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Manager", result) Then
                ' The default "Manager" is the key itself.
                result = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a loaded record with no manager hides this field under
                    ' Notspecified, while the same record seen in design mode shows it, because
                    ' the design Guid is not Nothing.
                    If Manager Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from its own model field. Nothing here requires a Manager to be set first.
    ''' </summary>
    Public ReadOnly Property AssistantManager As Guid? Implements ILKServiceTypeViewModel.AssistantManager
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.AssistantManager Is Nothing Then Return Nothing
            Return LKServiceTypeModel.AssistantManager
        End Get
    End Property
    Public ReadOnly Property AssistantManager_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AssistantManager", result) Then
                ' The default "Assistant Manager" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the assistant's own value is tested, so a missing Manager does not hide
                    ' this field.
                    If AssistantManager Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' BookingType is an Integer code rather than a Byte, so negative and large values can reach
    ''' BookingType_Formatted and BookingType_Visible.
    ''' </summary>
    Public ReadOnly Property BookingType As Integer Implements ILKServiceTypeViewModel.BookingType
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' The placeholder is 0. BookingType_Formatted shows 0 as "Individual", and
                ' BookingType_Visible hides it under Notspecified.
                Return 0
            End If
            ' The code is returned unchanged. BookingType_Formatted decides which codes have text.
            Return LKServiceTypeModel.BookingType
        End Get
    End Property
    Public ReadOnly Property BookingType_Formatted As String
        Get
            ' User code may supply the text under the key "BookingType". The fixed mapping below
            ' runs only when it declines.
            Dim result As String = ""
            If Not UserGetFormattedValue("BookingType", result) Then
                ' Codes 0, 1 and 2 map to fixed English texts that are not localized. Any
                ' other value gives an empty string.
                Select Case BookingType
                    ' Code 0 is mapped here even though BookingType_Visible hides a 0 under
                    ' Notspecified, so the text "Individual" is available whenever user code
                    ' forces Show.
                    Case 0
                        result = "Individual"
                        Exit Select
                    ' Code 1 gives "Groups" and code 2 gives "List", whatever the current culture
                    ' is.
                    Case 1
                        result = "Groups"
                        Exit Select
                    Case 2
                        result = "List"
                        Exit Select
                    ' For example, code 3 or -1 gives "" here, yet BookingType_Visible shows the
                    ' field for both, because its only test is = 0.
                    Case Else
                        result = ""
                End Select

            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property BookingType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("BookingType", result) Then
                ' The default "Booking Type" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property BookingType_Visible As Boolean
        Get
            ' The field's visibility is checked under "BookingType". The per-option flags below
            ' use their own keys.
            Select Case UserCodeCheckVisibility("BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a value of 0 hides the field. Because 0 is the
                    ' Individual code, an Individual booking type is shown only when user code
                    ' returns Show.
                    If BookingType = 0 Then Return False
                    ' Codes 1 and 2, and any non-zero code without a text, reach this line and
                    ' show the field.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single Individual option, checked under its own key. It does not test
    ''' the current BookingType.
    ''' </summary>
    Public ReadOnly Property BookingType_Individual_Visible As Boolean
        Get
            ' Checked under the key "BookingType_Individual". Notspecified always shows the
            ' option, so only user code can hide it.
            Select Case UserCodeCheckVisibility("BookingType_Individual")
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
    Public ReadOnly Property BookingType_Groups_Visible As Boolean
        Get
            ' The Groups option follows the same rule under its own key, "BookingType_Groups", and
            ' is shown whatever BookingType currently holds.
            Select Case UserCodeCheckVisibility("BookingType_Groups")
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
    Public ReadOnly Property BookingType_List_Visible As Boolean
        Get
            ' The List option is hidden only when user code returns Hide, or a result not listed
            ' here, for "BookingType_List".
            Select Case UserCodeCheckVisibility("BookingType_List")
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
    ''' DelegateType1 to DelegateType4 are four independent text fields, and none falls back to
    ''' another when empty.
    ''' </summary>
    Public ReadOnly Property DelegateType1 As String Implements ILKServiceTypeViewModel.DelegateType1
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(DelegateType1 Value)"
            End If
            Return LKServiceTypeModel.DelegateType1
        End Get
    End Property
    Public ReadOnly Property DelegateType1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType1", result) Then
                ' The default "Delegate Type 1" puts a space before the digit, which the key does
                ' not have.
                result = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a record with only DelegateType1 and DelegateType3 set shows
                    ' those two and hides 2 and 4 under Notspecified.
                    If DelegateType1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The second delegate text is read from its own model field and is not filled in from
    ''' DelegateType1.
    ''' </summary>
    Public ReadOnly Property DelegateType2 As String Implements ILKServiceTypeViewModel.DelegateType2
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(DelegateType2 Value)"
            End If
            Return LKServiceTypeModel.DelegateType2
        End Get
    End Property
    Public ReadOnly Property DelegateType2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType2", result) Then
                ' The default "Delegate Type 2" puts a space before the digit, as the first one
                ' does.
                result = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DelegateType2 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property DelegateType3 As String Implements ILKServiceTypeViewModel.DelegateType3
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(DelegateType3 Value)"
            End If
            ' The third delegate text is returned as stored, without trimming.
            Return LKServiceTypeModel.DelegateType3
        End Get
    End Property
    Public ReadOnly Property DelegateType3_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType3", result) Then
                result = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DelegateType3 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property DelegateType4 As String Implements ILKServiceTypeViewModel.DelegateType4
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(DelegateType4 Value)"
            End If
            Return LKServiceTypeModel.DelegateType4
        End Get
    End Property
    Public ReadOnly Property DelegateType4_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType4", result) Then
                result = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The fourth delegate text follows the same empty test. There is no fifth
                    ' delegate field.
                    If DelegateType4 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' False when nothing is loaded, like every Boolean field here.
    ''' </summary>
    Public ReadOnly Property ShowInCatalog As Boolean Implements ILKServiceTypeViewModel.ShowInCatalog
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ShowInCatalog
        End Get
    End Property
    Public ReadOnly Property ShowInCatalog_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ShowInCatalog", result) Then
                ' The default "Show In Catalog" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified whether catalog display is on or off.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid. Design mode and a missing model give the fixed Guid, while a loaded record
    ''' with no area of interest gives Nothing.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea As Guid? Implements ILKServiceTypeViewModel.NoteOfInterestArea
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.NoteOfInterestArea Is Nothing Then Return Nothing
            Return LKServiceTypeModel.NoteOfInterestArea
        End Get
    End Property
    Public ReadOnly Property NoteOfInterestArea_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea", result) Then
                ' The default "Note Of Interest Area" keeps "Of" capitalised, as it is in the key.
                result = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded record with no note-of-interest area hides the field under
                    ' Notspecified.
                    If NoteOfInterestArea Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property RequestAdditionalContactsIfAdult As Boolean Implements ILKServiceTypeViewModel.RequestAdditionalContactsIfAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            ' Passed through from the model unchanged. No age test happens in this getter.
            Return LKServiceTypeModel.RequestAdditionalContactsIfAdult
        End Get
    End Property
    Public ReadOnly Property RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequestAdditionalContactsIfAdult", result) Then
                result = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified whether the flag is set or not.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A string code, so this getter places no limit on its case or length.
    ''' MultiActivityDiscountType_Formatted decides which codes have text.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountType As String Implements ILKServiceTypeViewModel.MultiActivityDiscountType
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' The placeholder code "N" is shown by the formatted property as "None".
                Return "N"
            End If
            Return LKServiceTypeModel.MultiActivityDiscountType
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Formatted As String
        Get
            ' The result stays "" when user code declines and the code is Nothing, because the
            ' early return below exits before the mapping.
            Dim result As String = ""
            If Not UserGetFormattedValue("MultiActivityDiscountType", result) Then
                ' A Nothing code returns an empty string at once, before the Select Case.
                If MultiActivityDiscountType Is Nothing Then Return ""
                ' Codes N, P and V map to fixed English texts. Any other code gives an empty
                ' string.
                Select Case MultiActivityDiscountType
                    ' String cases compare under the module's Option Compare setting, so whether a
                    ' lower-case "n" matches depends on that setting.
                    Case "N"
                        result = "None"
                        Exit Select
                    Case "P"
                        result = "Percentage"
                        Exit Select
                    Case "V"
                        result = "Value"
                        Exit Select
                    ' For example, a code of "" or "X" gives "" here. The empty code also hides
                    ' the field under Notspecified, while "X" keeps it shown with no text.
                    Case Else
                        result = ""
                End Select

            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiActivityDiscountType", result) Then
                ' The default "Multi Activity Discount Type" follows the key split at its capital
                ' letters.
                result = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty or Nothing code hides the field. The
                    ' placeholder "N" keeps it shown.
                    If MultiActivityDiscountType = "" Then Return False
                    ' Reached for N, P, V and any other non-empty code.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single None option under its own key. The Percentage and Value options
    ''' below follow the same pattern, and none of them tests the current code.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' Keyed "MultiActivityDiscountType_None", so the None option stays shown even when the
            ' current code is P or V.
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType_None")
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
    Public ReadOnly Property MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            ' The Percentage option answers only to its own key and is not tied to the current
            ' code.
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType_Percentage")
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
    Public ReadOnly Property MultiActivityDiscountType_Value_Visible As Boolean
        Get
            ' The Value option answers only to its own key. Hiding it does not change the code
            ' that the model holds.
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType_Value")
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
    ''' A Single, so fractional values such as 12.5 are kept as the model supplies them. The design
    ''' value is 1.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountValue As Single Implements ILKServiceTypeViewModel.MultiActivityDiscountValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' Design value 1 makes MultiActivityDiscountValue_Visible true and
                ' MultiActivityDiscountValue_Formatted "1" in design mode.
                Return 1
            End If
            Return LKServiceTypeModel.MultiActivityDiscountValue
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("MultiActivityDiscountValue", result) Then
                ' String.Format without a provider uses the current culture, so 12.5 shows as
                ' "12,5" where the decimal separator is a comma. No rounding, percent sign or
                ' currency symbol is added.
                result = String.Format("{0}", MultiActivityDiscountValue)
            End If

            ' For example, 10 gives "10" and 0.25 gives "0.25" in a culture whose decimal
            ' separator is a period.
            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiActivityDiscountValue", result) Then
                ' The default "Multi Activity Discount Value" follows the key split at its capital
                ' letters.
                result = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is an exact comparison of a Single with 0. Any non-zero value,
                    ' however small, keeps the field shown under Notspecified.
                    If MultiActivityDiscountValue = 0 Then Return False
                    ' Negative values and NaN are not equal to 0, so they keep the field shown. A
                    ' Single of -0 compares equal to 0 and hides it.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A Single with design value 1, read from its own model field and not derived from
    ''' MultiActivityDiscountValue.
    ''' </summary>
    Public ReadOnly Property MultiActivityAdultDiscount As Single Implements ILKServiceTypeViewModel.MultiActivityAdultDiscount
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.MultiActivityAdultDiscount
        End Get
    End Property
    Public ReadOnly Property MultiActivityAdultDiscount_Formatted As String
        Get
            Dim result As String = ""
            ' User code gets the first say under the key "MultiActivityAdultDiscount", which is
            ' separate from the discount value's key.
            If Not UserGetFormattedValue("MultiActivityAdultDiscount", result) Then
                ' Formatted the same way as MultiActivityDiscountValue_Formatted: current
                ' culture, no rounding.
                result = String.Format("{0}", MultiActivityAdultDiscount)
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityAdultDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiActivityAdultDiscount", result) Then
                ' The default "Multi Activity Adult Discount" follows the key split at its capital
                ' letters.
                result = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the discount value, only an exact 0 hides the field under
                    ' Notspecified.
                    If MultiActivityAdultDiscount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' An Integer, so it can hold values that a Byte cannot, negatives included. The design value
    ''' is 1.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountMaxNo As Integer Implements ILKServiceTypeViewModel.MultiActivityDiscountMaxNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.MultiActivityDiscountMaxNo
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountMaxNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("MultiActivityDiscountMaxNo", result) Then
                ' The default "Multi Activity Discount Max No" splits "MaxNo" into two words.
                result = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a maximum of 0 hides the field.
                    If MultiActivityDiscountMaxNo = 0 Then Return False
                    ' For example, a maximum of -1 or 5 shows the field. Only exactly 0 hides it
                    ' under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The email flags here are plain Booleans read from the model, and all of them are False when
    ''' nothing is loaded.
    ''' </summary>
    Public ReadOnly Property SendWithdrawalEmail As Boolean Implements ILKServiceTypeViewModel.SendWithdrawalEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendWithdrawalEmail
        End Get
    End Property
    Public ReadOnly Property SendWithdrawalEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendWithdrawalEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown whether the flag is set or not.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from its own model field, separately from SendWithdrawalEmail.
    ''' </summary>
    Public ReadOnly Property SendTransferEmail As Boolean Implements ILKServiceTypeViewModel.SendTransferEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendTransferEmail
        End Get
    End Property
    Public ReadOnly Property SendTransferEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendTransferEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendTransferEmail")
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
    ''' Each email flag is read on its own, and no flag in this class implies another.
    ''' </summary>
    Public ReadOnly Property SendNextLessonEmail As Boolean Implements ILKServiceTypeViewModel.SendNextLessonEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendNextLessonEmail
        End Get
    End Property
    Public ReadOnly Property SendNextLessonEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendNextLessonEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendNextLessonEmail")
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
    ''' The combined withdrawal-and-transfer flag is its own model field. It is not computed from
    ''' SendWithdrawalEmail and SendTransferEmail.
    ''' </summary>
    Public ReadOnly Property SendWithdrawalAndTransferToTeacherEmail As Boolean Implements ILKServiceTypeViewModel.SendWithdrawalAndTransferToTeacherEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property
    Public ReadOnly Property SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendWithdrawalAndTransferToTeacherEmail", result) Then
                ' The default text splits the long key at each capital letter, giving "Send
                ' Withdrawal And Transfer To Teacher Email".
                result = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendWithdrawalAndTransferToTeacherEmail")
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
    ''' Read from the model alone. Nothing here checks whether ResourceServiceType is set.
    ''' </summary>
    Public ReadOnly Property SendResourceAssignedEmail As Boolean Implements ILKServiceTypeViewModel.SendResourceAssignedEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendResourceAssignedEmail
        End Get
    End Property
    Public ReadOnly Property SendResourceAssignedEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendResourceAssignedEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendResourceAssignedEmail")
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
    ''' A nullable Guid. It is Nothing when the loaded record names no resource service type.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType As Guid? Implements ILKServiceTypeViewModel.ResourceServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.ResourceServiceType Is Nothing Then Return Nothing
            Return LKServiceTypeModel.ResourceServiceType
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ResourceServiceType", result) Then
                ' The default "Resource Service Type" follows the key split at its capital
                ' letters.
                result = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This hides the field only for a loaded record without a resource service
                    ' type. Design mode shows it.
                    If ResourceServiceType Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Free text passed through unchanged, with any line breaks or spacing it holds.
    ''' </summary>
    Public ReadOnly Property AssignmentInfo As String Implements ILKServiceTypeViewModel.AssignmentInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(AssignmentInfo Value)"
            End If
            Return LKServiceTypeModel.AssignmentInfo
        End Get
    End Property
    Public ReadOnly Property AssignmentInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AssignmentInfo", result) Then
                result = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty AssignmentInfo hides only this field.
                    If AssignmentInfo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The application text, the accepted text and the offer acceptance text are three separate
    ''' model fields, and nothing here chooses between them.
    ''' </summary>
    Public ReadOnly Property ApplicationText As String Implements ILKServiceTypeViewModel.ApplicationText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(ApplicationText Value)"
            End If
            Return LKServiceTypeModel.ApplicationText
        End Get
    End Property
    Public ReadOnly Property ApplicationText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ApplicationText", result) Then
                result = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This depends only on ApplicationText, so an empty AcceptedText does not
                    ' affect it.
                    If ApplicationText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from its own model field. Nothing here fills it from ApplicationText when it is empty.
    ''' </summary>
    Public ReadOnly Property AcceptedText As String Implements ILKServiceTypeViewModel.AcceptedText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(AcceptedText Value)"
            End If
            Return LKServiceTypeModel.AcceptedText
        End Get
    End Property
    Public ReadOnly Property AcceptedText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcceptedText", result) Then
                result = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty AcceptedText hides only this field, whatever ApplicationText holds.
                    If AcceptedText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from its own model field, independent of UseOfferProcess.
    ''' </summary>
    Public ReadOnly Property OfferAcceptanceInfo As String Implements ILKServiceTypeViewModel.OfferAcceptanceInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(OfferAcceptanceInfo Value)"
            End If
            Return LKServiceTypeModel.OfferAcceptanceInfo
        End Get
    End Property
    Public ReadOnly Property OfferAcceptanceInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("OfferAcceptanceInfo", result) Then
                result = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, UseOfferProcess False with this text set still shows the text
                    ' under Notspecified.
                    If OfferAcceptanceInfo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The withdrawal email text does not depend on SendWithdrawalEmail, so the text is available
    ''' even when that flag is False.
    ''' </summary>
    Public ReadOnly Property WithdrawalEmailText As String Implements ILKServiceTypeViewModel.WithdrawalEmailText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(WithdrawalEmailText Value)"
            End If
            Return LKServiceTypeModel.WithdrawalEmailText
        End Get
    End Property
    Public ReadOnly Property WithdrawalEmailText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("WithdrawalEmailText", result) Then
                result = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, SendWithdrawalEmail False with this text set still gives True
                    ' here under Notspecified.
                    If WithdrawalEmailText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from the model. No getter here relates it to UseOfferProcess.
    ''' </summary>
    Public ReadOnly Property DirectPurchase As Boolean Implements ILKServiceTypeViewModel.DirectPurchase
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.DirectPurchase
        End Get
    End Property
    Public ReadOnly Property DirectPurchase_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DirectPurchase", result) Then
                result = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DirectPurchase")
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
    ''' DirectPurchase and UseOfferProcess may both be True at once, since neither getter checks the
    ''' other.
    ''' </summary>
    Public ReadOnly Property UseOfferProcess As Boolean Implements ILKServiceTypeViewModel.UseOfferProcess
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property UseOfferProcess_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("UseOfferProcess", result) Then
                result = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseOfferProcess")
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
    ''' ProgressSchedules, ProgressActivities and ProgressActivitiesAutomatically are separate
    ''' flags, and each is False with no model.
    ''' </summary>
    Public ReadOnly Property ProgressSchedules As Boolean Implements ILKServiceTypeViewModel.ProgressSchedules
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ProgressSchedules
        End Get
    End Property
    Public ReadOnly Property ProgressSchedules_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressSchedules", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressSchedules")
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
    Public ReadOnly Property ProgressActivities As Boolean Implements ILKServiceTypeViewModel.ProgressActivities
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ProgressActivities
        End Get
    End Property
    Public ReadOnly Property ProgressActivities_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressActivities", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivities")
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
    ''' Read even when ProgressActivities is False. No getter here makes one flag depend on another.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesAutomatically As Boolean Implements ILKServiceTypeViewModel.ProgressActivitiesAutomatically
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ProgressActivitiesAutomatically
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesAutomatically", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesAutomatically")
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
    ''' An Integer with design value 1, which keeps ProgressActivitiesReminderPeriod_Visible true in
    ''' design mode.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesReminderPeriod As Integer Implements ILKServiceTypeViewModel.ProgressActivitiesReminderPeriod
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.ProgressActivitiesReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a period of 0 hides the field.
                    ' ProgressActivitiesTimeLimit below has no such test and is shown for any
                    ' value.
                    If ProgressActivitiesReminderPeriod = 0 Then Return False
                    ' For example, a period of 7 or -1 shows the field, while 0 hides it.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A Byte time limit from 0 to 255, with design value 1.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesTimeLimit As Byte Implements ILKServiceTypeViewModel.ProgressActivitiesTimeLimit
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.ProgressActivitiesTimeLimit
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesTimeLimit_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesTimeLimit", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every time limit, 0 included, is shown under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A Byte bit set. Only the bits for 1, 2 and 4 carry text in StartDateOption_Formatted.
    ''' </summary>
    Public ReadOnly Property StartDateOption As Byte Implements ILKServiceTypeViewModel.StartDateOption
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' Design value 1 sets only the first bit, so in design mode
                ' StartDateOption_Formatted gives "Start ASAP".
                Return 1
            End If
            Return LKServiceTypeModel.StartDateOption
        End Get
    End Property
    Public ReadOnly Property StartDateOption_Formatted As String
        Get
            Dim result As String = ""
            ' User code formatting takes precedence. The bit decoding below runs only when it
            ' declines.
            If Not UserGetFormattedValue("StartDateOption", result) Then
                ' StartDateOption is a bit set: 1 adds "Start ASAP", 2 adds "Start of Term or
                ' Half Term" and 4 adds "Start Next Term", joined in that order with " And ".
                ' For example, 5 gives "Start ASAP And Start Next Term", 0 gives an empty
                ' string, and bits above 4 are ignored. Each And result is converted to
                ' Boolean, so any non-zero bit counts as set.
                If (StartDateOption And 1) Then
                    ' The separator goes in only after an earlier text, so the result never starts
                    ' with " And ".
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start ASAP"
                End If
                ' For example, 6 skips the first block, sets the bits for 2 and 4, and gives
                ' "Start of Term or Half Term And Start Next Term".
                If (StartDateOption And 2) Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start of Term or Half Term"
                End If
                ' For example, 7 passes all three tests and gives "Start ASAP And Start of Term or
                ' Half Term And Start Next Term".
                If (StartDateOption And 4) Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start Next Term"
                End If
            End If

            ' For example, 8 or 16 sets only bits above 4 and returns "".
            Return result
        End Get
    End Property
    Public ReadOnly Property StartDateOption_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("StartDateOption", result) Then
                ' The default "Start Date Option" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test is made, so an option of 0, which formats as "", is still
                    ' shown.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual start-date options, each under its own key. None of them
    ''' tests the bits of StartDateOption.
    ''' </summary>
    Public ReadOnly Property StartDateOption_StartASAP_Visible As Boolean
        Get
            ' Under the key "StartDateOption_StartASAP", this option is shown even when the first
            ' bit is clear.
            Select Case UserCodeCheckVisibility("StartDateOption_StartASAP")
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
    Public ReadOnly Property StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            ' The key is "StartDateOption_StartNextHalfTerm", while the text for bit 2 is "Start
            ' of Term or Half Term". User code must use this key to hide that option.
            Select Case UserCodeCheckVisibility("StartDateOption_StartNextHalfTerm")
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
    Public ReadOnly Property StartDateOption_StartNextTerm_Visible As Boolean
        Get
            ' The key "StartDateOption_StartNextTerm" governs the option whose text comes from bit
            ' 4.
            Select Case UserCodeCheckVisibility("StartDateOption_StartNextTerm")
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
    ''' A Byte overrun from 0 to 255 with design value 1. Nothing here relates it to
    ''' StartDateOption.
    ''' </summary>
    Public ReadOnly Property StartDateOverrun As Byte Implements ILKServiceTypeViewModel.StartDateOverrun
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property StartDateOverrun_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("StartDateOverrun", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOverrun")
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
    ''' The underrun has its own model field and key, read the same way as the overrun.
    ''' </summary>
    Public ReadOnly Property StartDateUnderrun As Byte Implements ILKServiceTypeViewModel.StartDateUnderrun
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.StartDateUnderrun
        End Get
    End Property
    Public ReadOnly Property StartDateUnderrun_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("StartDateUnderrun", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateUnderrun", "Start Date Underrun")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property StartDateUnderrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateUnderrun")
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
    ''' A single string code. InvoiceFrequency_Formatted gives text only for T and Y.
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency As String Implements ILKServiceTypeViewModel.InvoiceFrequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' The placeholder code "T" is shown as "Termly".
                Return "T"
            End If
            Return LKServiceTypeModel.InvoiceFrequency
        End Get
    End Property
    Public ReadOnly Property InvoiceFrequency_Formatted As String
        Get
            ' The result stays "" when user code declines and the code is Nothing.
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceFrequency", result) Then
                ' A Nothing code returns an empty string before the Select Case.
                If InvoiceFrequency Is Nothing Then Return ""
                ' Codes T and Y map to fixed English texts. Any other code gives an empty
                ' string.
                Select Case InvoiceFrequency
                    Case "T"
                        result = "Termly"
                        Exit Select
                    Case "Y"
                        result = "Yearly"
                        Exit Select
                    ' For example, "M" gives "" here, and InvoiceFrequency_Visible still shows the
                    ' field because "M" is not empty.
                    Case Else
                        result = ""
                End Select

            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceFrequency", result) Then
                ' The default "Invoice Frequency" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If InvoiceFrequency = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for Termly and Yearly under their own keys. It does not test the
    ''' current code.
    ''' </summary>
    Public ReadOnly Property InvoiceFrequency_Termly_Visible As Boolean
        Get
            ' The Termly option uses its own key and stays shown even when the current code is Y.
            Select Case UserCodeCheckVisibility("InvoiceFrequency_Termly")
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
    Public ReadOnly Property InvoiceFrequency_Yearly_Visible As Boolean
        Get
            ' The Yearly option uses its own key and stays shown even when the current code is T.
            Select Case UserCodeCheckVisibility("InvoiceFrequency_Yearly")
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
    ''' This getter only reads the model flag. It is False when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property AutoSchedule As Boolean Implements ILKServiceTypeViewModel.AutoSchedule
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property AutoSchedule_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AutoSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoSchedule")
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
    ''' Read independently of ProgressActivities and ProgressActivitiesAutomatically.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesDiscountsReApply As Boolean Implements ILKServiceTypeViewModel.ProgressActivitiesDiscountsReApply
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesDiscountsReApply", result) Then
                ' The default "Progress Activities Discounts Re Apply" splits "ReApply" at its
                ' capital letter.
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesDiscountsReApply")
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
    Public ReadOnly Property IncludeTimeInOfferEmails As Boolean Implements ILKServiceTypeViewModel.IncludeTimeInOfferEmails
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.IncludeTimeInOfferEmails
        End Get
    End Property
    Public ReadOnly Property IncludeTimeInOfferEmails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("IncludeTimeInOfferEmails", result) Then
                result = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IncludeTimeInOfferEmails")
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
    ''' AllowOrganisations and AllowIndividuals are separate flags. Both are False with no model,
    ''' and both may be False on a loaded record, since nothing here requires one of them.
    ''' </summary>
    Public ReadOnly Property AllowOrganisations As Boolean Implements ILKServiceTypeViewModel.AllowOrganisations
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.AllowOrganisations
        End Get
    End Property
    Public ReadOnly Property AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AllowOrganisations", result) Then
                result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowOrganisations")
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
    ''' Read from its own model field. No getter combines it with AllowOrganisations.
    ''' </summary>
    Public ReadOnly Property AllowIndividuals As Boolean Implements ILKServiceTypeViewModel.AllowIndividuals
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AllowIndividuals", result) Then
                result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowIndividuals")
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
    ''' A nullable Guid that is Nothing for a loaded record without a teacher activity type.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType As Guid? Implements ILKServiceTypeViewModel.TeacherActivityType
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.TeacherActivityType Is Nothing Then Return Nothing
            Return LKServiceTypeModel.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherActivityType", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, in design mode this test passes, because the design Guid has a
                    ' value, and the field is shown.
                    If TeacherActivityType Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The teacher notification flag is a separate model field from SendNewApplicationEmail.
    ''' </summary>
    Public ReadOnly Property SendNewApplicationToTeacherEmail As Boolean Implements ILKServiceTypeViewModel.SendNewApplicationToTeacherEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendNewApplicationToTeacherEmail
        End Get
    End Property
    Public ReadOnly Property SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendNewApplicationToTeacherEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendNewApplicationToTeacherEmail")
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
    ''' Read from its own model field. It is False when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property SendScheduleChangeEmail As Boolean Implements ILKServiceTypeViewModel.SendScheduleChangeEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendScheduleChangeEmail
        End Get
    End Property
    Public ReadOnly Property SendScheduleChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendScheduleChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendScheduleChangeEmail")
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
    ''' Read from its own model field, independent of the other email flags.
    ''' </summary>
    Public ReadOnly Property SendCancelEmail As Boolean Implements ILKServiceTypeViewModel.SendCancelEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendCancelEmail
        End Get
    End Property
    Public ReadOnly Property SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendCancelEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendCancelEmail")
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
    ''' Read separately from SendNewApplicationToTeacherEmail, so the two can differ.
    ''' </summary>
    Public ReadOnly Property SendNewApplicationEmail As Boolean Implements ILKServiceTypeViewModel.SendNewApplicationEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendNewApplicationEmail
        End Get
    End Property
    Public ReadOnly Property SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendNewApplicationEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendNewApplicationEmail")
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
    ''' The withdrawal request text is read independently of AllowRequestWithdrawal.
    ''' </summary>
    Public ReadOnly Property WithdrawalRequestText As String Implements ILKServiceTypeViewModel.WithdrawalRequestText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(WithdrawalRequestText Value)"
            End If
            Return LKServiceTypeModel.WithdrawalRequestText
        End Get
    End Property
    Public ReadOnly Property WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("WithdrawalRequestText", result) Then
                result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, AllowRequestWithdrawal False with this text set still shows the
                    ' text under Notspecified.
                    If WithdrawalRequestText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property SignTandCsText As String Implements ILKServiceTypeViewModel.SignTandCsText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(SignTandCsText Value)"
            End If
            Return LKServiceTypeModel.SignTandCsText
        End Get
    End Property
    Public ReadOnly Property SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SignTandCsText", result) Then
                ' The default "Sign Tand Cs Text" splits the key at each capital letter, so
                ' "TandCs" becomes "Tand Cs".
                result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SignTandCsText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property Requires2ndContact As Boolean Implements ILKServiceTypeViewModel.Requires2ndContact
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.Requires2ndContact
        End Get
    End Property
    Public ReadOnly Property Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Requires2ndContact", result) Then
                ' The default "Requires 2nd Contact" puts a space between "Requires" and the
                ' digit.
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Requires2ndContact")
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
    ''' Read from its own model field. It is False when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property RequiresDoctorDetails As Boolean Implements ILKServiceTypeViewModel.RequiresDoctorDetails
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.RequiresDoctorDetails
        End Get
    End Property
    Public ReadOnly Property RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequiresDoctorDetails", result) Then
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiresDoctorDetails")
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
    ''' This getter only reads the flag.
    ''' </summary>
    Public ReadOnly Property AutoGenerateCredits As Boolean Implements ILKServiceTypeViewModel.AutoGenerateCredits
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.AutoGenerateCredits
        End Get
    End Property
    Public ReadOnly Property AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AutoGenerateCredits", result) Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoGenerateCredits")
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
    ''' A Byte trigger from 0 to 255 with design value 1. Nothing here compares it with
    ''' PupilAbsentSessionsMax.
    ''' </summary>
    Public ReadOnly Property PupilAbsentSessionsEmailsTrigger As Byte Implements ILKServiceTypeViewModel.PupilAbsentSessionsEmailsTrigger
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilAbsentSessionsEmailsTrigger", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilAbsentSessionsEmailsTrigger")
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
    ''' A Byte maximum with design value 1. This getter does not stop a maximum that is below the
    ''' trigger.
    ''' </summary>
    Public ReadOnly Property PupilAbsentSessionsMax As Byte Implements ILKServiceTypeViewModel.PupilAbsentSessionsMax
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return 1
            End If
            Return LKServiceTypeModel.PupilAbsentSessionsMax
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilAbsentSessionsMax", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilAbsentSessionsMax")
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
    Public ReadOnly Property RequestDOBIfAdult As Boolean Implements ILKServiceTypeViewModel.RequestDOBIfAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.RequestDOBIfAdult
        End Get
    End Property
    Public ReadOnly Property RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequestDOBIfAdult", result) Then
                ' The default "Request DOBIf Adult" keeps "DOB" joined to "If", because the key's
                ' capital letters run together there.
                result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDOBIfAdult")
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
    ''' A string code with formatted texts for C and P only.
    ''' </summary>
    Public ReadOnly Property ProgressPlansStatus As String Implements ILKServiceTypeViewModel.ProgressPlansStatus
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' The placeholder code "C" is shown as "Confirmed".
                Return "C"
            End If
            Return LKServiceTypeModel.ProgressPlansStatus
        End Get
    End Property
    Public ReadOnly Property ProgressPlansStatus_Formatted As String
        Get
            ' When user code declines, a Nothing status returns "" before the mapping below.
            Dim result As String = ""
            If Not UserGetFormattedValue("ProgressPlansStatus", result) Then
                ' A Nothing code returns an empty string before the Select Case.
                If ProgressPlansStatus Is Nothing Then Return ""
                ' Codes C and P map to fixed English texts. Any other code gives an empty
                ' string.
                Select Case ProgressPlansStatus
                    Case "C"
                        result = "Confirmed"
                        Exit Select
                    Case "P"
                        result = "Pending"
                        Exit Select
                    ' For example, "X" gives "" here while the field stays visible, and "" gives
                    ' "" and hides it.
                    Case Else
                        result = ""
                End Select

            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressPlansStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressPlansStatus", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ProgressPlansStatus = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for Confirmed and Pending under their own keys. It does not test
    ''' the current code.
    ''' </summary>
    Public ReadOnly Property ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' The Confirmed option uses its own key and stays shown even when the status is P.
            Select Case UserCodeCheckVisibility("ProgressPlansStatus_Confirmed")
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
    Public ReadOnly Property ProgressPlansStatus_Pending_Visible As Boolean
        Get
            ' The Pending option uses its own key and stays shown even when the status is C.
            Select Case UserCodeCheckVisibility("ProgressPlansStatus_Pending")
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
    ''' Read from its own model field and returned without trimming.
    ''' </summary>
    Public ReadOnly Property RequestChangeInfoText As String Implements ILKServiceTypeViewModel.RequestChangeInfoText
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return "(RequestChangeInfoText Value)"
            End If
            Return LKServiceTypeModel.RequestChangeInfoText
        End Get
    End Property
    Public ReadOnly Property RequestChangeInfoText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("RequestChangeInfoText", result) Then
                result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If RequestChangeInfoText = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from its own model field. It is False when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property SendServiceRequestAndChangeEmail As Boolean Implements ILKServiceTypeViewModel.SendServiceRequestAndChangeEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SendServiceRequestAndChangeEmail
        End Get
    End Property
    Public ReadOnly Property SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SendServiceRequestAndChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendServiceRequestAndChangeEmail")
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
    ''' AllowRequestWithdrawal and AllowRequestModification are independent Booleans read from the
    ''' model.
    ''' </summary>
    Public ReadOnly Property AllowRequestWithdrawal As Boolean Implements ILKServiceTypeViewModel.AllowRequestWithdrawal
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.AllowRequestWithdrawal
        End Get
    End Property
    Public ReadOnly Property AllowRequestWithdrawal_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AllowRequestWithdrawal", result) Then
                result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowRequestWithdrawal")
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
    ''' Read separately from AllowRequestWithdrawal, so either flag may be set alone.
    ''' </summary>
    Public ReadOnly Property AllowRequestModification As Boolean Implements ILKServiceTypeViewModel.AllowRequestModification
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.AllowRequestModification
        End Get
    End Property
    Public ReadOnly Property AllowRequestModification_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AllowRequestModification", result) Then
                result = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowRequestModification")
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
    ''' Read from the model. It is False when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property SLABased As Boolean Implements ILKServiceTypeViewModel.SLABased
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.SLABased
        End Get
    End Property
    Public ReadOnly Property SLABased_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SLABased", result) Then
                ' The default text "SLABased" equals the key, unlike most labels here, which add
                ' spaces.
                result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLABased")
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
    ''' A nullable Guid that is Nothing for a loaded record without an area.
    ''' </summary>
    Public ReadOnly Property Area As Guid? Implements ILKServiceTypeViewModel.Area
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.Area Is Nothing Then Return Nothing
            Return LKServiceTypeModel.Area
        End Get
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, a loaded record without an area hides the field, while design
                    ' mode shows it.
                    If Area Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A nullable Date that is Nothing when the loaded record has no invoice start date.
    ''' </summary>
    Public ReadOnly Property InvoiceFrom As Date? Implements ILKServiceTypeViewModel.InvoiceFrom
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                ' Design-mode and no-model placeholder. Because it is not Nothing,
                ' InvoiceFrom_Visible shows the field in that state.
                Return CDate("01-Jan-2000")
            End If
            ' Passing the model's Nothing on lets InvoiceFrom_Visible and InvoiceFrom_Formatted
            ' both treat an absent date as empty.
            If LKServiceTypeModel Is Nothing OrElse LKServiceTypeModel.InvoiceFrom Is Nothing Then Return Nothing
            Return LKServiceTypeModel.InvoiceFrom
        End Get
    End Property
    Public ReadOnly Property InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceFrom", result) Then
                ' Returns early so that an absent date gives an empty string rather than being
                ' formatted.
                If InvoiceFrom Is Nothing Then Return ""
                ' The UI culture, not the formatting culture, supplies the month abbreviation.
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceFrom)
            End If

            ' A Date? with a value boxes as a Date, so the custom pattern applies and the time of
            ' day is left out of the text.
            Return result
        End Get
    End Property
    Public ReadOnly Property InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceFrom", result) Then
                ' The default "Invoice From" follows the key split at its capital letters.
                result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is hidden when no invoice start date is
                    ' set.
                    If InvoiceFrom Is Nothing Then Return False
                    ' Any set date, the design value included, shows the field.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Read from the model. Nothing here relates it to ProgressActivities.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan As Boolean Implements ILKServiceTypeViewModel.ProgressActivitiesToNewActivityPlan
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ProgressActivitiesToNewActivityPlan
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesToNewActivityPlan", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesToNewActivityPlan")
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
    ''' Read from its own model field. It is False when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property ProgressWhenNoSchool As Boolean Implements ILKServiceTypeViewModel.ProgressWhenNoSchool
        Get
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.ProgressWhenNoSchool
        End Get
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ProgressWhenNoSchool", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressWhenNoSchool", "Progress When No School")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressWhenNoSchool")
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
    ''' Overrides the base Archive flag with the model's value, which is False when nothing is
    ''' loaded.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Returning False with no model makes IsSelectableServiceType, and through it
            ' IsTeacherServiceType and IsCalendarServiceType, treat an unloaded record as not
            ' archived.
            If Bootstrapper.IsDesignMode OrElse LKServiceTypeModel Is Nothing Then
                Return False
            End If
            Return LKServiceTypeModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Archive", result) Then
                ' The default "Archive" is the key itself.
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive is shown under Notspecified whether it is set or not.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is tried first, and its result decides unless it is empty or Nothing.
            Dim result = GetDisplayName()
            ' GetDisplayName wins when it returns text. An empty or Nothing result falls back
            ' to ServiceTypeDsc, because the VB = operator treats Nothing as an empty string.
            If result = "" Then result = Me.ServiceTypeDsc
            ' For example, in design mode with an empty GetDisplayName result, this returns
            ' "(ServiceTypeDsc Value)".
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Integer codes are assigned to a String result through implicit conversion, so category
    ''' 11 returns the text "14". Several categories share a code. Any category not listed,
    ''' including 0, returns "16".
    ''' </summary>
    Public ReadOnly Property LookupIconColour As String
        Get
            ' Declared without a value, but every Select branch assigns it, so it is always set
            ' before the return.
            Dim result As String
            ' In design mode or with no model loaded, ServiceTypeCategory is 1, which gives
            ' "18".
            Select Case ServiceTypeCategory
                ' For example, category 11 yields "14" and category 5 yields "17". No other
                ' category gives either code.
                Case 11
                    result = 14
                Case 5
                    result = 17
                ' Categories 1, 3, 12, 13 and 14 all give "18".
                Case 1
                    result = 18
                Case 12
                    result = 18
                Case 2
                    result = 19
                ' Categories 4 and 7 both give "20".
                Case 7
                    result = 20
                Case 4
                    result = 20
                Case 14
                    result = 18
                Case 10
                    result = 21
                ' Categories 6, 8 and 9 all give "12".
                Case 8
                    result = 12
                Case 6
                    result = 12
                Case 13
                    result = 18
                Case 3
                    result = 18
                Case 9
                    result = 12
                Case Else
                    result = 16
            End Select
            ' The returned text is the digits of the assigned Integer, with no padding or prefix.
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Hard-coded names for categories 1 to 14; any other Byte value gives "Unknown". This does
    ''' not consult UserGetFormattedValue or the enum list that ServiceTypeCategory_Formatted
    ''' uses, so the two texts can differ for the same category.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategoryDsc As String
        Get
            ' Every Select branch assigns result, so the return below always has a value.
            Dim result As String
            ' This reads the ServiceTypeCategory getter, so design mode and an unloaded record
            ' both give "Centre Tuition".
            Select Case ServiceTypeCategory
                Case 1
                    result = "Centre Tuition"
                Case 2
                    result = "Event"
                Case 3
                    result = "School Tuition"
                Case 4
                    result = "Group Membership"
                Case 5
                    result = "Audition"
                Case 6
                    result = "Instrument Hire"
                Case 7
                    result = "Exam"
                Case 8
                    result = "Organisation Resource Hire"
                Case 9
                    result = "Study"
                Case 10
                    result = "IndirectTuition"
                Case 11
                    result = "Allowance"
                Case 12
                    result = "Centre1to1Tuition"
                Case 13
                    result = "School1to1Tuition"
                Case 14
                    result = "Home1to1Tuition"
                Case Else
                    result = "Unknown"
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Loads the record only when none is held yet. When a model is already present, the call
    ''' returns at once and does not compare the given ID with the held record's ID. Inside this
    ''' method the ID parameter shadows the ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        ' Two calls that overlap before either finishes both find no model and both fetch. The one
        ' that completes last sets the model.
        If LKServiceTypeModel Is Nothing Then
            ' A new proxy is created for each fetch. An exception from the call leaves the model
            ' unchanged and surfaces through the returned Task.
            Dim ServerReply = Await New DataProxy.ServiceTypeProxy().ServiceTypeLookupItemAsync(ID)

            ' On failure the model stays Nothing. Every value property then keeps returning
            ' its placeholder, and a later call will try the load again.
            If ServerReply.Success Then
                ' Assigning through the property stores the model in LKBaseModel and raises
                ' the change notification. After the Await this runs on the captured
                ' synchronisation context when the caller had one.
                Me.LKServiceTypeModel = ServerReply.Model
            Else
                ' Only the failure path returns the server's own reply. A successful load and
                ' an already-loaded model both return a new ServerReplyContext.
                Return ServerReply.ToServerReplyContext
            End If
        End If

        ' The same kind of new object is returned after a successful load and when a model was
        ' already held, so the caller cannot tell these two cases apart from the result.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' A service type that is not archived may be picked for a new plan.
    ''' </summary>
    Public ReadOnly Property IsSelectableServiceType As Boolean Implements ILKServiceTypeViewModel.IsSelectableServiceType
        Get
            ' This reads the overridden Archive, so an unloaded record counts as selectable.
            Return Not Archive
        End Get
    End Property

    ''' <summary>
    ''' A teacher's plans are the services a teacher gives: tuition of any kind and allowances.
    ''' </summary>
    Public ReadOnly Property IsTeacherServiceType As Boolean Implements ILKServiceTypeViewModel.IsTeacherServiceType
        Get
            ' CType converts any Byte to the enum type without checking it, including values that
            ' have no enum member.
            Dim Category = CType(ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
            ' AndAlso evaluates the category tests only when the record is selectable, so an
            ' archived record returns False without them.
            Return IsSelectableServiceType AndAlso (ServiceTypeModel.IsTuitionServiceType(Category) OrElse ServiceTypeModel.IsSingleTeacherServiceType(Category))
        End Get
    End Property

    ''' <summary>
    ''' Plans on a calendar are services given at a time: every category but the hire and
    ''' purchase of resources.
    ''' </summary>
    Public ReadOnly Property IsCalendarServiceType As Boolean Implements ILKServiceTypeViewModel.IsCalendarServiceType
        Get
            ' The category is converted the same way as in IsTeacherServiceType.
            Dim Category = CType(ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
            ' For example, an archived record gives False whatever its category. A record that is
            ' not archived gives True unless either resource test holds for its category.
            Return IsSelectableServiceType AndAlso Not (ServiceTypeModel.IsResourceHireServiceType(Category) OrElse ServiceTypeModel.IsResourcePurchasesServiceType(Category))
        End Get
    End Property

End Class
