' Presents one service type record to the view layer as read-only properties. For each field it
' offers the value read straight from LKServiceTypeModel, a label resolved by UserGetLabelDsc and
' then Language, and a flag mapped from UserCodeCheckVisibility; two numeric codes also get a
' formatted text. Each value getter tests Bootstrapper.isDesignMode, then the model, and returns a
' fixed default in either case. GetItem is the only loader: it awaits a ServiceTypeProxy lookup
' and stores the model on success, so every property reflects that record on its next read.
' DisplayName and AbbrvDsc fall back from base hooks to ServiceTypeDsc.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

''' <summary>
''' View model for one service type record. Every value property reads LKServiceTypeModel on each
''' get and keeps no copy, so replacing the model changes all values at once. Each field comes as up
''' to four members: the value, an optional _Formatted text, a _Label and a _Visible flag. The
''' string key passed to the user hooks matches the property name, so renaming a property without
''' changing its key breaks any user override stored under the old key.
''' </summary>
Public Class LKServiceTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKServiceTypeViewModel

    ''' <summary>
    ''' Construction sets nothing. LKServiceTypeModel stays Nothing until GetItem succeeds or the
    ''' property is set directly, so every value reads its no-model default until then.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Properties "

    '**************************
    ' LK Model
    Public Property LKServiceTypeModel As LKServiceTypeModel Implements ILKServiceTypeViewModel.LKServiceTypeModel

    'Return the Id
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check comes before the model check, so in design mode even a loaded
            ' model is ignored and the fixed ID is returned. Every value property below uses the
            ' same order.
            If Bootstrapper.isDesignMode Then
                ' Guid.Parse runs on every read of ID and nothing is cached, so each call parses
                ' the same literal and yields an equal value. Each Guid and Guid? getter in this
                ' class parses this same literal for its default, so in design mode all of them
                ' compare equal to one another.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model the ID is the same fixed GUID as in design mode. A caller cannot
                ' tell a designer instance from an unloaded one by ID alone.
                If LKServiceTypeModel Is Nothing Then
                    ' Assigning Nothing to LKServiceTypeModel after a record has loaded brings the
                    ' ID straight back to this value, because ID is worked out on each read and is
                    ' never stored.
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' Once a model is set, the ID always comes from the record, whatever ID was
                    ' passed to GetItem.
                    Return LKServiceTypeModel.ID
                End If
            End If

        End Get
    End Property

    '**************************
    ' ServiceType
    Public ReadOnly Property ServiceType_Label() As String
        Get
            ' LabelStr starts as "" and is passed to UserGetLabelDsc, which may fill it. When the
            ' hook returns True, whatever it left in LabelStr is the label, even if that is still
            ' "".
            Dim LabelStr As String = ""
            ' The label is rebuilt on every read: the hook is called, then Language if needed, and
            ' the result is not kept. A changed override or language entry therefore shows the
            ' next time ServiceType_Label is read.
            Dim OverideText = UserGetLabelDsc("ServiceType", LabelStr)

            ' Only when no user override applies is the text looked up through Language with the
            ' key "ServiceType". The second argument is the English text this label is given in
            ' the code.
            If OverideText = False Then
                ' When the hook returns False, anything it may have written into LabelStr is
                ' overwritten here. For example, if it returned False after setting LabelStr to
                ' "Kind", the result is still the Language text for the key "ServiceType".
                LabelStr = Language.GetLanguageString("ServiceType", "Service Type")
            End If

            Return LabelStr
        End Get
    End Property

    ''' <summary>
    ''' No _Label, _Visible or _Formatted member in this class has an Implements clause. They are
    ''' reached through the class type and not through ILKServiceTypeViewModel, which only the value
    ''' properties implement.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            ' The base class decides the state from the key "ServiceType". This property only maps
            ' that state to True or False.
            Dim VisibilityState = UserCodeCheckVisibility("ServiceType")
            ' VisibilityState is computed once, and then the Case clauses are tested from top to
            ' bottom. The first match returns, and because every branch, Case Else included,
            ' returns, no code after End Select runs.
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' ServiceType has no value property of its own here, so VisibleRequiresValue
                    ' cannot check a value and is treated like Visible.
                    Return True
                Case Else
                    ' Any state other than the three named ones hides the field. A new enum member
                    ' added later is hidden here until a case is added for it.
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' ServiceTypeDsc
    Public ReadOnly Property ServiceTypeDsc() As String Implements ILKServiceTypeViewModel.ServiceTypeDsc
        Get
            ' Each placeholder text contains its own property name, so two unloaded string fields
            ' never show the same text in the designer or before GetItem has succeeded.
            If Bootstrapper.isDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' Design mode and a missing model give the same fixed text. That text is
                ' non-empty, so DisplayName, which falls back to ServiceTypeDsc, is never empty
                ' before a model is loaded.
                If LKServiceTypeModel Is Nothing Then
                    Return "(ServiceTypeDsc Value)"
                Else
                    ' The model's value is returned as is and may be Nothing. Callers comparing
                    ' with "" treat Nothing as empty, but string methods called on the result need
                    ' a null check.
                    Return LKServiceTypeModel.ServiceTypeDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label() As String
        Get
            Dim LabelStr As String = ""
            ' The key "ServiceTypeDsc" is separate from "ServiceType", so the two labels can be
            ' overridden apart, although both default to "Service Type".
            Dim OverideText = UserGetLabelDsc("ServiceTypeDsc", LabelStr)

            If OverideText = False Then
                ' Both ServiceType_Label and ServiceTypeDsc_Label show "Service Type" unless a
                ' user override or a language entry for their own key differs.
                LabelStr = Language.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible() As Boolean
        Get
            ' Under VisibleRequiresValue this getter reads ServiceTypeDsc, which runs the
            ' design-mode and model checks again. For example, a loaded "Piano" shows the field, a
            ' loaded "" hides it, and in design mode the placeholder is returned, so the field
            ' shows.
            Dim VisibilityState = UserCodeCheckVisibility("ServiceTypeDsc")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' In Visual Basic a Nothing string compares equal to "", so a model whose
                    ' ServiceTypeDsc is Nothing also counts as empty and hides the field under
                    ' VisibleRequiresValue. Without a model the fixed design text is returned,
                    ' which is non-empty, so the field stays visible.
                    If ServiceTypeDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' ServiceTypeCategory
    Public ReadOnly Property ServiceTypeCategory() As Byte Implements ILKServiceTypeViewModel.ServiceTypeCategory
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode and a missing model both give category 1. Code reading
                ' ServiceTypeCategory cannot tell this default from a record stored with category
                ' 1.
                Return 1
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return 1
                Else
                    ' The model's category is returned unchanged. Any byte value can arrive here,
                    ' but only 1 to 10 get a name in ServiceTypeCategory_Formatted.
                    Return LKServiceTypeModel.ServiceTypeCategory
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored category byte to fixed English text. Codes 1 to 10 are named. 0 and 11 to
    ''' 255 give an empty string. These texts are not looked up through Language, unlike the _Label
    ''' properties.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Formatted() As String
        Get
            Dim LabelStr As String = ""
            ' The formatted text comes from UserGetFormattedValue, a different hook from
            ' UserGetLabelDsc, although both receive the key "ServiceTypeCategory". Overriding the
            ' label therefore leaves this text unchanged unless this hook also supplies one.
            Dim OverideText = UserGetFormattedValue("ServiceTypeCategory", LabelStr)

            If OverideText = False Then
                ' The case order does not matter because every case is a distinct constant. 10
                ' sits after 1 only by position; it is matched on its own. With no model, or in
                ' design mode, ServiceTypeCategory is 1, so the text is "Centre Indirect Tuition"
                ' and never empty.
                Select Case ServiceTypeCategory
                    ' Worked example: a record with category 5 fails Case 1, Case 10, 2, 3 and 4
                    ' and stops at Case 5, giving "Audition". Category 0 or 12 falls through to
                    ' Case Else and gives "".
                    Case 1
                        LabelStr = "Centre Indirect Tuition"
                    Case 10
                        LabelStr = "Indirect Tuition"
                    Case 2
                        LabelStr = "Event"
                    Case 3
                        LabelStr = "School Direct Tuition"
                    Case 4
                        LabelStr = "Group Membership"
                    Case 5
                        LabelStr = "Audition"
                    Case 6
                        LabelStr = "Instrument Hire"
                    Case 7
                        LabelStr = "Exams"
                    Case 8
                        LabelStr = "Pupil Tuition"
                    Case 9
                        LabelStr = "Study"
                    ' Case Else sets an empty string, not Nothing, so an unnamed code such as 0
                    ' yields "" to the caller.
                    Case Else
                        LabelStr = ""
                End Select
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("ServiceTypeCategory", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("ServiceTypeCategory")
            ' ServiceTypeCategory is a Byte and always holds a number, so VisibleRequiresValue is
            ' treated like Visible. A category that maps to an empty formatted text is still
            ' shown.
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' Department
    Public ReadOnly Property Department() As Guid? Implements ILKServiceTypeViewModel.Department
        Get
            If Bootstrapper.isDesignMode Then
                ' Department parses the same literal as ID here, so in design mode a comparison
                ' between Department and ID finds them equal.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    ' With no model this returns a non-null GUID, not Nothing. Department.HasValue
                    ' is therefore True and Department_Visible under VisibleRequiresValue shows
                    ' the field before any record is loaded. Only a loaded model with no
                    ' department gives Nothing.
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' Passes the model's nullable value through. A department that is not set on
                    ' the record becomes Nothing here, and only then does VisibleRequiresValue
                    ' hide the field.
                    If LKServiceTypeModel.Department.HasValue Then
                        ' Whichever branch runs, the returned Guid? has the same HasValue as the
                        ' model's member. Department.HasValue is therefore a direct test of
                        ' whether the loaded record sets a department.
                        Return LKServiceTypeModel.Department
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Department_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("Department", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("Department", "Department")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property Department_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is called before Department is read. Under Hidden, Visible
            ' or an unnamed state the Department getter never runs; only the VisibleRequiresValue
            ' branch reads the value. Every _Visible property with a value check follows this
            ' order.
            Dim VisibilityState = UserCodeCheckVisibility("Department")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' "Has a value" for a Guid? field means only HasValue. A non-null GUID of any
                    ' content counts as a value.
                    If Not Department.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' TermsAndConditionsURL
    Public ReadOnly Property TermsAndConditionsURL() As String Implements ILKServiceTypeViewModel.TermsAndConditionsURL
        Get
            ' Code that opens this value as an address must allow for the placeholder text
            ' returned in design mode or before a load, and for Nothing from a loaded record.
            If Bootstrapper.isDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(TermsAndConditionsURL Value)"
                Else
                    Return LKServiceTypeModel.TermsAndConditionsURL
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsURL_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("TermsAndConditionsURL", LabelStr)

            If OverideText = False Then
                ' Lookup and overrides use the key "TermsAndConditionsURL". The spaced English
                ' text "Terms And Conditions URL" is only the fallback result and is never used as
                ' a key.
                LabelStr = Language.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsURL_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("TermsAndConditionsURL")
            ' Worked case under VisibleRequiresValue: a record holding "   " (spaces only) is not
            ' equal to "" and shows the field. Only Nothing or an exactly empty string hides it.
            ' The same holds for every string field in this class.
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' A TermsAndConditionsURL that is Nothing or empty on a loaded record hides
                    ' the field under VisibleRequiresValue. The URL text itself is not checked in
                    ' any way here.
                    If TermsAndConditionsURL = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' TermsAndConditions
    Public ReadOnly Property TermsAndConditions() As String Implements ILKServiceTypeViewModel.TermsAndConditions
        Get
            ' TermsAndConditions and TermsAndConditionsURL are read from separate model members. A
            ' record may carry text without a URL or the reverse, and each field's visibility
            ' follows only its own value and key.
            If Bootstrapper.isDesignMode Then
                Return "(TermsAndConditions Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(TermsAndConditions Value)"
                Else
                    Return LKServiceTypeModel.TermsAndConditions
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TermsAndConditions_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("TermsAndConditions", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TermsAndConditions_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("TermsAndConditions")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If TermsAndConditions = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' FromEmail
    Public ReadOnly Property FromEmail() As String Implements ILKServiceTypeViewModel.FromEmail
        Get
            ' Code that sends mail from this address must check for a loaded model first, because
            ' in design mode or before a load the getter returns the placeholder text, not an
            ' address.
            If Bootstrapper.isDesignMode Then
                Return "(FromEmail Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(FromEmail Value)"
                Else
                    Return LKServiceTypeModel.FromEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property FromEmail_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("FromEmail", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("FromEmail", "From Email")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property FromEmail_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("FromEmail")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' FromEmail is checked only for being empty. An address of any form counts as
                    ' a value.
                    If FromEmail = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' ReplyEmail
    Public ReadOnly Property ReplyEmail() As String Implements ILKServiceTypeViewModel.ReplyEmail
        Get
            ' ReplyEmail is read from its own model member and never falls back to FromEmail. A
            ' loaded record with an empty ReplyEmail returns that empty value even when FromEmail
            ' is set, and ReplyEmail_Visible hides it under VisibleRequiresValue.
            If Bootstrapper.isDesignMode Then
                Return "(ReplyEmail Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(ReplyEmail Value)"
                Else
                    Return LKServiceTypeModel.ReplyEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("ReplyEmail", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("ReplyEmail", "Reply Email")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("ReplyEmail")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If ReplyEmail = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EnquiryTelNo
    Public ReadOnly Property EnquiryTelNo() As String Implements ILKServiceTypeViewModel.EnquiryTelNo
        Get
            ' The number is a String passed through exactly as stored, so any spacing, prefix or
            ' punctuation in the record reaches the caller unchanged.
            If Bootstrapper.isDesignMode Then
                Return "(EnquiryTelNo Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(EnquiryTelNo Value)"
                Else
                    Return LKServiceTypeModel.EnquiryTelNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EnquiryTelNo_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EnquiryTelNo", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EnquiryTelNo_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EnquiryTelNo")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If EnquiryTelNo = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' OfferDiscountCodes
    Public ReadOnly Property OfferDiscountCodes() As Boolean Implements ILKServiceTypeViewModel.OfferDiscountCodes
        Get
            If Bootstrapper.isDesignMode Then
                ' Boolean settings read False in design mode and without a model, so a request or
                ' offer flag is off until a record is loaded.
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    ' Outside design mode the stored flag is returned as is. In design mode, even
                    ' with a loaded record holding True, the getter returns False, because the
                    ' design-mode test comes first.
                    Return LKServiceTypeModel.OfferDiscountCodes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property OfferDiscountCodes_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("OfferDiscountCodes", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property OfferDiscountCodes_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("OfferDiscountCodes")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' A Boolean always has a value, so VisibleRequiresValue shows this field even
                    ' when the flag is False. The same holds for every Boolean setting in this
                    ' class.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' OfferBursary
    Public ReadOnly Property OfferBursary() As Boolean Implements ILKServiceTypeViewModel.OfferBursary
        Get
            ' Each Boolean getter reads only its own model member, and no flag here depends on
            ' another. A record may set OfferBursary and OfferDiscountCodes in any combination.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.OfferBursary
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property OfferBursary_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("OfferBursary", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("OfferBursary", "Offer Bursary")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property OfferBursary_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("OfferBursary")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' Require2ndContact
    Public ReadOnly Property Require2ndContact() As Boolean Implements ILKServiceTypeViewModel.Require2ndContact
        Get
            ' With no model this reads False, so any check driven by this flag treats a second
            ' contact as not required until a record holding True has loaded.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.Require2ndContact
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Require2ndContact_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("Require2ndContact", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("Require2ndContact", "Require 2nd Contact")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property Require2ndContact_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("Require2ndContact")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateApplicationSuccess
    Public ReadOnly Property EmailTemplateApplicationSuccess() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateApplicationSuccess
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    ' With no model every EmailTemplate property returns a non-null GUID, so its
                    ' _Visible under VisibleRequiresValue is True until a model is loaded. It only
                    ' turns False once a loaded record has no template set.
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateApplicationSuccess.HasValue Then
                        ' Only the template reference is returned. This class neither loads nor
                        ' checks the template it points to, so a GUID that matches no template
                        ' still counts as a value for EmailTemplateApplicationSuccess_Visible.
                        Return LKServiceTypeModel.EmailTemplateApplicationSuccess
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationSuccess_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateApplicationSuccess", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateApplicationSuccess", "Email Template Application Success")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationSuccess_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateApplicationSuccess")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' Same rule as the other Guid? fields: hidden under VisibleRequiresValue only
                    ' when the property is Nothing, which can happen only with a loaded model.
                    If Not EmailTemplateApplicationSuccess.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateWelcomeMessage
    Public ReadOnly Property EmailTemplateWelcomeMessage() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateWelcomeMessage
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateWelcomeMessage.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateWelcomeMessage
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Labels never read the value or the model, so EmailTemplateWelcomeMessage_Label gives the
    ''' same text whether or not a record is loaded and whether or not the template is set.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWelcomeMessage_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateWelcomeMessage", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWelcomeMessage_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateWelcomeMessage")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateWelcomeMessage.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateWithdrawalProcessed
    Public ReadOnly Property EmailTemplateWithdrawalProcessed() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateWithdrawalProcessed
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateWithdrawalProcessed.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateWithdrawalProcessed
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateWithdrawalProcessed", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateWithdrawalProcessed")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateWithdrawalProcessed.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateApplicationAccepted
    Public ReadOnly Property EmailTemplateApplicationAccepted() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateApplicationAccepted
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateApplicationAccepted.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateApplicationAccepted
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationAccepted_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateApplicationAccepted", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationAccepted_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateApplicationAccepted")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateApplicationAccepted.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateApplicationForApprovalSucesss
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateApplicationForApprovalSucesss
        Get
            ' The Implements clause names the interface member on its own, so renaming this
            ' property leaves the interface name as it is. The label and visibility keys are
            ' separate string literals and do not follow a rename.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateApplicationForApprovalSucesss.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateApplicationForApprovalSucesss
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateApplicationForApprovalSucesss", LabelStr)

            If OverideText = False Then
                ' The language key must match the property name exactly, spelling included, or
                ' existing language entries and user overrides for this label stop matching.
                LabelStr = Language.GetLanguageString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Visible() As Boolean
        Get
            ' The visibility key keeps the same spelling as the property name, so stored
            ' visibility settings match only while the two stay identical.
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateApplicationForApprovalSucesss")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateApplicationForApprovalSucesss.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateApplicationRejected
    Public ReadOnly Property EmailTemplateApplicationRejected() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateApplicationRejected
        Get
            ' ApplicationSuccess, ApplicationAccepted and ApplicationRejected are separate
            ' references, and none falls back to another. A loaded record without a rejection
            ' template yields Nothing here even when the other two are set.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateApplicationRejected.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateApplicationRejected
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationRejected_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateApplicationRejected", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateApplicationRejected_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateApplicationRejected")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateApplicationRejected.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateWaitingList
    Public ReadOnly Property EmailTemplateWaitingList() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateWaitingList
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateWaitingList.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateWaitingList
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateWaitingList", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingList_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateWaitingList")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateWaitingList.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateWaitingListInvitation
    Public ReadOnly Property EmailTemplateWaitingListInvitation() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateWaitingListInvitation
        Get
            ' EmailTemplateWaitingListInvitation is read from its own model member, apart from
            ' EmailTemplateWaitingList. A loaded record may set one and leave the other Nothing,
            ' and each _Visible hides only its own field under VisibleRequiresValue.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateWaitingListInvitation.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateWaitingListInvitation
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateWaitingListInvitation", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateWaitingListInvitation_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateWaitingListInvitation")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateWaitingListInvitation.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateStudyOffer
    Public ReadOnly Property EmailTemplateStudyOffer() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateStudyOffer
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateStudyOffer.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateStudyOffer
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateStudyOffer", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateStudyOffer")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateStudyOffer.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' EmailTemplateStudyAccepted
    Public ReadOnly Property EmailTemplateStudyAccepted() As Guid? Implements ILKServiceTypeViewModel.EmailTemplateStudyAccepted
        Get
            ' StudyAccepted is likewise independent of StudyOffer. A record with an offer template
            ' but no acceptance template returns a GUID from EmailTemplateStudyOffer and Nothing
            ' here.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.EmailTemplateStudyAccepted.HasValue Then
                        Return LKServiceTypeModel.EmailTemplateStudyAccepted
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("EmailTemplateStudyAccepted", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("EmailTemplateStudyAccepted")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not EmailTemplateStudyAccepted.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' DaysEvaluationOffersOpen
    Public ReadOnly Property DaysEvaluationOffersOpen() As Byte Implements ILKServiceTypeViewModel.DaysEvaluationOffersOpen
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode and a missing model both report 1 day. A record stored with 1 looks
                ' the same to callers.
                Return 1
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return 1
                Else
                    ' The Byte return type limits the day count to 0 to 255. A stored 0 is
                    ' returned as 0 and is not replaced by the no-model default of 1.
                    Return LKServiceTypeModel.DaysEvaluationOffersOpen
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property DaysEvaluationOffersOpen_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("DaysEvaluationOffersOpen", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property DaysEvaluationOffersOpen_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("DaysEvaluationOffersOpen")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' A Byte always holds a number, so VisibleRequiresValue does not check it. A
                ' stored 0 still shows the field, unlike BookingType, where 0 hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' DaysWaitingListInvitesOpen
    Public ReadOnly Property DaysWaitingListInvitesOpen() As Byte Implements ILKServiceTypeViewModel.DaysWaitingListInvitesOpen
        Get
            If Bootstrapper.isDesignMode Then
                ' DaysWaitingListInvitesOpen uses the same default of 1 as
                ' DaysEvaluationOffersOpen when there is no model.
                Return 1
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return 1
                Else
                    Return LKServiceTypeModel.DaysWaitingListInvitesOpen
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property DaysWaitingListInvitesOpen_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("DaysWaitingListInvitesOpen", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property DaysWaitingListInvitesOpen_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("DaysWaitingListInvitesOpen")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' As with DaysEvaluationOffersOpen, the byte always has a value, so the field
                    ' is shown under VisibleRequiresValue even when 0.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' InviteOpenPeriodText
    Public ReadOnly Property InviteOpenPeriodText() As String Implements ILKServiceTypeViewModel.InviteOpenPeriodText
        Get
            ' The text is returned as stored. Nothing here builds it from
            ' DaysWaitingListInvitesOpen or any other field, so the two values are set
            ' independently on the record.
            If Bootstrapper.isDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(InviteOpenPeriodText Value)"
                Else
                    Return LKServiceTypeModel.InviteOpenPeriodText
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InviteOpenPeriodText_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("InviteOpenPeriodText", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property InviteOpenPeriodText_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("InviteOpenPeriodText")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' InviteOpenPeriodText follows the string rule: empty or Nothing from a loaded
                    ' model hides it under VisibleRequiresValue, and the fixed no-model text keeps
                    ' it visible.
                    If InviteOpenPeriodText = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' Manager
    Public ReadOnly Property Manager() As Guid? Implements ILKServiceTypeViewModel.Manager
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    ' Manager and AssistantManager follow the Department rule. Without a model
                    ' they hold a non-null GUID, and they hold Nothing only when a loaded record
                    ' leaves them unset.
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.Manager.HasValue Then
                        Return LKServiceTypeModel.Manager
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("Manager", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("Manager", "Manager")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property Manager_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("Manager")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not Manager.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' AssistantManager
    Public ReadOnly Property AssistantManager() As Guid? Implements ILKServiceTypeViewModel.AssistantManager
        Get
            ' Nothing here compares AssistantManager with Manager. A record may hold the same GUID
            ' in both, or set one and leave the other Nothing, and Manager_Visible and
            ' AssistantManager_Visible each test only their own value.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKServiceTypeModel.AssistantManager.HasValue Then
                        Return LKServiceTypeModel.AssistantManager
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("AssistantManager", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("AssistantManager", "Assistant Manager")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("AssistantManager")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If Not AssistantManager.HasValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' BookingType
    Public ReadOnly Property BookingType() As Integer Implements ILKServiceTypeViewModel.BookingType
        Get
            If Bootstrapper.isDesignMode Then
                ' With no model, or in design mode, BookingType is 0. That maps to "Individual"
                ' and is hidden under VisibleRequiresValue.
                Return 0
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return 0
                Else
                    ' The model's number is returned as is. Values other than 0, 1 and 2 are shown
                    ' as an empty formatted text but still count as a value for visibility.
                    Return LKServiceTypeModel.BookingType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored booking type number to fixed English text: 0 Individual, 1 Groups, 2 List.
    ''' Any other number gives an empty string. These texts do not go through Language, so only a
    ''' user formatted-value override can change or translate them.
    ''' </summary>
    Public ReadOnly Property BookingType_Formatted() As String
        Get
            Dim LabelStr As String = ""
            ' When UserGetFormattedValue returns True, LabelStr is returned exactly as it stands
            ' after the call, and the Select Case below is skipped.
            Dim OverideText = UserGetFormattedValue("BookingType", LabelStr)

            If OverideText = False Then
                ' Worked example: BookingType 1 gives "Groups", while 3 or -1 falls to Case Else
                ' and gives "". The Integer type allows negative numbers here, unlike the Byte
                ' category.
                Select Case BookingType
                    Case 0
                        LabelStr = "Individual"
                    Case 1
                        LabelStr = "Groups"
                    Case 2
                        LabelStr = "List"
                    Case Else
                        LabelStr = ""
                End Select
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property BookingType_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("BookingType", LabelStr)

            If OverideText = False Then
                ' The label "Booking Type" can be translated through Language, but the three type
                ' names in BookingType_Formatted cannot. A translated screen can therefore show a
                ' translated label next to an English value unless a formatted-value override
                ' supplies one.
                LabelStr = Language.GetLanguageString("BookingType", "Booking Type")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property BookingType_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("BookingType")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' BookingType 0 counts as "no value" under VisibleRequiresValue, so the field
                    ' is hidden for any Individual booking type, even though BookingType_Formatted
                    ' gives 0 the label "Individual". With no model BookingType is also 0, so the
                    ' same hiding applies.
                    If BookingType = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestMedicalNotes
    Public ReadOnly Property RequestMedicalNotes() As Boolean Implements ILKServiceTypeViewModel.RequestMedicalNotes
        Get
            ' No member of this class reads a Request flag apart from its own getter, and each
            ' flag's _Visible ignores the value under VisibleRequiresValue. These flags reach
            ' callers only through their value properties.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestMedicalNotes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestMedicalNotes_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestMedicalNotes", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestMedicalNotes", "Request Medical Notes")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestMedicalNotes_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestMedicalNotes")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestSpecialAccess
    Public ReadOnly Property RequestSpecialAccess() As Boolean Implements ILKServiceTypeViewModel.RequestSpecialAccess
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestSpecialAccess
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestSpecialAccess_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestSpecialAccess", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestSpecialAccess", "Request Special Access")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestSpecialAccess_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestSpecialAccess")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestPupilConsents
    Public ReadOnly Property RequestPupilConsents() As Boolean Implements ILKServiceTypeViewModel.RequestPupilConsents
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestPupilConsents
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestPupilConsents_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestPupilConsents", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestPupilConsents", "Request Pupil Consents")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestPupilConsents_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestPupilConsents")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestShareInfo
    Public ReadOnly Property RequestShareInfo() As Boolean Implements ILKServiceTypeViewModel.RequestShareInfo
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestShareInfo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestShareInfo_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestShareInfo", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestShareInfo", "Request Share Info")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestShareInfo_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestShareInfo")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestEthnicity
    Public ReadOnly Property RequestEthnicity() As Boolean Implements ILKServiceTypeViewModel.RequestEthnicity
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestEthnicity
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestEthnicity_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestEthnicity", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestEthnicity", "Request Ethnicity")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestEthnicity_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestEthnicity")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestFSM
    Public ReadOnly Property RequestFSM() As Boolean Implements ILKServiceTypeViewModel.RequestFSM
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestFSM
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestFSM_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestFSM", LabelStr)

            If OverideText = False Then
                ' The language key and the English label both keep the abbreviation exactly as the
                ' property name has it.
                LabelStr = Language.GetLanguageString("RequestFSM", "Request FSM")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestFSM_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestFSM")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestLAC
    Public ReadOnly Property RequestLAC() As Boolean Implements ILKServiceTypeViewModel.RequestLAC
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestLAC
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestLAC_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestLAC", LabelStr)

            If OverideText = False Then
                ' Same as RequestFSM: key and English text use the property name's abbreviation
                ' unchanged.
                LabelStr = Language.GetLanguageString("RequestLAC", "Request LAC")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestLAC_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestLAC")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestSEN
    Public ReadOnly Property RequestSEN() As Boolean Implements ILKServiceTypeViewModel.RequestSEN
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestSEN
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestSEN_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestSEN", LabelStr)

            If OverideText = False Then
                ' Same pattern: the key and the English text keep the abbreviation as written.
                LabelStr = Language.GetLanguageString("RequestSEN", "Request SEN")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestSEN_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestSEN")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestPupilSchool
    Public ReadOnly Property RequestPupilSchool() As Boolean Implements ILKServiceTypeViewModel.RequestPupilSchool
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestPupilSchool
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestPupilSchool_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestPupilSchool", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestPupilSchool", "Request Pupil School")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestPupilSchool_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestPupilSchool")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestHasBeenInCare
    Public ReadOnly Property RequestHasBeenInCare() As Boolean Implements ILKServiceTypeViewModel.RequestHasBeenInCare
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestHasBeenInCare
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestHasBeenInCare_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestHasBeenInCare", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestHasBeenInCare", "Request Has Been In Care")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestHasBeenInCare_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestHasBeenInCare")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestIsCarer
    Public ReadOnly Property RequestIsCarer() As Boolean Implements ILKServiceTypeViewModel.RequestIsCarer
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestIsCarer
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestIsCarer_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestIsCarer", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestIsCarer", "Request Is Carer")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestIsCarer_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestIsCarer")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestInterest
    Public ReadOnly Property RequestInterest() As Boolean Implements ILKServiceTypeViewModel.RequestInterest
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestInterest
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestInterest_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestInterest", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestInterest", "Request Interest")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestInterest_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestInterest")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' RequestNationality
    Public ReadOnly Property RequestNationality() As Boolean Implements ILKServiceTypeViewModel.RequestNationality
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return False
                Else
                    Return LKServiceTypeModel.RequestNationality
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RequestNationality_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("RequestNationality", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("RequestNationality", "Request Nationality")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property RequestNationality_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("RequestNationality")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' DelegateType1
    Public ReadOnly Property DelegateType1() As String Implements ILKServiceTypeViewModel.DelegateType1
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType1 Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(DelegateType1 Value)"
                Else
                    Return LKServiceTypeModel.DelegateType1
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property DelegateType1_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("DelegateType1", LabelStr)

            If OverideText = False Then
                ' The English text adds a space before the digit, but the key stays
                ' "DelegateType1", so overrides are looked up by the name without the space.
                LabelStr = Language.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property DelegateType1_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("DelegateType1")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    ' Each DelegateType string is checked on its own, so any of the four can be
                    ' hidden while the others show under VisibleRequiresValue.
                    If DelegateType1 = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' DelegateType2
    Public ReadOnly Property DelegateType2() As String Implements ILKServiceTypeViewModel.DelegateType2
        Get
            ' The four DelegateType strings come from four separate model members. Nothing here
            ' orders them, removes duplicates or requires them to be filled in sequence, so
            ' DelegateType3 may be set while DelegateType2 is empty.
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(DelegateType2 Value)"
                Else
                    Return LKServiceTypeModel.DelegateType2
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property DelegateType2_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("DelegateType2", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property DelegateType2_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("DelegateType2")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If DelegateType2 = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' DelegateType3
    Public ReadOnly Property DelegateType3() As String Implements ILKServiceTypeViewModel.DelegateType3
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType3 Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(DelegateType3 Value)"
                Else
                    Return LKServiceTypeModel.DelegateType3
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property DelegateType3_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("DelegateType3", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property DelegateType3_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("DelegateType3")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If DelegateType3 = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '**************************
    ' DelegateType4
    Public ReadOnly Property DelegateType4() As String Implements ILKServiceTypeViewModel.DelegateType4
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return "(DelegateType4 Value)"
                Else
                    Return LKServiceTypeModel.DelegateType4
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property DelegateType4_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("DelegateType4", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property DelegateType4_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("DelegateType4")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    If DelegateType4 = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Common Overides and Extensions "

    '***********************************
    ' Archive
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Archive overrides the base property, so base-class code that reads Archive on this
            ' instance gets this getter's result: the record's flag, or False with no model or in
            ' design mode.
            If Bootstrapper.isDesignMode Then
                ' Nothing in a Boolean property converts to False, so Archive reads False in
                ' design mode and when no model is loaded.
                Return Nothing
            Else
                If LKServiceTypeModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKServiceTypeModel.Archive
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Archive keeps the same label and visibility pattern as the fields above. Because it is a
    ''' Boolean, VisibleRequiresValue shows it whatever its value.
    ''' </summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim LabelStr As String = ""
            Dim OverideText = UserGetLabelDsc("Archive", LabelStr)

            If OverideText = False Then
                LabelStr = Language.GetLanguageString("Archive", "Archive")
            End If

            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Dim VisibilityState = UserCodeCheckVisibility("Archive")
            Select Case VisibilityState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleRequiresValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation comes from GetAbbrv first. Only when that gives an empty string, or
    ''' Nothing, which also equals "" in Visual Basic, is it built from DisplayName. That value may
    ''' itself be ServiceTypeDsc or its fixed design text.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is called on every read. When it returns non-empty text, DisplayName is
            ' never read and GetAbbreviation is never called.
            Dim AbbrvStr = GetAbbrv()
            ' Worked case: outside design mode, with no model and both GetAbbrv and GetDisplayName
            ' returning "", DisplayName is "(ServiceTypeDsc Value)", and the abbreviation is
            ' derived from that placeholder text.
            If AbbrvStr = "" Then
                ' The abbreviation is derived from DisplayName, not directly from ServiceTypeDsc,
                ' so a custom display name from GetDisplayName also drives the derived
                ' abbreviation.
                AbbrvStr = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return AbbrvStr
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName takes precedence. When it gives an empty string or Nothing, the service type
    ''' description is used instead.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is called on every read. Its fallback, ServiceTypeDsc, runs the
            ' design-mode and model checks again, so in design mode DisplayName is the placeholder
            ' unless the hook returns text.
            Dim DisplayNameStr = GetDisplayName()
            ' A GetDisplayName result of spaces only is not equal to "", so it is kept as the
            ' display name, and ServiceTypeDsc is not consulted.
            If DisplayNameStr = "" Then
                ' ServiceTypeDsc is never Nothing without a model, but it can be Nothing with a
                ' loaded model. In that case DisplayName is Nothing, and AbbrvDsc passes that on
                ' to GetAbbreviation.
                DisplayNameStr = ServiceTypeDsc
            End If
            Return DisplayNameStr
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads the service type with the given ID and makes it the current model. The ID parameter
    ''' hides the ID property inside this method, so ID here is always the argument and never the
    ''' loaded record's ID. A new proxy is created on every call. Any exception from the lookup is
    ''' not caught here and comes out of the awaited task.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' The proxy is a local variable, so it is not kept on the instance and no proxy state
        ' carries over from one GetItem call to the next.
        Dim ServiceTypeProx As New ServiceTypeProxy
        ' While the lookup runs, control may return to the caller, and the model is unchanged
        ' until it completes, so properties read meanwhile show the previous record. If two calls
        ' overlap, the model ends as the last successful lookup to finish, not the last one
        ' started.
        Dim LookupResult = Await ServiceTypeProx.ServiceTypeLookupItemAsync(ID, False)

        ' On failure the lookup's own reply is passed back and LKServiceTypeModel is left as it
        ' was. A view bound to this instance keeps showing the record loaded before, or the fixed
        ' no-model values if nothing has loaded yet.
        If LookupResult.Success = False Then
            ' ToServerReplyContext turns the failed lookup into the return type, so callers get a
            ' failure in the same reply type as a success. Because this Return comes before the
            ' assignment, a failed call never touches LKServiceTypeModel.
            Return LookupResult.ToServerReplyContext
        Else
            ' Only a successful lookup replaces the model. No change notification is raised here,
            ' so anything bound to the derived properties has to be refreshed by the caller.
            Me.LKServiceTypeModel = LookupResult.Model
        End If

        ' Success is reported as a newly constructed reply with its default state, not as the
        ' lookup's reply. Callers that need details from the server reply only get them on the
        ' failure path.
        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function

End Class
